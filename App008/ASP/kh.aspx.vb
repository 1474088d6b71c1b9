' Builds the control tree for the ~/kh.aspx page on top of the kh base class, which supplies the
' page's logic. The first instance reads the string resource and wraps the page's own file as its
' dependency, and every later instance reuses both. In FrameworkInitialize each instance attaches
' the resource, builds the head (with a fixed title) and an empty form in document order, adds the
' dependency and enables request validation. Page events are not auto-bound.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class kh_aspx
        Inherits Global.kh
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared guard for the one-time setup; while it is True, later constructors skip reading
        ''' the resource and building dependencies.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' This string resource is shared by every instance, and the head's resource-based literal
        ''' cuts its text from it.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' The wrapped list holding only ~/kh.aspx, built once and reused by
        ''' AddWrappedFileDependencies on each instance.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/kh.aspx"
            If Not kh_aspx.__initialized Then
                kh_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(0) {}
                dependencies(0) = "~/kh.aspx"
                kh_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set last, after both shared fields hold values.
                kh_aspx.__initialized = True
            End If
            ' This runs on every construction, not only the first, because it sits outside the
            ' shared-setup block.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' False stops the framework from binding handlers such as Page_Load by name, so
                ' the kh base class must attach its handlers itself.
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
            Dim htmlTitle As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
            Dim parser As System.Web.UI.IParserAccessor = htmlTitle
            ' Unlike a blank title, this one gets fixed literal text as its only child.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Untitled Page"))
            Return htmlTitle
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim htmlTitle As System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(htmlTitle)
            ' The remaining head markup is read from the shared string resource at the given
            ' offset and length instead of being inlined, so these numbers depend on the resource
            ' loaded in the constructor.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9839, 919, True))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim htmlForm As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            ' The new form is assigned to the inherited form1 member before its children are
            ' added, so base-class code refers to the rendered form.
            Me.form1 = htmlForm
            htmlForm.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = htmlForm
            ' The form's only content is an empty div written as literal text.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return htmlForm
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As kh_aspx)
            Me.InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim htmlForm As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The page's children are added in the order they render: doctype and html opening,
            ' head, body opening, form, and closing tags.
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
            ' This has to come before __BuildControlTree, because the head's resource-based
            ' literal depends on the pointer.
            Me.SetStringResourcePointer(kh_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(kh_aspx.__fileDependencies)
            ' Validation is only switched on here. Form, query string and cookie values are
            ' checked when read, and markup-like input raises an error at that point.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A constant result, identical for all instances of this page type.
            Return 783430533
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates processing entirely to the base class.
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
