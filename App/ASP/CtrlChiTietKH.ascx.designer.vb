Option Strict On
Option Explicit On

Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class control_ctrlchitietkh_ascx
    Inherits store_solredex1_CtrlChiTietKH

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/control/CtrlChiTietKH.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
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

    <DebuggerNonUserCode()>
    Private Function __BuildControlaSP() As HtmlAnchor
        Dim anchor As New HtmlAnchor()
        aSP = anchor
        anchor.ID = "aSP"
        CType(anchor, IAttributeAccessor).SetAttribute("style", "padding-left:25px")
        Dim parser As IParserAccessor = anchor
        parser.AddParsedSubObject(New LiteralControl("Chi tiết"))
        Return anchor
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPT() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        PT = div
        CType(div, IAttributeAccessor).SetAttribute("class", "zoom")
        div.ID = "PT"
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl("<a href=""#"">Phóng to</a>"))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlInfo() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Info = div
        div.ID = "Info"
        CType(div, IAttributeAccessor).SetAttribute("class", "product-detail1")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(25333, 765, False))
        Dim zoomDiv As HtmlGenericControl = __BuildControlPT()
        parser.AddParsedSubObject(zoomDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "          <div class=""product-thumbnail"">" & vbCrLf & "            " & vbCrLf & "          </div>" & vbCrLf & "        "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdName() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdName = cell
        cell.ID = "tdName"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("Họ tên (*):"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtName() As HtmlInputText
        Dim input As New HtmlInputText()
        Me.txtName = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtName"
        input.Name = "txtName"
        input.Value = ""
        CType(input, IAttributeAccessor).SetAttribute("style", "width:300px")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdAddress() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdAddress = cell
        cell.ID = "tdAddress"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("Địa chỉ (*):"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtAddress() As HtmlInputText
        Dim input As New HtmlInputText()
        Me.txtAddress = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtAddress"
        input.Name = "txtAddress"
        input.Value = ""
        CType(input, IAttributeAccessor).SetAttribute("style", "width:300px")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdPhone() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdPhone = cell
        cell.ID = "tdPhone"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("Điện thoại (*):"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtTel() As HtmlInputText
        Dim input As New HtmlInputText()
        Me.txtTel = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtTel"
        input.Name = "txtTel"
        input.Value = ""
        CType(input, IAttributeAccessor).SetAttribute("style", "width:300px")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdEmail() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdEmail = cell
        cell.ID = "tdEmail"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("Email :"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtEmail() As HtmlInputText
        Dim input As New HtmlInputText()
        txtEmail = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtEmail"
        input.Name = "txtEmail"
        input.Value = ""
        CType(input, IAttributeAccessor).SetAttribute("style", "width:300px")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdSLg() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdSLg = cell
        cell.ID = "tdSLg"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("Số lượng :"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtSLg() As HtmlInputText
        Dim input As New HtmlInputText()
        txtSLg = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtSLg"
        input.Name = "txtSLg"
        input.MaxLength = 4
        input.Value = "1"
        CType(input, IAttributeAccessor).SetAttribute("style", "width:50px")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdContent() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdContent = cell
        cell.ID = "tdContent"
        cell.VAlign = "top"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("Yêu cầu:"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtMessage() As HtmlTextArea
        Dim area As New HtmlTextArea()
        Me.txtMessage = area
        area.Cols = 35
        area.Rows = 5
        area.ID = "txtMessage"
        area.Name = "txtMessage"
        Return area
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdCheck() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdCheck = cell
        cell.ID = "tdCheck"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("Mã kiểm tra (*):"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtK() As TextBox
        Dim box As New TextBox()
        Me.txtK = box
        box.ApplyStyleSheetSkin(Me.Page)
        box.ID = "txtK"
        box.Width = New Unit(105.0R, UnitType.Pixel)
        box.MaxLength = 50
        Return box
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRefrest() As Button
        Dim btn As New Button()
        btnRefrest = btn
        btn.ApplyStyleSheetSkin(Me.Page)
        btn.ID = "btnRefrest"
        btn.Text = "Tạo lại mã"
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAlert() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        Alert = cell
        cell.ID = "Alert"
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlimgK() As HtmlImage
        Dim img As New HtmlImage()
        imgK = img
        img.Alt = ""
        img.ID = "imgK"
        img.Src = ""
        Return img
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdWant() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdWant = cell
        cell.ColSpan = 2
        cell.ID = "tdWant"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("(*): phải nhập thông tin"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdStore() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        tdStore = cell
        cell.ID = "tdStore"
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSend() As HtmlInputButton
        Dim btn As New HtmlInputButton()
        btnSend = btn
        CType(btn, IAttributeAccessor).SetAttribute("type", "button")
        btn.Value = "Gửi thông tin"
        btn.ID = "btnSend"
        CType(btn, IAttributeAccessor).SetAttribute("onclick", "if(CK(this.form)==false){return false;};")
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnDelete() As HtmlInputReset
        Dim btn As New HtmlInputReset()
        btnDelete = btn
        CType(btn, IAttributeAccessor).SetAttribute("type", "reset")
        btn.Value = "  Xóa  "
        btn.ID = "btnDelete"
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnClose() As HtmlInputButton
        Dim btn As New HtmlInputButton()
        btnClose = btn
        CType(btn, IAttributeAccessor).SetAttribute("type", "button")
        btn.Value = "Đóng cửa sổ"
        btn.ID = "btnClose"
        CType(btn, IAttributeAccessor).SetAttribute("onclick", "OpenStore()")
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivSendData() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        divSendData = div
        CType(div, IAttributeAccessor).SetAttribute("class", "divshop")
        CType(div, IAttributeAccessor).SetAttribute("style", "display:none")
        div.ID = "divSendData"
        CType(div, IAttributeAccessor).SetAttribute("name", "divSendData")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    <table style=""text-align:left"">" & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim nameCell As HtmlTableCell = __BuildControltdName()
        parser.AddParsedSubObject(nameCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    <td>"))
        Dim nameInput As HtmlInputText = __BuildControltxtName()
        parser.AddParsedSubObject(nameInput)
        parser.AddParsedSubObject(New LiteralControl("</td></tr>" & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim addressCell As HtmlTableCell = __BuildControltdAddress()
        parser.AddParsedSubObject(addressCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    <td>"))
        Dim addressInput As HtmlInputText = __BuildControltxtAddress()
        parser.AddParsedSubObject(addressInput)
        parser.AddParsedSubObject(New LiteralControl("</td></tr>" & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim phoneCell As HtmlTableCell = __BuildControltdPhone()
        parser.AddParsedSubObject(phoneCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    <td>"))
        Dim telInput As HtmlInputText = __BuildControltxtTel()
        parser.AddParsedSubObject(telInput)
        parser.AddParsedSubObject(New LiteralControl("</td></tr>" & vbCrLf & vbCrLf & "            <tr>"))
        Dim emailCell As HtmlTableCell = __BuildControltdEmail()
        parser.AddParsedSubObject(emailCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    <td>"))
        Dim emailInput As HtmlInputText = __BuildControltxtEmail()
        parser.AddParsedSubObject(emailInput)
        parser.AddParsedSubObject(New LiteralControl("</td></tr>" & vbCrLf & vbCrLf & "            <tr>"))
        Dim quantityCell As HtmlTableCell = __BuildControltdSLg()
        parser.AddParsedSubObject(quantityCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    <td>"))
        Dim quantityInput As HtmlInputText = __BuildControltxtSLg()
        parser.AddParsedSubObject(quantityInput)
        parser.AddParsedSubObject(New LiteralControl("</td></tr>" & vbCrLf & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim contentCell As HtmlTableCell = __BuildControltdContent()
        parser.AddParsedSubObject(contentCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    <td>"))
        Dim messageArea As HtmlTextArea = __BuildControltxtMessage()
        parser.AddParsedSubObject(messageArea)
        parser.AddParsedSubObject(New LiteralControl("</td></tr>" & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim checkCell As HtmlTableCell = __BuildControltdCheck()
        parser.AddParsedSubObject(checkCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "        <td>" & vbCrLf & vbTab & vbTab & "        "))
        Dim codeBox As TextBox = __BuildControltxtK()
        parser.AddParsedSubObject(codeBox)
        Dim refreshButton As Button = __BuildControlbtnRefrest()
        parser.AddParsedSubObject(refreshButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "        </td>" & vbCrLf & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim alertCell As HtmlTableCell = __BuildControlAlert()
        parser.AddParsedSubObject(alertCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "        <td>"))
        Dim codeImage As HtmlImage = __BuildControlimgK()
        parser.AddParsedSubObject(codeImage)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim wantCell As HtmlTableCell = __BuildControltdWant()
        parser.AddParsedSubObject(wantCell)
        parser.AddParsedSubObject(New LiteralControl("</tr>" & vbCrLf & vbTab & vbTab & "    <tr>"))
        Dim storeCell As HtmlTableCell = __BuildControltdStore()
        parser.AddParsedSubObject(storeCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    <td>" & vbCrLf & vbTab & vbTab & vbTab & "    "))
        Dim sendButton As HtmlInputButton = __BuildControlbtnSend()
        parser.AddParsedSubObject(sendButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    "))
        Dim resetButton As HtmlInputReset = __BuildControlbtnDelete()
        parser.AddParsedSubObject(resetButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    "))
        Dim closeButton As HtmlInputButton = __BuildControlbtnClose()
        parser.AddParsedSubObject(closeButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "    </td></tr>" & vbCrLf & vbTab & "    </table>" & vbCrLf & "    "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDetail() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Detail = div
        CType(div, IAttributeAccessor).SetAttribute("class", "intro-cont")
        div.ID = "Detail"
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "        "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlaCL() As HtmlAnchor
        Dim anchor As New HtmlAnchor()
        aCL = anchor
        anchor.ID = "aCL"
        Dim parser As IParserAccessor = anchor
        parser.AddParsedSubObject(New LiteralControl("SẢN PHẨM CÙNG LOẠI"))
        Return anchor
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldetailCL() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        detailCL = div
        CType(div, IAttributeAccessor).SetAttribute("class", "product-detailCL")
        div.ID = "detailCL"
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl("<h1>" & vbCrLf & "  " & vbTab))
        Dim anchor As HtmlAnchor = __BuildControlaCL()
        parser.AddParsedSubObject(anchor)
        parser.AddParsedSubObject(New LiteralControl("</h1>" & vbCrLf & "    "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlidSPCD() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        idSPCD = div
        CType(div, IAttributeAccessor).SetAttribute("class", "product")
        div.ID = "idSPCD"
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivJava() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        divJava = div
        div.ID = "divJava"
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26098, 1466, False))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlchitietkh_ascx)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27564, 368, True))
        Dim detailAnchor As HtmlAnchor = __BuildControlaSP()
        parser.AddParsedSubObject(detailAnchor)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "         "))
        Dim infoDiv As HtmlGenericControl = __BuildControlInfo()
        parser.AddParsedSubObject(infoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
        Dim sendDataDiv As HtmlGenericControl = __BuildControldivSendData()
        parser.AddParsedSubObject(sendDataDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "    " & vbTab))
        Dim detailDiv As HtmlGenericControl = __BuildControlDetail()
        parser.AddParsedSubObject(detailDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "       " & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    "))
        Dim similarDiv As HtmlGenericControl = __BuildControldetailCL()
        parser.AddParsedSubObject(similarDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
        Dim productDiv As HtmlGenericControl = __BuildControlidSPCD()
        parser.AddParsedSubObject(productDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27932, 570, True))
        Dim scriptDiv As HtmlGenericControl = __BuildControldivJava()
        parser.AddParsedSubObject(scriptDiv)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
    End Sub
End Class
End Namespace
