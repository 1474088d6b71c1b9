Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> Public Class control_ctrlbanggia_ascx
        Inherits KH_Control_CtrlBanggia

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()> Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/CtrlBanggia.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property

        <DebuggerNonUserCode()> Private Function __BuildControlgioithieuCTy() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            gioithieuCTy = anchor
            anchor.ID = "gioithieuCTy"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Download bảng giá"))
            Return anchor
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControltdTen() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            tdTen = cell
            cell.Height = "25"
            cell.Align = "left"
            cell.ID = "tdTen"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("Tên đăng nhập:"))
            Return cell
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlName() As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            Name = input
            DirectCast(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "Name"
            input.Size = 50
            Return input
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlNameCell() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            cell.Align = "left"
            Dim input As HtmlInputText
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            input = __BuildControlName()
            parser.AddParsedSubObject(input)
            Return cell
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlNameRowCells(ByVal __ctrl As HtmlTableCellCollection)
            Dim labelCell As HtmlTableCell = __BuildControltdTen()
            __ctrl.Add(labelCell)
            Dim inputCell As HtmlTableCell = __BuildControlNameCell()
            __ctrl.Add(inputCell)
        End Sub

        <DebuggerNonUserCode()> Private Function __BuildControlNameRow() As HtmlTableRow
            Dim row As HtmlTableRow = New HtmlTableRow()
            __BuildControlNameRowCells(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControltdMatKhau() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            tdMatKhau = cell
            cell.Height = "25"
            cell.Align = "left"
            cell.ID = "tdMatKhau"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("Mật khẩu:"))
            Return cell
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlPass() As HtmlInputPassword
            Dim input As HtmlInputPassword = New HtmlInputPassword()
            Pass = input
            DirectCast(input, IAttributeAccessor).SetAttribute("type", "password")
            input.ID = "Pass"
            input.Size = 50
            Return input
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlPassCell() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            cell.Align = "left"
            Dim input As HtmlInputPassword
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            input = __BuildControlPass()
            parser.AddParsedSubObject(input)
            Return cell
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlPassRowCells(ByVal __ctrl As HtmlTableCellCollection)
            Dim labelCell As HtmlTableCell = __BuildControltdMatKhau()
            __ctrl.Add(labelCell)
            Dim inputCell As HtmlTableCell = __BuildControlPassCell()
            __ctrl.Add(inputCell)
        End Sub

        <DebuggerNonUserCode()> Private Function __BuildControlPassRow() As HtmlTableRow
            Dim row As HtmlTableRow = New HtmlTableRow()
            __BuildControlPassRowCells(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlEmptyCell() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            Return cell
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlbtnEnter() As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnEnter = button
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Value = "Đăng nhập"
            button.ID = "btnEnter"
            Return button
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlbtnExit() As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnExit = button
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnExit"
            button.Value = "Thoát"
            Return button
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlButtonCell() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            Dim enterButton, exitButton As HtmlInputButton
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
            enterButton = __BuildControlbtnEnter()
            parser.AddParsedSubObject(enterButton)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;&nbsp;" & vbCrLf & "        " & vbCrLf & "        "))
            exitButton = __BuildControlbtnExit()
            parser.AddParsedSubObject(exitButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       " & vbCrLf & "        "))
            Return cell
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlButtonRowCells(ByVal __ctrl As HtmlTableCellCollection)
            Dim emptyCell As HtmlTableCell = __BuildControlEmptyCell()
            __ctrl.Add(emptyCell)
            Dim buttonCell As HtmlTableCell = __BuildControlButtonCell()
            __ctrl.Add(buttonCell)
        End Sub

        <DebuggerNonUserCode()> Private Function __BuildControlButtonRow() As HtmlTableRow
            Dim row As HtmlTableRow = New HtmlTableRow()
            __BuildControlButtonRowCells(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlLoginRows(ByVal __ctrl As HtmlTableRowCollection)
            Dim nameRow As HtmlTableRow = __BuildControlNameRow()
            __ctrl.Add(nameRow)
            Dim passRow As HtmlTableRow = __BuildControlPassRow()
            __ctrl.Add(passRow)
            Dim buttonRow As HtmlTableRow = __BuildControlButtonRow()
            __ctrl.Add(buttonRow)
        End Sub

        <DebuggerNonUserCode()> Private Function __BuildControltbDangNhap() As HtmlTable
            Dim table As HtmlTable = New HtmlTable()
            tbDangNhap = table
            table.ID = "tbDangNhap"
            __BuildControlLoginRows(table.Rows)
            Return table
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlGioiThieu() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            GioiThieu = div
            DirectCast(div, IAttributeAccessor).SetAttribute("class", "download-cont")
            div.ID = "GioiThieu"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        " & vbCrLf & vbCrLf & "        "))
            Return div
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlbanggia_ascx)
            Dim anchor As HtmlAnchor
            Dim loginTable As HtmlTable
            Dim downloadDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbLf & "    " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
            anchor = __BuildControlgioithieuCTy()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "    " & vbCrLf & "    " & vbTab))
            loginTable = __BuildControltbDangNhap()
            parser.AddParsedSubObject(loginTable)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
            downloadDiv = __BuildControlGioiThieu()
            parser.AddParsedSubObject(downloadDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <DebuggerNonUserCode()> Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
