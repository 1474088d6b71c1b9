' Renders a fixed block of markup for the control: an outer div with id col2 wrapping a title
' anchor and a content div, with literal HTML in between. The constructor loads the string
' resource once into shared fields. FrameworkInitialize then points this instance at that resource
' and builds the child tree. __BuildControlTree calls the two builder functions in render order,
' and each builder also stores its control in aDV or TuyenDung.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrltuyendungkh_ascx
        Inherits store_solredex1_ctrlTuyenDungKH

        ''' <summary>
        ''' Shared by every instance, so ReadStringResource runs only on the first construction and
        ''' later instances reuse __stringResource.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Gives the control its app-relative location, which is the base for resolving tilde
            ' and relative URLs inside it.
            Me.AppRelativeVirtualPath = "~/control/ctrlTuyenDungKH.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' False turns off automatic wiring of handlers by method name, so handlers such as
        ''' Page_Load must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance As System.Web.HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlaDV() As System.Web.UI.HtmlControls.HtmlAnchor
            Dim anchor As New System.Web.UI.HtmlControls.HtmlAnchor()
            ' The field is set to the same instance that is returned and added to the tree, so
            ' later code can change the rendered anchor.
            aDV = anchor
            anchor.ID = "aDV"
            Dim parser As System.Web.UI.IParserAccessor = anchor
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Tuyển dụng"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTuyenDung() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim container As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            TuyenDung = container
            CType(container, System.Web.UI.IAttributeAccessor).SetAttribute("class", "intro-cont")
            container.ID = "TuyenDung"
            Dim parser As System.Web.UI.IParserAccessor = container
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "             " & vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrltuyendungkh_ascx)
            Dim anchor As System.Web.UI.HtmlControls.HtmlAnchor
            Dim container As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbLf & "    " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
            anchor = __BuildControlaDV()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "    " & vbCrLf & "    " & vbTab))
            container = __BuildControlTuyenDung()
            parser.AddParsedSubObject(container)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Runs after the base initialization and before the tree is built, attaching the
            ' shared resource to this instance at offset 0.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
