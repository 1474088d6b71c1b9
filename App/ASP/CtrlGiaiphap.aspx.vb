' Builds an XHTML page whose head holds a title and a literal read from a string resource, and
' whose body holds form1 wrapping the GioiThieu div. FrameworkInitialize drives the work: it
' points the page at the shared string resource, assembles the control tree through the builder
' functions, registers the file dependency and validates request input. The constructor must fill
' the shared resource and dependency fields first, because FrameworkInitialize reads them. The
' builders nest: the tree builder calls the head and form builders, which in turn call the title
' and div builders.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrlgiaiphap_aspx
        Inherits KH_Control_CtrlGiaiphap
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Set once the shared resource and dependency fields below are filled, so later instances
        ''' skip the loading.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/CtrlGiaiphap.aspx"
            If Not __initialized Then
                ' Later instances reuse this shared value through SetStringResourcePointer in
                ' FrameworkInitialize.
                __stringResource = Me.ReadStringResource()
                ' A one-element array, so the page's only dependency is its own markup file.
                Dim dependencies(0) As String
                dependencies(0) = "~/control/CtrlGiaiphap.aspx"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' This runs for every instance, outside the one-time block, and ScriptTimeout is
            ' measured in seconds.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False stops the Page_ name-based event handlers from being wired
        ''' automatically.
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
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As HtmlTitle = New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Giai phap ky thuat"))
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As HtmlHead = New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            ' Adds the rest of the head markup by reading the resource block at offset 5424 with
            ' size 919, and the True flags that text as ASCII-only.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5424, 919, True))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlGioiThieu() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            ' Assigning the field before returning lets the page's code reach the div by that
            ' field once the tree is built.
            GioiThieu = div
            div.ID = "GioiThieu"
            CType(div, IAttributeAccessor).SetAttribute("style", "line-height:1.5em; ")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As HtmlForm = New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim div As HtmlGenericControl
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The order of AddParsedSubObject calls sets the render order: whitespace, then the
            ' div, then whitespace.
            div = __BuildControlGioiThieu()
            parser.AddParsedSubObject(div)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlgiaiphap_aspx)
            ' Called first so that culture settings are in place before any child control is
            ' created.
            Me.InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must run before __BuildControlTree, because the head builder reads its literal
            ' from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Runs after the tree is built, and it makes later reads of form, query string and
            ' cookie values throw on potentially dangerous input.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 960440117
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates to the base page pipeline, which raises the page lifecycle that in turn
            ' calls FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
