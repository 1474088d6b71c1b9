' Builds the fixed control tree of the user control at ~/control/ctrlDSSPKH.ascx and stores each
' server control in a same-named field inherited from store_solredex1_ctrlDSSPKH, where other code
' can show, hide or fill it. FrameworkInitialize is the entry point: it registers the shared
' string resource, then calls __BuildControlTree, which calls one builder per region in document
' order. Each builder creates its control, assigns the field, sets the ID and adds literal markup
' and child controls through IParserAccessor. The resource is read once and kept in shared fields
' for every later instance. Every region except the title anchor and DSSP starts with Visible =
' False.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrldsspkh_ascx
        Inherits store_solredex1_ctrlDSSPKH

        ''' <summary>
        ''' Shared across all instances of the class, so ReadStringResource runs only when this flag
        ''' is still False, which is normally the first construction.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Resource object read once in the constructor and handed to SetStringResourcePointer on
        ''' every FrameworkInitialize; the resource-based literals in __BuildControlTree draw their
        ''' text from it.
        ''' </summary>
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, before the shared resource check, so each control reports its
            ' own app-relative location.
            Me.AppRelativeVirtualPath = "~/control/ctrlDSSPKH.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile As System.Web.Profile.DefaultProfile
            Get
                ' CType throws an InvalidCastException if the request's profile object is not a
                ' DefaultProfile.
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                ' Returning False means handlers named by convention, such as Page_Load, are not
                ' hooked up by name, so events in the base class must be bound another way, for
                ' example with Handles clauses.
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance As System.Web.HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlaSP() As HtmlAnchor
            ' Each builder assigns the new control to its inherited field before configuring it,
            ' so base-class code reaches the same instance that ends up in the tree; the anchor's
            ' only child is its literal caption.
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            aSP = anchor
            anchor.ID = "aSP"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("SẢN PHẨM"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlxemtrang() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            xemtrang = anchor
            anchor.ID = "xemtrang"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Xem trang"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlText1() As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            Text1 = input
            ' The type attribute is written straight into the attribute bag, so it renders as
            ' given and not through a typed property.
            DirectCast(input, IAttributeAccessor).SetAttribute("type", "text")
            input.Size = 4
            input.Name = "Text1"
            input.ID = "Text1"
            ' Client script calls CheckNum on change and puts the value back to 1 when it returns
            ' false; CheckNum must exist in script the page loads, or the browser raises a script
            ' error instead.
            DirectCast(input, IAttributeAccessor).SetAttribute("onchange", " if (CheckNum(this.value)==false) { this.value='1'; };")
            DirectCast(input, IAttributeAccessor).SetAttribute("style", "text-align: center;")
            Return input
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnXem() As Button
            Dim button As Button = New Button()
            btnXem = button
            ' The theme skin is applied first, so the ID and Text set afterwards override any
            ' values the skin supplies.
            button.ApplyStyleSheetSkin(Me.Page)
            button.ID = "btnXem"
            button.Text = "Xem"
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhienthi() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            hienthi = anchor
            anchor.ID = "hienthi"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Hiển thị"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim item As ListItem = New ListItem()
            ' Only Text is set, so the item's Value falls back to the same string, here "4".
            item.Text = "4"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As ListItem = New ListItem()
            ' The only item marked Selected, so "6" is the page size shown on first render, at
            ' index 1.
            item.Selected = True
            item.Text = "6"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "10"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "20"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "50"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim item As ListItem = New ListItem()
            ' Sixth item, with neither text nor value set.
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            ' Items are added in the order 4, 6, 10, 20, 50 and the empty one; this order is the
            ' drop-down order and fixes each item's index, for example index 4 is "50".
            Dim firstItem As ListItem = __BuildControl__control3()
            __ctrl.Add(firstItem)
            Dim secondItem As ListItem = __BuildControl__control4()
            __ctrl.Add(secondItem)
            Dim thirdItem As ListItem = __BuildControl__control5()
            __ctrl.Add(thirdItem)
            Dim fourthItem As ListItem = __BuildControl__control6()
            __ctrl.Add(fourthItem)
            Dim fifthItem As ListItem = __BuildControl__control7()
            __ctrl.Add(fifthItem)
            Dim sixthItem As ListItem = __BuildControl__control8()
            __ctrl.Add(sixthItem)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDDListNPage() As DropDownList
            Dim list As DropDownList = New DropDownList()
            DDListNPage = list
            list.ApplyStyleSheetSkin(Me.Page)
            list.ID = "DDListNPage"
            list.CssClass = "select_page"
            ' Every change of selection posts the form back at once, so a SelectedIndexChanged
            ' handler runs without btnXem being pressed.
            list.AutoPostBack = True
            ' Fixed 50-pixel width, applied after the skin so it wins over any skin width.
            Dim widthUnit As Unit = New Unit(50.0R, UnitType.Pixel)
            list.Width = widthUnit
            ' Items go into the list's own collection; Selected on the "6" item is kept because it
            ' is set before the item is added.
            __BuildControl__control2(list.Items)
            Return list
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlasp1() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            asp1 = anchor
            anchor.ID = "asp1"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("sản phẩm"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivDisplay() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            divDisplay = container
            container.ID = "divDisplay"
            ' Starts hidden: Text1, btnXem and DDListNPage exist as fields but produce no markup
            ' until this div is made visible.
            container.Visible = False
            Dim xemtrangLink As HtmlAnchor
            Dim pageTextBox As HtmlInputText
            Dim viewButton As Button
            Dim hienthiLink As HtmlAnchor
            Dim pageSizeList As DropDownList
            Dim productLink As HtmlAnchor
            Dim parser As IParserAccessor = container
            ' Literals and child controls are added alternately, and the call order is the render
            ' order; the xemtrang div opened here is closed only in a later literal, so moving or
            ' dropping a call can leave unbalanced tags.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "<div class=""xemtrang"">" & vbCrLf & "  " & vbTab & vbCrLf & "  " & vbTab))
            xemtrangLink = __BuildControlxemtrang()
            parser.AddParsedSubObject(xemtrangLink)
            parser.AddParsedSubObject(New LiteralControl(" "))
            pageTextBox = __BuildControlText1()
            parser.AddParsedSubObject(pageTextBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "          "))
            viewButton = __BuildControlbtnXem()
            parser.AddParsedSubObject(viewButton)
            ' Closes the xemtrang div and opens the hienthi div, which the last literal of this
            ' builder closes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "</div>" & vbCrLf & vbCrLf & "    <div class=""hienthi"">"))
            hienthiLink = __BuildControlhienthi()
            parser.AddParsedSubObject(hienthiLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            pageSizeList = __BuildControlDDListNPage()
            parser.AddParsedSubObject(pageSizeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            productLink = __BuildControlasp1()
            parser.AddParsedSubObject(productLink)
            ' Ends the hienthi div; the container's own div tag is rendered by the
            ' HtmlGenericControl itself.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & "   "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHT() As HtmlGenericControl
            Dim span As HtmlGenericControl = New HtmlGenericControl("span")
            HT = span
            span.ID = "HT"
            ' Class set through the attribute bag; HtmlGenericControl renders it as a plain class
            ' attribute.
            DirectCast(span, IAttributeAccessor).SetAttribute("class", "display-item-cont-l")
            Dim parser As IParserAccessor = span
            ' The counts in this span are fixed literal text; nothing in this class computes them.
            parser.AddParsedSubObject(New LiteralControl("Hiển thị  <b>1-10</b>  trong tổng số <b>23</b> sản phẩm"))
            Return span
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlNP() As HtmlGenericControl
            Dim span As HtmlGenericControl = New HtmlGenericControl("span")
            NP = span
            span.ID = "NP"
            DirectCast(span, IAttributeAccessor).SetAttribute("class", "active-page")
            Dim parser As IParserAccessor = span
            ' Page indicator text is likewise a fixed literal, showing page 1 of 1.
            parser.AddParsedSubObject(New LiteralControl("Trang <b>1</b>/1"))
            Return span
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldisplay_item() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            display_item = container
            DirectCast(container, IAttributeAccessor).SetAttribute("class", "display-item")
            container.ID = "display_item"
            ' Hidden at start, which also hides the HT and NP spans inside it.
            container.Visible = False
            Dim countSpan, pageSpan As HtmlGenericControl
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab))
            countSpan = __BuildControlHT()
            parser.AddParsedSubObject(countSpan)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab))
            pageSpan = __BuildControlNP()
            parser.AddParsedSubObject(pageSpan)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlAselect() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            Aselect = anchor
            anchor.ID = "Aselect"
            ' A "#" href keeps a click on the current page instead of navigating away.
            anchor.HRef = "#"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Chọn hết"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlAselect1() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            Aselect1 = anchor
            anchor.ID = "Aselect1"
            anchor.HRef = "#"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Bỏ chọn"))
            Return anchor
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlitem_tools() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            item_tools = container
            DirectCast(container, IAttributeAccessor).SetAttribute("class", "item-tools")
            container.ID = "item_tools"
            ' Hidden at start, so the two select links render only once code sets Visible on this
            ' div.
            container.Visible = False
            Dim selectAllLink, deselectLink As HtmlAnchor
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab & "<div class=""item-select"">"))
            selectAllLink = __BuildControlAselect()
            parser.AddParsedSubObject(selectAllLink)
            ' Separator literal between the two links, inside the item-select div opened above.
            parser.AddParsedSubObject(New LiteralControl(" | "))
            deselectLink = __BuildControlAselect1()
            parser.AddParsedSubObject(deselectLink)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnExit() As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnExit = button
            ' Plain button type: clicking it submits nothing unless script is attached.
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Value = " Thoát khỏi Album hình "
            button.ID = "btnExit"
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivExit() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            divExit = container
            DirectCast(container, IAttributeAccessor).SetAttribute("class", "item-tools")
            container.ID = "divExit"
            ' Hidden at start, together with btnExit inside it.
            container.Visible = False
            Dim exitButton As HtmlInputButton
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab))
            exitButton = __BuildControlbtnExit()
            parser.AddParsedSubObject(exitButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDSSP() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            ' Left visible and empty; any product markup has to be added to this container at run
            ' time.
            DSSP = container
            container.ID = "DSSP"
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlListKH() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            ListKH = container
            container.ID = "ListKH"
            ' Hidden and holding only whitespace, so it renders nothing until content is added and
            ' Visible is set.
            container.Visible = False
            DirectCast(container, IAttributeAccessor).SetAttribute("style", "clear:both; text-align:center")
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPass() As HtmlInputPassword
            Dim input As HtmlInputPassword = New HtmlInputPassword()
            txtPass = input
            ' Password type: the browser masks the input.
            DirectCast(input, IAttributeAccessor).SetAttribute("type", "password")
            input.ID = "txtPass"
            DirectCast(input, IAttributeAccessor).SetAttribute("style", "width: 320px")
            Return input
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdAlert() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            tdAlert = cell
            cell.ID = "tdAlert"
            ' Spans the two columns of the label-and-input row above it.
            cell.ColSpan = 2
            Return cell
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnEnter() As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnEnter = button
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Value = "Chấp nhận"
            button.ID = "btnEnter"
            ' Inline width only; value and ID are set through typed properties above.
            DirectCast(button, IAttributeAccessor).SetAttribute("style", "width: 120px")
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButton1() As HtmlInputReset
            ' A reset input restores the form's fields in the browser without posting back.
            Dim button As HtmlInputReset = New HtmlInputReset()
            Button1 = button
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "reset")
            button.Value = "Làm lại"
            button.ID = "Button1"
            DirectCast(button, IAttributeAccessor).SetAttribute("style", "width: 96px")
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivPass() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            divPass = container
            container.ID = "divPass"
            ' Hidden at start, together with the whole password table inside it.
            container.Visible = False
            DirectCast(container, IAttributeAccessor).SetAttribute("style", "clear:both; text-align:center")
            Dim passwordInput As HtmlInputPassword
            Dim alertCell As HtmlTableCell
            Dim enterButton As HtmlInputButton
            Dim resetButton As HtmlInputReset
            Dim parser As IParserAccessor = container
            ' Opens the table and its first row; the cells and rows are closed by the literals
            ' that follow each child control, so this sequence must stay in order.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br /><br /><br /><br />" & vbCrLf & "        <table><tr><td>Nhập mật khẩu:</td>" & vbCrLf & "                    <td style=""width: 323px"">"))
            passwordInput = __BuildControltxtPass()
            parser.AddParsedSubObject(passwordInput)
            ' This row is literal text, so its visible attribute goes to the browser unchanged;
            ' only tdAlert inside it is a server control.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "               </tr>" & vbCrLf & "               <tr visible=""false"">"))
            alertCell = __BuildControltdAlert()
            parser.AddParsedSubObject(alertCell)
            parser.AddParsedSubObject(New LiteralControl("</tr>" & vbCrLf & "               <tr><td colspan=""2"">" & vbCrLf & "                    "))
            enterButton = __BuildControlbtnEnter()
            parser.AddParsedSubObject(enterButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   &nbsp;&nbsp;" & vbCrLf & "                    "))
            resetButton = __BuildControlButton1()
            parser.AddParsedSubObject(resetButton)
            ' Closes the last cell, row and table opened in the earlier literals of this builder.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               </td></tr>" & vbCrLf & "        </table>" & vbCrLf & "        "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv4() As HtmlGenericControl
            Dim container As HtmlGenericControl = New HtmlGenericControl("div")
            Div4 = container
            DirectCast(container, IAttributeAccessor).SetAttribute("class", "page-number")
            container.ID = "Div4"
            ' Hidden at start; its page links are fixed literal markup with "#" targets.
            container.Visible = False
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl("Trang &nbsp; <a href=""#""><b>1</b></a> | <a href=""#"">2</a> | <a href=""#"">3</a> | &nbsp; <a href=""#"">Trang tiếp theo</a> "))
            Return container
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrldsspkh_ascx)
            Dim titleLink As HtmlAnchor
            Dim displayDiv, itemDiv, toolsDiv, exitDiv, productsDiv, customerListDiv, passDiv, pagingDiv As HtmlGenericControl
            ' Children are added straight to this control, so the order of calls below is the
            ' order in which the whole control renders.
            Dim parser As IParserAccessor = __ctrl
            ' Leading markup comes from the shared string resource rather than an inline literal,
            ' so it depends on FrameworkInitialize having set the resource pointer first.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14569, 338, True))
            titleLink = __BuildControlaSP()
            parser.AddParsedSubObject(titleLink)
            ' These closing div tags pair with opening tags in the resource text added just above,
            ' so the resource text and this literal must be changed together.
            parser.AddParsedSubObject(New LiteralControl("      </div>" & vbCrLf & "  </div>" & vbCrLf & "  "))
            displayDiv = __BuildControldivDisplay()
            parser.AddParsedSubObject(displayDiv)
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "  <div class=""category-detail"">" & vbCrLf & "      " & vbTab))
            itemDiv = __BuildControldisplay_item()
            parser.AddParsedSubObject(itemDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            toolsDiv = __BuildControlitem_tools()
            parser.AddParsedSubObject(toolsDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            exitDiv = __BuildControldivExit()
            parser.AddParsedSubObject(exitDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            productsDiv = __BuildControlDSSP()
            parser.AddParsedSubObject(productsDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            customerListDiv = __BuildControlListKH()
            parser.AddParsedSubObject(customerListDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            passDiv = __BuildControldivPass()
            parser.AddParsedSubObject(passDiv)
            ' Adds an empty item-padding div between the password region and the paging div.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""item-padding""></div>" & vbCrLf & "       " & vbCrLf & "        "))
            pagingDiv = __BuildControlDiv4()
            parser.AddParsedSubObject(pagingDiv)
            ' Trailing markup is read from the same shared resource as the opening text.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14907, 1475, False))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, before any child controls are added.
            MyBase.FrameworkInitialize()
            ' Must come before __BuildControlTree, because the resource-based literals read
            ' through this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
