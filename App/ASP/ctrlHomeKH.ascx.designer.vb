Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> Public Class control_ctrlhomekh_ascx
        Inherits store_solredex1_ctrlHomeKH

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()> Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/ctrlHomeKH.ascx"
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

        <DebuggerNonUserCode()> Private Function __BuildControlBannerMiddle() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            BannerMiddle = div
            DirectCast(div, IAttributeAccessor).SetAttribute("class", "box1")
            div.ID = "BannerMiddle"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         <IMG src=""dauphong_files/midban.jpg"">" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "    "))
            Return div
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlidSPCD() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            idSPCD = div
            DirectCast(div, IAttributeAccessor).SetAttribute("class", "product")
            div.ID = "idSPCD"
            div.Visible = False
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1254, False))
            Return div
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlSanPham() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            SanPham = div
            div.ID = "SanPham"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1254, 1310, False))
            Return div
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlhomekh_ascx)
            Dim bannerDiv, topProductDiv, productDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "    "))
            bannerDiv = __BuildControlBannerMiddle()
            parser.AddParsedSubObject(bannerDiv)
            parser.AddParsedSubObject(New LiteralControl(vbLf & "    <link href=""control/mainframe.css"" type='text/css' rel='stylesheet'>" & vbCrLf & vbCrLf & "    <script src=""control/ScriptToolTip.js"" type='text/javascript'></script>" & vbCrLf & "    <SCRIPT src=""control/wz_tooltip.js"" type='text/javascript'></SCRIPT>" & vbCrLf & "    " & vbCrLf & "    "))
            topProductDiv = __BuildControlidSPCD()
            parser.AddParsedSubObject(topProductDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            productDiv = __BuildControlSanPham()
            parser.AddParsedSubObject(productDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>"))
        End Sub

        <DebuggerNonUserCode()> Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
