' Builds the control tree of the promotion user control at ~/control/ctrlKhuyenMaiKH.ascx and
' stores its server controls in fields inherited from store_solredex1_ctrlKhuyenMaiKH.
' FrameworkInitialize sets the shared string resource pointer and then calls __BuildControlTree,
' which adds literal markup and the three builders' controls in render order. The resource is read
' once, in the first constructor call, and kept in shared fields.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrlkhuyenmaikh_ascx
        Inherits store_solredex1_ctrlKhuyenMaiKH

        ''' <summary>
        ''' Shared flag so ReadStringResource runs only while it is still False, normally on the
        ''' first instance.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/ctrlKhuyenMaiKH.ascx"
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
        Private Function __BuildControlSPkhuyenmai() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            SPkhuyenmai = anchor
            anchor.ID = "SPkhuyenmai"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Khuyến mãi"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlKhuyenmai2() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            Khuyenmai2 = container
            DirectCast(container, IAttributeAccessor).SetAttribute("class", "intro-cont")
            container.ID = "Khuyenmai2"
            Dim parser As IParserAccessor = container
            ' The promotion text is fixed literal content inside the intro-cont div.
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "             " & vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDIV4() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            DIV4 = container
            DirectCast(container, IAttributeAccessor).SetAttribute("class", "page-number")
            container.ID = "DIV4"
            ' Hidden at start; its paging links are static markup pointing to "#".
            container.Visible = False
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        Trang &nbsp; <a href=""#""><b>1</b></a> | <a href=""#"">2</a> | <a href=""#"">3</a> | &nbsp; <a href=""#"">Trang tiếp theo</a> " & vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlkhuyenmaikh_ascx)
            Dim titleLink As HtmlAnchor
            Dim promotionDiv, pagingDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            ' Opens four nested divs, col2, intro, intro-title1 and intro-title; the next literal
            ' closes the inner two and the last literal closes the outer two, so the calls must
            ' keep this order.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbLf & "    " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
            titleLink = __BuildControlSPkhuyenmai()
            parser.AddParsedSubObject(titleLink)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "    " & vbCrLf & "    " & vbTab))
            promotionDiv = __BuildControlKhuyenmai2()
            parser.AddParsedSubObject(promotionDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "        "))
            pagingDiv = __BuildControlDIV4()
            parser.AddParsedSubObject(pagingDiv)
            ' Closes the intro and col2 divs opened in the first literal.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer is set before the tree is built, as in the other control.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
