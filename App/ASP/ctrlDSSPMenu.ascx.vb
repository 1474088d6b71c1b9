' Builds a fixed tree of server controls and HTML text for a product-listing user control, then
' hands the tree to the inherited base class for runtime use. FrameworkInitialize starts the work
' by calling __BuildControlTree. That method calls one builder per top-level region, and each
' builder calls smaller builders for its children, so the order of AddParsedSubObject calls is the
' order of the HTML. Each builder stores its control in an instance field, so the base class can
' show, hide or fill the control. A string resource shared by all instances supplies the longest
' HTML runs at the start and end.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class control_ctrldsspmenu_ascx
        Inherits jallevio_Control_ctrlDSSPMenu

        ''' <summary>
        ''' Shared across every instance in the application domain, so only the first constructed
        ''' instance reads the resource and later ones skip the read.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the resource that CreateResourceBasedLiteralControl slices; FrameworkInitialize
        ''' must set it as the string resource pointer before the tree is built.
        ''' </summary>
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            ' The app-relative path is set on each instance, even when the shared resource has
            ' already been read.
            Me.AppRelativeVirtualPath = "~/control/ctrlDSSPMenu.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Casts the context profile to DefaultProfile; the cast throws if the configured profile
        ''' type is unrelated.
        ''' </summary>
        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False stops handlers such as Page_Load from being wired up by name; event
        ''' handlers must be attached explicitly.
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
        Private Function __BuildControlaSP() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.aSP = __ctrl
            __ctrl.ID = "aSP"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("SẢN PHẨM"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlxemtrang() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.xemtrang = __ctrl
            __ctrl.ID = "xemtrang"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Xem trang"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlText1() As HtmlInputText
            Dim __ctrl As New HtmlInputText()
            Me.Text1 = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.Size = 4
            __ctrl.Name = "Text1"
            __ctrl.ID = "Text1"
            ' In the browser, a value that fails the client-side CheckNum function is replaced
            ' with '1', so a non-numeric entry such as "abc" is posted back as 1. CheckNum must
            ' exist in the page's script, or the handler raises a script error.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onchange", " if (CheckNum(this.value)==false) { this.value='1'; };")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnXem() As Button
            Dim __ctrl As New Button()
            Me.btnXem = __ctrl
            ' The theme skin is applied first, so the ID and Text set afterwards take priority
            ' over any skin values.
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "btnXem"
            __ctrl.Text = "Xem"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlhienthi() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.hienthi = __ctrl
            __ctrl.ID = "hienthi"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Hiển thị"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As ListItem
            Dim __ctrl As New ListItem()
            __ctrl.Text = "4"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim __ctrl As New ListItem()
            ' Marks 6 as the initially selected page size, the one shown before any postback
            ' changes it.
            __ctrl.Selected = True
            __ctrl.Text = "6"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As ListItem
            Dim __ctrl As New ListItem()
            __ctrl.Text = "10"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control6() As ListItem
            Dim __ctrl As New ListItem()
            __ctrl.Text = "20"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control7() As ListItem
            Dim __ctrl As New ListItem()
            __ctrl.Text = "50"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control8() As ListItem
            Dim __ctrl As New ListItem()
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim __item1 As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(__item1)
            Dim __item2 As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(__item2)
            Dim __item3 As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(__item3)
            Dim __item4 As ListItem = Me.__BuildControl__control6()
            __ctrl.Add(__item4)
            Dim __item5 As ListItem = Me.__BuildControl__control7()
            __ctrl.Add(__item5)
            Dim __item6 As ListItem = Me.__BuildControl__control8()
            __ctrl.Add(__item6)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDDListNPage() As DropDownList
            Dim __ctrl As New DropDownList()
            Me.DDListNPage = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "DDListNPage"
            __ctrl.CssClass = "select_page"
            ' AutoPostBack submits the form as soon as the selection changes, so a handler for the
            ' change runs without a separate button.
            __ctrl.AutoPostBack = True
            Dim __list As DropDownList = __ctrl
            ' Gives the list a fixed width of 50 pixels.
            Dim __width As New Unit(50.0R, UnitType.Pixel)
            __list.Width = __width
            Me.__BuildControl__control2(__ctrl.Items)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlasp1() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.asp1 = __ctrl
            __ctrl.ID = "asp1"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("sản phẩm"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivDisplay() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divDisplay = __ctrl
            __ctrl.ID = "divDisplay"
            __ctrl.Visible = False
            Dim __ctrl1 As HtmlAnchor
            Dim __ctrl2 As HtmlInputText
            Dim __ctrl3 As Button
            Dim __ctrl4 As HtmlAnchor
            Dim __ctrl5 As DropDownList
            Dim __ctrl6 As HtmlAnchor
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The opening inner div tag is in this literal and its closing tag is in a later
            ' literal, so edits must keep the tags paired across literals.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "<div class=""xemtrang"">" & vbCrLf & "  " & vbTab & vbCrLf & "  " & vbTab))
            __ctrl1 = Me.__BuildControlxemtrang()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(" "))
            __ctrl2 = Me.__BuildControlText1()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "          "))
            __ctrl3 = Me.__BuildControlbtnXem()
            __parser.AddParsedSubObject(__ctrl3)
            ' This literal closes the xemtrang div and opens the hienthi div, which is closed only
            ' by the final literal of this builder.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "</div>" & vbCrLf & vbCrLf & "    <div class=""hienthi"">"))
            __ctrl4 = Me.__BuildControlhienthi()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            __ctrl5 = Me.__BuildControlDDListNPage()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            __ctrl6 = Me.__BuildControlasp1()
            __parser.AddParsedSubObject(__ctrl6)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & "   "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlHT() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("span")
            Me.HT = __ctrl
            __ctrl.ID = "HT"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "display-item-cont-l")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Fixed placeholder counts; this text renders as written unless the span's content is
            ' replaced before rendering.
            __parser.AddParsedSubObject(New LiteralControl("Hiển thị  <b>1-10</b>  trong tổng số <b>23</b> sản phẩm"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlNP() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("span")
            Me.NP = __ctrl
            __ctrl.ID = "NP"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "active-page")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Fixed page indicator text, with the same caveat as the count text above.
            __parser.AddParsedSubObject(New LiteralControl("Trang <b>1</b>/1"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldisplay_item() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.display_item = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "display-item")
            __ctrl.ID = "display_item"
            __ctrl.Visible = False
            Dim __ctrl1, __ctrl2 As HtmlGenericControl
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab))
            __ctrl1 = Me.__BuildControlHT()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab))
            __ctrl2 = Me.__BuildControlNP()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlAselect() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.Aselect = __ctrl
            __ctrl.ID = "Aselect"
            ' An href of "#" keeps the browser on the page when clicked; any select action has to
            ' come from script or a server handler.
            __ctrl.HRef = "#"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Chọn hết"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlAselect1() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.Aselect1 = __ctrl
            __ctrl.ID = "Aselect1"
            __ctrl.HRef = "#"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Bỏ chọn"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlitem_tools() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.item_tools = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "item-tools")
            __ctrl.ID = "item_tools"
            __ctrl.Visible = False
            Dim __ctrl1, __ctrl2 As HtmlAnchor
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab & "<div class=""item-select"">"))
            __ctrl1 = Me.__BuildControlAselect()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(" | "))
            __ctrl2 = Me.__BuildControlAselect1()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnExit() As HtmlInputButton
            Dim __ctrl As New HtmlInputButton()
            Me.btnExit = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = " Thoát khỏi Album hình "
            __ctrl.ID = "btnExit"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivExit() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divExit = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "item-tools")
            __ctrl.ID = "divExit"
            __ctrl.Visible = False
            Dim __ctrl1 As HtmlInputButton
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab))
            __ctrl1 = Me.__BuildControlbtnExit()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDSSP() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.DSSP = __ctrl
            __ctrl.ID = "DSSP"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlListKH() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.ListKH = __ctrl
            __ctrl.ID = "ListKH"
            __ctrl.Visible = False
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "clear:both; text-align:center")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtPass() As HtmlInputPassword
            Dim __ctrl As New HtmlInputPassword()
            Me.txtPass = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "password")
            __ctrl.ID = "txtPass"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 320px")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltdAlert() As HtmlTableCell
            Dim __ctrl As New HtmlTableCell("td")
            Me.tdAlert = __ctrl
            __ctrl.ID = "tdAlert"
            __ctrl.ColSpan = 2
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnEnter() As HtmlInputButton
            Dim __ctrl As New HtmlInputButton()
            Me.btnEnter = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = "Chấp nhận"
            __ctrl.ID = "btnEnter"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 120px")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlButton1() As HtmlInputReset
            Dim __ctrl As New HtmlInputReset()
            Me.Button1 = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "reset")
            __ctrl.Value = "Làm lại"
            __ctrl.ID = "Button1"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 96px")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivPass() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divPass = __ctrl
            __ctrl.ID = "divPass"
            __ctrl.Visible = False
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "clear:both; text-align:center")
            Dim __ctrl1 As HtmlInputPassword
            Dim __ctrl2 As HtmlTableCell
            Dim __ctrl3 As HtmlInputButton
            Dim __ctrl4 As HtmlInputReset
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br /><br /><br /><br />" & vbCrLf & "        <table><tr><td>Nhập mật khẩu:</td>" & vbCrLf & "                    <td style=""width: 323px"">"))
            __ctrl1 = Me.__BuildControltxtPass()
            __parser.AddParsedSubObject(__ctrl1)
            ' The row's visible attribute is plain HTML in a literal, so the server does not act
            ' on it and the row is always sent; only tdAlert itself can be hidden from code.
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "               </tr>" & vbCrLf & "               <tr visible=""false"">"))
            __ctrl2 = Me.__BuildControltdAlert()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl("</tr>" & vbCrLf & "               <tr><td colspan=""2"">" & vbCrLf & "                    "))
            __ctrl3 = Me.__BuildControlbtnEnter()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   &nbsp;&nbsp;" & vbCrLf & "                    "))
            __ctrl4 = Me.__BuildControlButton1()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               </td></tr>" & vbCrLf & "        </table>" & vbCrLf & "        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDiv4() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.Div4 = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "page-number")
            __ctrl.ID = "Div4"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Trang &nbsp; <a href=""#""><b>1</b></a> | <a href=""#"">2</a> | <a href=""#"">3</a> | &nbsp; <a href=""#"">Trang tiếp theo</a> "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrldsspmenu_ascx)
            Dim __ctrl1 As HtmlAnchor
            Dim __ctrl2, __ctrl3, __ctrl4, __ctrl5, __ctrl6, __ctrl7, __ctrl8, __ctrl9 As HtmlGenericControl
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Takes a slice of the shared string resource by offset and length, with ASCII-only
            ' set to True, rather than a string literal in this file.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2564, 338, True))
            __ctrl1 = Me.__BuildControlaSP()
            __parser.AddParsedSubObject(__ctrl1)
            ' Closes two div elements that this literal does not open, so they must be opened in
            ' the resource text before it.
            __parser.AddParsedSubObject(New LiteralControl("      </div>" & vbCrLf & "  </div>" & vbCrLf & "  "))
            __ctrl2 = Me.__BuildControldivDisplay()
            __parser.AddParsedSubObject(__ctrl2)
            ' Opens the category-detail div; no literal in this method closes it, so its end tag
            ' must come from the closing resource text.
            __parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "  <div class=""category-detail"">" & vbCrLf & "      " & vbTab))
            __ctrl3 = Me.__BuildControldisplay_item()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __ctrl4 = Me.__BuildControlitem_tools()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __ctrl5 = Me.__BuildControldivExit()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __ctrl6 = Me.__BuildControlDSSP()
            __parser.AddParsedSubObject(__ctrl6)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __ctrl7 = Me.__BuildControlListKH()
            __parser.AddParsedSubObject(__ctrl7)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __ctrl8 = Me.__BuildControldivPass()
            __parser.AddParsedSubObject(__ctrl8)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""item-padding""></div>" & vbCrLf & "       " & vbCrLf & "        "))
            __ctrl9 = Me.__BuildControlDiv4()
            __parser.AddParsedSubObject(__ctrl9)
            ' The closing slice of the resource, with ASCII-only set to False.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2902, 1475, False))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' The base class initializes first, then the resource pointer is set, and only then is
            ' the tree built. Building earlier would make CreateResourceBasedLiteralControl read
            ' without a resource.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
