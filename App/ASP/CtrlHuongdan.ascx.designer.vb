Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrlhuongdan_ascx
        Inherits KH_Control_CtrlHuongdan

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/CtrlHuongdan.ascx"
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
            aDV = anchor
            anchor.ID = "aDV"
            Dim parser As System.Web.UI.IParserAccessor = anchor
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Hướng dẫn kỹ thuật"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDaiLy() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim container As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            DaiLy = container
            CType(container, System.Web.UI.IAttributeAccessor).SetAttribute("class", "intro-cont")
            container.ID = "DaiLy"
            Dim parser As System.Web.UI.IParserAccessor = container
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "             " & vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlhuongdan_ascx)
            Dim anchorControl As System.Web.UI.HtmlControls.HtmlAnchor
            Dim introControl As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbLf & "    " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
            anchorControl = __BuildControlaDV()
            parser.AddParsedSubObject(anchorControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "    " & vbCrLf & "    " & vbTab))
            introControl = __BuildControlDaiLy()
            parser.AddParsedSubObject(introControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
