Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()> _
Public Class index_aspx
    Inherits Global.Index
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/Index.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(0) As String
            dependencies(0) = "~/Index.aspx"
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
        parser.AddParsedSubObject(New LiteralControl("WWW.STORE.EXAMPLE"))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlsDescription() As HtmlMeta
        Dim __ctrl As New HtmlMeta()
        Me.sDescription = __ctrl
        __ctrl.ID = "sDescription"
        __ctrl.Content = " CỬA HÀNG , thịt cầy , cà phê , speedtouch , adsl modem , thời trang , massage , mátxa , ibm, hoa tuoi,tim se thay , tìm sẽ thấy , solredex , Thương mại điện tử , TMÐT , E-Commerce , thuong mai dien tu , THUONG MAI DIEN TU , www.store.example "
        __ctrl.Name = "description"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlkeywords() As HtmlMeta
        Dim __ctrl As New HtmlMeta()
        Me.keywords = __ctrl
        __ctrl.ID = "keywords"
        __ctrl.Content = " CỬA HÀNG , thịt cầy , cà phê , speedtouch , adsl modem , thời trang , massage , mátxa , ibm, hoa tuoi,tim se thay , tìm sẽ thấy , solredex , Thương mại điện tử , TMÐT , E-Commerce , thuong mai dien tu , THUONG MAI DIEN TU , www.store.example"
        __ctrl.Name = "keywords"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlGiaoDien() As HtmlLink
        Dim __ctrl As New HtmlLink()
        Me.GiaoDien = __ctrl
        __ctrl.ID = "GiaoDien"
        __ctrl.Href = "control/style(kh1).css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        CType(__ctrl, IAttributeAccessor).SetAttribute("media", "all")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim titleControl As HtmlTitle = Me.__BuildControltitle()
        Dim descriptionMeta, keywordsMeta As HtmlMeta
        Dim styleLink As HtmlLink
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(titleControl)
        descriptionMeta = Me.__BuildControlsDescription()
        parser.AddParsedSubObject(descriptionMeta)
        keywordsMeta = Me.__BuildControlkeywords()
        parser.AddParsedSubObject(keywordsMeta)
        styleLink = Me.__BuildControlGiaoDien()
        parser.AddParsedSubObject(styleLink)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1019, 2633, True))
        Return head
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlplhCSS() As PlaceHolder
        Dim __ctrl As New PlaceHolder()
        Me.plhCSS = __ctrl
        __ctrl.Visible = False
        __ctrl.ID = "plhCSS"
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3652, 424, True))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlplhHeader() As PlaceHolder
        Dim __ctrl As New PlaceHolder()
        Me.plhHeader = __ctrl
        __ctrl.ID = "plhHeader"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlplhLeft() As PlaceHolder
        Dim __ctrl As New PlaceHolder()
        Me.plhLeft = __ctrl
        __ctrl.ID = "plhLeft"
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
    Private Function __BuildControlplhRight() As PlaceHolder
        Dim __ctrl As New PlaceHolder()
        Me.plhRight = __ctrl
        __ctrl.ID = "plhRight"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlBQ() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("P")
        Me.BannerControl = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "copyright")
        __ctrl.ID = "BQ"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlf() As HtmlForm
        Dim form As New HtmlForm()
        Me.MainForm = form
        form.ID = "f"
        form.Name = "f"
        Dim header, left, body, right As PlaceHolder
        Dim copyright As HtmlGenericControl
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id='wrapper'>" & vbCrLf & "        " & vbCrLf & "        "))
        header = Me.__BuildControlplhHeader()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id='content'>" & vbCrLf & "            " & vbCrLf & "            " & vbCrLf & "            "))
        left = Me.__BuildControlplhLeft()
        parser.AddParsedSubObject(left)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "            "))
        body = Me.__BuildControlplhBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "            " & vbCrLf & "            "))
        right = Me.__BuildControlplhRight()
        parser.AddParsedSubObject(right)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div style=""clear:both""></div>" & vbCrLf & "        </div>" & vbCrLf & "    <div id='footer'>"))
        copyright = Me.__BuildControlBQ()
        parser.AddParsedSubObject(copyright)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
        Return form
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As index_aspx)
        Me.InitializeCulture()
        Dim head As HtmlHead
        Dim cssHolder As PlaceHolder
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
        head = Me.__BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
        cssHolder = Me.__BuildControlplhCSS()
        parser.AddParsedSubObject(cssHolder)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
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
        Return 382475780
    End Function

    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal currentContext As System.Web.HttpContext)
        MyBase.ProcessRequest(currentContext)
    End Sub
End Class
End Namespace
