Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> Public Class control_ctrldailykh_ascx
        Inherits store_solredex1_ctrlDaiLyKH

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()> Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/ctrlDaiLyKH.ascx"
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
            parser.AddParsedSubObject(New LiteralControl("Đại lý"))
            Return anchor
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlGioiThieu() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("DIV")
            GioiThieu = div
            div.ID = "GioiThieu"
            DirectCast(div, IAttributeAccessor).SetAttribute("class", "help")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & vbCrLf & "        "))
            Return div
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlTree(ByVal __ctrl As control_ctrldailykh_ascx)
            Dim anchor As HtmlAnchor
            Dim introDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "            "))
            anchor = __BuildControlgioithieuCTy()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbLf & "        </div>" & vbCrLf & vbCrLf & "        "))
            introDiv = __BuildControlGioiThieu()
            parser.AddParsedSubObject(introDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <DebuggerNonUserCode()> Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
