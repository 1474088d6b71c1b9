' Builds the fixed control tree of a search user control when the framework initializes it. The
' constructor loads a shared string resource once, and FrameworkInitialize points the control at
' that resource and then calls the tree builder. The tree builder appends, in render order, a
' resource literal, a search anchor, two rows and a closing resource literal. Each builder
' function creates one element, stores it in the matching inherited field when it has an ID, sets
' attributes and appends its own children, so the nesting follows the call chain. Four containers
' start hidden, and the count, page and page-link markup starts as fixed sample text.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Adds no behavior of its own beyond building markup; all page logic comes from the inherited
    ''' base class, whose fields this class fills as it builds each control.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrltimkiemkh_ascx
        Inherits store_solredex1_CtrlTimKiemKH

        ''' <summary>
        ''' Shared by every instance in the application domain, so the resource read below happens
        ''' only in the first constructor that sees it False.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the string resource that FrameworkInitialize hands to SetStringResourcePointer;
        ''' later instances reuse this same object instead of reading it again.
        ''' </summary>
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set before anything else so that the resource read and later path-relative lookups
            ' resolve against this control's own location.
            Me.AppRelativeVirtualPath = "~/control/CtrlTimKiemKH.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' CType throws an InvalidCastException if the context's profile is not a DefaultProfile,
        ''' so this property is only usable where that profile type is configured.
        ''' </summary>
        Protected ReadOnly Property Profile As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False turns off automatic binding of handlers by method name, so handlers such
        ''' as Page_Load run only if they are wired explicitly.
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

        ''' <summary>
        ''' Creates the search link. Its text is a child literal rather than the InnerText property,
        ''' which is how parsed markup content is attached.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlaSP() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            aSP = ctrl
            ctrl.ID = "aSP"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Tìm kiếm"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlxemtrang() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            xemtrang = ctrl
            ctrl.ID = "xemtrang"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Xem trang"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the page-number box inside the hidden page-jump block.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlText1() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Text1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' A Size of 4 makes the box about four characters wide; it does not limit how many
            ' characters can be typed.
            ctrl.Size = 4
            ctrl.Name = "Text1"
            ctrl.ID = "Text1"
            ' Runs in the browser on change: if the page-supplied CheckNum function returns false
            ' for the typed value, the box is reset to 1, so a rejected entry such as letters
            ' comes back as page 1.
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", " if (CheckNum(this.value)==false) { this.value='1'; };")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnXem() As Button
            Dim ctrl As New Button()
            btnXem = ctrl
            ' The page's stylesheet skin is applied before ID and Text are set, so these explicit
            ' values override any skin values for the same properties.
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "btnXem"
            ctrl.Text = "Xem"
            Return ctrl
        End Function

        ''' <summary>
        ''' The page-jump block holds the link, the number box and the button in that order,
        ''' separated by whitespace literals. Because Visible is False, none of these children are
        ''' rendered until code sets the block visible.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlxt() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            xt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "xemtrang")
            ctrl.ID = "xt"
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & vbCrLf & "  " & vbTab))
            Dim anchor As HtmlAnchor = __BuildControlxemtrang()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl(" "))
            Dim input As HtmlInputText = __BuildControlText1()
            parser.AddParsedSubObject(input)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "          "))
            Dim button As Button = __BuildControlbtnXem()
            parser.AddParsedSubObject(button)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhienthi() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            hienthi = ctrl
            ctrl.ID = "hienthi"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Hiển thị"))
            Return ctrl
        End Function

        ''' <summary>
        ''' These five items carry only Text, so each item's Value falls back to that same text, for
        ''' example "10" for the third item.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As New ListItem()
            item.Text = "4"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            ' Marks 6 as the starting page size; on a first request the list shows 6 even though 4
            ' comes first.
            item.Selected = True
            item.Text = "6"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As New ListItem()
            item.Text = "10"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim item As New ListItem()
            item.Text = "20"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim item As New ListItem()
            item.Text = "50"
            Return item
        End Function

        ''' <summary>
        ''' Adds the options in ascending order 4, 6, 10, 20, 50; the indexes 0 to 4 follow this
        ''' order, so index 1 is the preselected 6.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As ListItemCollection)
            Dim item4 As ListItem = __BuildControl__control4()
            __ctrl.Add(item4)
            Dim item6 As ListItem = __BuildControl__control5()
            __ctrl.Add(item6)
            Dim item10 As ListItem = __BuildControl__control6()
            __ctrl.Add(item10)
            Dim item20 As ListItem = __BuildControl__control7()
            __ctrl.Add(item20)
            Dim item50 As ListItem = __BuildControl__control8()
            __ctrl.Add(item50)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlDDListNPage() As DropDownList
            Dim ctrl As New DropDownList()
            DDListNPage = ctrl
            ' Applied first for the same reason as on the button: the CssClass and Width set below
            ' take precedence over the skin.
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "DDListNPage"
            ctrl.CssClass = "select_page"
            ' Any change of selection posts the page back at once, so the page-size change can be
            ' handled on the server without a separate button.
            ctrl.AutoPostBack = True
            ctrl.Width = New Unit(50.0R, UnitType.Pixel)
            __BuildControl__control3(ctrl.Items)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlasp1() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            asp1 = ctrl
            ctrl.ID = "asp1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("sản phẩm"))
            Return ctrl
        End Function

        ''' <summary>
        ''' The page-size block gets no field and no ID here, and it starts hidden, so the drop-down
        ''' inside it renders only after the block is made visible.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "hienthi")
            ctrl.Visible = False
            Dim anchor As HtmlAnchor = __BuildControlhienthi()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            Dim dropDown As DropDownList = __BuildControlDDListNPage()
            parser.AddParsedSubObject(dropDown)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            Dim productAnchor As HtmlAnchor = __BuildControlasp1()
            parser.AddParsedSubObject(productAnchor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHT() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("span")
            HT = ctrl
            ctrl.ID = "HT"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "display-item-cont-l")
            Dim parser As IParserAccessor = ctrl
            ' Fixed sample text showing items 1-10 of 23; it renders as written unless code
            ' replaces the span's content.
            parser.AddParsedSubObject(New LiteralControl("Hiển thị  <b>1-10</b>  trong tổng số <b>23</b> sản phẩm"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlNP() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("span")
            NP = ctrl
            ctrl.ID = "NP"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "active-page")
            Dim parser As IParserAccessor = ctrl
            ' Also fixed sample text, page 1 of 1, in the same way as the count span above.
            parser.AddParsedSubObject(New LiteralControl("Trang <b>1</b>/1"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Groups the count span and the page span; hidden at start, like the page-size block, and
        ''' has no field or ID of its own.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "display-item")
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbTab))
            Dim countSpan As HtmlGenericControl = __BuildControlHT()
            parser.AddParsedSubObject(countSpan)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbTab))
            Dim pageSpan As HtmlGenericControl = __BuildControlNP()
            parser.AddParsedSubObject(pageSpan)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlAselect() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            Aselect = ctrl
            ctrl.ID = "Aselect"
            ' An href of "#" keeps the browser on the same page when the link is clicked, so any
            ' select-all action has to come from script or server handling.
            ctrl.HRef = "#"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Chọn hết"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlAselect1() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            Aselect1 = ctrl
            ctrl.ID = "Aselect1"
            ctrl.HRef = "#"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Bỏ chọn"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Wraps the select-all and clear-selection links in a literal inner div; the opening tag
        ''' in the first literal and the closing tag in the last literal must stay paired.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "item-tools")
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbTab & "<div class=""item-select"">"))
            Dim selectAll As HtmlAnchor = __BuildControlAselect()
            parser.AddParsedSubObject(selectAll)
            parser.AddParsedSubObject(New LiteralControl(" | "))
            Dim selectNone As HtmlAnchor = __BuildControlAselect1()
            parser.AddParsedSubObject(selectNone)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' An empty container with only whitespace, stored in a field so that list content can be
        ''' added to it at run time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDSSP() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            DSSP = ctrl
            ctrl.ID = "DSSP"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv4() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Div4 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "page-number")
            ctrl.ID = "Div4"
            Dim parser As IParserAccessor = ctrl
            ' Static page links whose targets are all "#"; they render exactly as written unless
            ' the container's content is replaced.
            parser.AddParsedSubObject(New LiteralControl("Trang &nbsp; <a href=""#""><b>1</b></a> | <a href=""#"">2</a> | <a href=""#"">3</a> | &nbsp; <a href=""#"">Trang tiếp theo</a> "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Lays out the first row in a set order: page jump, page size, then a literal
        ''' category-detail div holding the count, tools, list, padding div and page links. The div
        ''' opened in the category-detail literal is closed by the final literal, so new children
        ''' must go between those two literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRow1() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Row1 = ctrl
            ctrl.ID = "Row1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab))
            Dim pageJump As HtmlGenericControl = __BuildControlxt()
            parser.AddParsedSubObject(pageJump)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbTab & "          " & vbCrLf & "    "))
            Dim pageSize As HtmlGenericControl = __BuildControl__control2()
            parser.AddParsedSubObject(pageSize)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "  <div class=""category-detail"">" & vbCrLf & "  " & vbTab))
            Dim displayItem As HtmlGenericControl = __BuildControl__control9()
            parser.AddParsedSubObject(displayItem)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim itemTools As HtmlGenericControl = __BuildControl__control10()
            parser.AddParsedSubObject(itemTools)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim productList As HtmlGenericControl = __BuildControlDSSP()
            parser.AddParsedSubObject(productList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "    " & vbCrLf & "    <div class=""item-padding""></div>" & vbCrLf & "   " & vbCrLf & "    "))
            Dim pageNumbers As HtmlGenericControl = __BuildControlDiv4()
            parser.AddParsedSubObject(pageNumbers)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  </div>" & vbCrLf & "  "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRow2() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Row2 = ctrl
            ctrl.ID = "Row2"
            ' Inline size and margins fix this row at 554 by 50 pixels; it starts with only
            ' whitespace content.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "MARGIN-TOP: 30px; MARGIN-LEFT: 15px; WIDTH: 554px; MARGIN-RIGHT: 7px; HEIGHT: 50px")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbCrLf & "  "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The order of AddParsedSubObject calls is the render order, so the two resource literals
        ''' must stay first and last around the anchor and rows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrltimkiemkh_ascx)
            Dim parser As IParserAccessor = __ctrl
            ' Takes a slice of the shared string resource by offset and length instead of holding
            ' that markup as a string; the last argument marks the slice as ASCII-only.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16382, 333, True))
            Dim searchAnchor As HtmlAnchor = __BuildControlaSP()
            parser.AddParsedSubObject(searchAnchor)
            ' This literal closes two divs that no shown literal opens, so it relies on the markup
            ' in the resource slice above.
            parser.AddParsedSubObject(New LiteralControl("      </div>" & vbCrLf & "        " & vbCrLf & "  </div>" & vbCrLf & "  "))
            Dim firstRow As HtmlGenericControl = __BuildControlRow1()
            parser.AddParsedSubObject(firstRow)
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "  "))
            Dim secondRow As HtmlGenericControl = __BuildControlRow2()
            parser.AddParsedSubObject(secondRow)
            ' Appends the trailing markup from a second slice of the same resource; this slice is
            ' not marked ASCII-only.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16715, 922, False))
        End Sub

        ''' <summary>
        ''' Runs before the control's own Init handlers, so every field assigned by the builders is
        ''' set by the time those handlers run.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before the tree is built, because CreateResourceBasedLiteralControl reads
            ' from this resource pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
