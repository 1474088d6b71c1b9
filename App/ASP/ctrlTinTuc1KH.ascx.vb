' Builds the control's runtime contents: the constructor loads a string resource once per process,
' and FrameworkInitialize points the control at that resource and then builds the child tree. The
' tree is static HTML with two server controls placed inside it: an anchor with ID CTMT and a div
' with ID Info. These are also stored in the inherited CTMT and Info members so base-class code
' can reach them. Auto event wiring is off, and Profile gives typed access to the current
' context's profile.
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <CompilerGlobalScope()>
    Public Class control_ctrltintuc1kh_ascx
        Inherits store_solredex1_ctrlTinTuc1KH

        ''' <summary>
        ''' Shared across all instances, so the resource is read only once rather than per request.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/ctrlTinTuc1KH.ascx"
            ' Only the first instance reads the resource; later instances reuse the shared object.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile As DefaultProfile
            Get
                Return CType(Me.Context.Profile, DefaultProfile)
            End Get
        End Property

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance As HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlCTMT() As HtmlAnchor
            Dim anchor As New HtmlAnchor()
            ' The member is assigned before the ID is set, so the base class works with this exact
            ' instance.
            CTMT = anchor
            anchor.ID = "CTMT"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Chi tiết"))
            Return anchor
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlInfo() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Info = div
            ' This renders as the div's class attribute, class="intro-cont".
            CType(div, IAttributeAccessor).SetAttribute("class", "intro-cont")
            div.ID = "Info"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "             " & vbCrLf & "        "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As control_ctrltintuc1kh_ascx)
            Dim anchor As HtmlAnchor
            Dim div As HtmlGenericControl
            ' Children are added in order, so this literal, anchor, literal, div, literal sequence
            ' decides where each server control appears in the markup.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "            "))
            anchor = __BuildControlCTMT()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbLf & "        </div>" & vbCrLf & "    " & vbCrLf & "    " & vbTab))
            div = __BuildControlInfo()
            parser.AddParsedSubObject(div)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "        " & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This uses the resource loaded in the constructor and runs before the tree is built.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
