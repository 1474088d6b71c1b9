' Builds the control tree for the ~/Login.aspx page on top of the Login base class, which supplies
' the page's logic. The constructor fills shared per-type data once: the string resource and the
' file dependency list. FrameworkInitialize then attaches that resource and assembles the markup
' as literal text around a head and a form built by the helper functions. It also registers the
' dependencies and turns on request validation.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class login_aspx
        Inherits Global.Login
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by all instances of this page type, so the constructor's one-time setup runs only
        ''' while this is still False.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Filled by the first instance and reused by later ones; the head's resource-based literal
        ''' takes its text from this.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' The wrapped single-entry path list, built once and then attached to each instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Login.aspx"
            If Not login_aspx.__initialized Then
                login_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(0) {}
                dependencies(0) = "~/Login.aspx"
                login_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared values are filled.
                login_aspx.__initialized = True
            End If
            ' This sits outside the one-time block, so every new instance sets it again.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not bound by name, so the base
        ''' class has to wire its own events.
        ''' </summary>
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

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            ' The title gets no child text, so the title element renders empty unless code
            ' elsewhere sets it.
            Dim htmlTitle As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
            Return htmlTitle
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim htmlTitle As System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(htmlTitle)
            ' The rest of the head's markup comes from the shared string resource rather than
            ' inline text. The arguments give the offset and length of that slice, so they must
            ' match the resource read in the constructor.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8920, 919, True))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim htmlForm As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            ' The form is stored in the inherited form1 member, so base-class code works with the
            ' same instance that is rendered.
            Me.form1 = htmlForm
            htmlForm.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = htmlForm
            ' The form has no server controls, only an empty div as literal text.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return htmlForm
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As login_aspx)
            Me.InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim htmlForm As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Children are added in document order: doctype and opening html tag, head, opening
            ' body tag, form, then closing tags. Rendering follows this order.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbLf & "<body>" & vbCrLf & "    "))
            htmlForm = Me.__BuildControlform1()
            parser.AddParsedSubObject(htmlForm)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the tree is built, because the head's
            ' resource-based literal reads from it.
            Me.SetStringResourcePointer(login_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(login_aspx.__fileDependencies)
            ' This only marks the request. Form, query string and cookie values are checked when
            ' they are first read, and markup-like input then raises an error.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value, so every instance of this page type reports the same code.
            Return -1616687229
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Passes the request straight to the base class with no extra work.
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
