' Builds the control tree for an introduction panel: a titled block whose body holds an optional
' image slideshow and a text literal that other code fills. FrameworkInitialize calls
' __BuildControlTree. That method calls the title and body builders in order, and the body builder
' calls the placeholder and literal builders. Each control is stored in a field so the inherited
' class can show the slideshow or set the text.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class control_ctrlgioithieukh_ascx
        Inherits store_solredex1_ctrlGioiThieuKH

        ''' <summary>
        ''' Shared by every instance, so only the first constructed instance reads the resource.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/control/ctrlGioiThieuKH.ascx"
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

        ''' <summary>
        ''' Returning False turns off by-name event wiring, so handlers must be attached explicitly.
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

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlgioithieuCTy() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.gioithieuCTy = __ctrl
            __ctrl.ID = "gioithieuCTy"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Giới thiệu"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlltrListImg() As Literal
            Dim __ctrl As New Literal()
            Me.ltrListImg = __ctrl
            __ctrl.ID = "ltrListImg"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlplhListImg() As PlaceHolder
            Dim __ctrl As New PlaceHolder()
            Me.plhListImg = __ctrl
            __ctrl.ID = "plhListImg"
            __ctrl.Visible = False
            Dim __ctrl1 As Literal
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbTab & "<DIV style=""POSITION: relative; TEXT-ALIGN: center; WIDTH: 575px; HEIGHT: 431px"" id=slideshow>" & vbCrLf & "            "))
            __ctrl1 = Me.__BuildControlltrListImg()
            __parser.AddParsedSubObject(__ctrl1)
            ' The script comes after the slideshow div, so getElementById('slideshow') finds the
            ' element when the inline script runs. The script file path is relative to the
            ' requesting page's URL.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         </DIV>" & vbCrLf & "         " & vbCrLf & "    " & vbTab & "<SCRIPT language=javascript type=text/javascript src=""control/JScriptFade.js""></SCRIPT>" & vbCrLf & vbCrLf & "        <SCRIPT type='text/javascript'>new SlideShow(document.getElementById('slideshow'), 35, 2500, true)</SCRIPT>" & vbCrLf & "        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlltrGioiThieu() As Literal
            Dim __ctrl As New Literal()
            Me.ltrGioiThieu = __ctrl
            __ctrl.ID = "ltrGioiThieu"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlGioiThieu() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.GioiThieu = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "intro-cont")
            __ctrl.ID = "GioiThieu"
            Dim __ctrl1 As PlaceHolder
            Dim __ctrl2 As Literal
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "    " & vbTab & vbCrLf & "    " & vbTab))
            __ctrl1 = Me.__BuildControlplhListImg()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
            __ctrl2 = Me.__BuildControlltrGioiThieu()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl("             " & vbCrLf & "            " & vbCrLf & "        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlgioithieukh_ascx)
            Dim __ctrl1 As HtmlAnchor
            Dim __ctrl2 As HtmlGenericControl
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Opens the outer col2 div, the intro div and the title divs, which later literals
            ' close in matching order.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbLf & "    " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
            __ctrl1 = Me.__BuildControlgioithieuCTy()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "    " & vbTab))
            __ctrl2 = Me.__BuildControlGioiThieu()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer is set before the tree is built, in the same order as the other
            ' control.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
