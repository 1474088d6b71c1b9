Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()> _
Public Class admin_aspx
    Inherits Global.KH_Admin
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/Admin.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(2) As String
            dependencies(0) = "~/Admin.aspx"
            dependencies(1) = "~/controlA/ctrlLeftKHadmin.ascx"
            dependencies(2) = "~/controlA/ctrlHeaderKHadmin.ascx"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Me.Server.ScriptTimeout = 30000000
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

    <DebuggerNonUserCode()> _
    Private Function __BuildControltitle() As HtmlTitle
        Dim __ctrl As New HtmlTitle()
        Me.title = __ctrl
        __ctrl.ID = "title"
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(".:: Administrator ::."))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlGiaoDien() As HtmlLink
        Dim __ctrl As New HtmlLink()
        Me.GiaoDien = __ctrl
        __ctrl.ID = "GiaoDien"
        __ctrl.Href = "controlA/style(kh1).css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        CType(__ctrl, IAttributeAccessor).SetAttribute("media", "all")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim titleControl As HtmlTitle = Me.__BuildControltitle()
        Dim styleLink As HtmlLink
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(titleControl)
        styleLink = Me.__BuildControlGiaoDien()
        parser.AddParsedSubObject(styleLink)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1019, True))
        Return head
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCtrlHeaderKHadmin1() As Global.ASP.controla_ctrlheaderkhadmin_ascx
        Dim __ctrl As New Global.ASP.controla_ctrlheaderkhadmin_ascx()
        Me.CtrlHeaderKHadmin1 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "CtrlHeaderKHadmin1"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCtrlLeftKHadmin1() As Global.ASP.controla_ctrlleftkhadmin_ascx
        Dim __ctrl As New Global.ASP.controla_ctrlleftkhadmin_ascx()
        Me.CtrlLeftKHadmin1 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "CtrlLeftKHadmin1"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlplhBody() As PlaceHolder
        Dim __ctrl As New PlaceHolder()
        Me.plhBody = __ctrl
        __ctrl.ID = "plhBody"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlBQ() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("P")
        Me.Copyright = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "copyright")
        __ctrl.ID = "BQ"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlf() As HtmlForm
        Dim form As New HtmlForm()
        Me.PageForm = form
        form.ID = "f"
        form.Name = "f"
        Dim header As Global.ASP.controla_ctrlheaderkhadmin_ascx
        Dim left As Global.ASP.controla_ctrlleftkhadmin_ascx
        Dim body As PlaceHolder
        Dim copyright As HtmlGenericControl
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id='wrapper'>" & vbCrLf & "    " & vbCrLf & "        "))
        header = Me.__BuildControlCtrlHeaderKHadmin1()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    " & vbCrLf & "        <div id='content'>" & vbCrLf & "            " & vbCrLf & "            "))
        left = Me.__BuildControlCtrlLeftKHadmin1()
        parser.AddParsedSubObject(left)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & vbTab & "        "))
        body = Me.__BuildControlplhBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            <div style=""clear:both""></div>" & vbCrLf & "        </div>" & vbCrLf & "        <DIV id='footer'>"))
        copyright = Me.__BuildControlBQ()
        parser.AddParsedSubObject(copyright)
        parser.AddParsedSubObject(New LiteralControl("</DIV>" & vbCrLf & "        " & vbCrLf & "    </div>" & vbCrLf & "    "))
        Return form
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As admin_aspx)
        Me.InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE >" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
        head = Me.__BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        form = Me.__BuildControlf()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -96482408
    End Function

    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal currentContext As System.Web.HttpContext)
        MyBase.ProcessRequest(currentContext)
    End Sub
End Class
End Namespace
