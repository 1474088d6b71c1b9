' Builds the fixed server control tree of the left sidebar user control that stands for
' ~/control/ctrlLeftKH.ascx. It holds category headings, a hidden consignment menu, a statistics
' box, a hidden link-select box, a map link, rate sections and a hidden music section.
' FrameworkInitialize points the control at a string resource that is read once and shared by
' every instance, then calls __BuildControlTree. That method appends literal markup and child
' controls to this control in render order. Each small builder creates one element, stores it in
' the member of the same name so other code of the control can reach it, and fills it with text or
' with nested builders.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Concrete control class for the sidebar; everything it renders comes from the builders below,
    ''' attached during FrameworkInitialize.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrlleftkh_ascx
        Inherits Control_ctrlLeftKH

        ''' <summary>
        ''' Set by the first constructor once the string resource has been read; because it is
        ''' Shared, later instances skip the read.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' String resource object shared by all instances; FrameworkInitialize hands it to
        ''' SetStringResourcePointer so the resource-based literals can slice text out of it.
        ''' </summary>
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Tells TemplateControl which .ascx this instance stands for; TemplateSourceDirectory
            ' is derived from this path, so ~/control/ becomes the control's base directory.
            Me.AppRelativeVirtualPath = "~/control/ctrlLeftKH.ascx"
            ' Only the first constructed instance reads the resource; every instance after that
            ' reuses the cached object.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False means TemplateControl will not wire handlers such as Page_Load by naming
        ''' convention, so any lifecycle handler for this control has to be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlDMSP() As HtmlGenericControl
            ' Heading span for the business-area category; it holds only fixed text.
            Dim ctrl As New HtmlGenericControl("span")
            ' Stored in DMSP before it is returned so code elsewhere in the control can change its
            ' text or visibility after the tree is built.
            DMSP = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "cate")
            ctrl.ID = "DMSP"
            Dim parser As IParserAccessor = ctrl
            ' AddParsedSubObject on the span appends the literal as its only child, so the heading
            ' renders as plain text inside the span.
            parser.AddParsedSubObject(New LiteralControl("LĨNH VỰC KINH DOANH"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllink_navi() As HtmlGenericControl
            ' Menu div whose only child is literal markup for an empty UL; list items are not
            ' added here.
            Dim ctrl As New HtmlGenericControl("div")
            link_navi = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "menu")
            ctrl.ID = "link_navi"
            Dim parser As IParserAccessor = ctrl
            ' The UL holds only whitespace, so the menu renders as an empty list unless its
            ' content is replaced before rendering.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <UL>" & vbCrLf & "          " & vbCrLf & "        </UL>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlKGBDS() As HtmlGenericControl
            ' Heading span for the consignment section; it is placed inside the title div that
            ' __BuildControlplhBDS opens.
            Dim ctrl As New HtmlGenericControl("span")
            KGBDS = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "cateBDS")
            ctrl.ID = "KGBDS"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("KÝ GỬI BẤT ĐỘNG SẢN"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlplhBDS1() As PlaceHolder
            ' First of two alternative link sets for the consignment menu; it is visible by
            ' default, so it is the one shown whenever plhBDS is made visible.
            Dim ctrl As New PlaceHolder()
            plhBDS1 = ctrl
            ctrl.ID = "plhBDS1"
            Dim parser As IParserAccessor = ctrl
            ' Four list items link to ?L=KHLH with KH values 1 to 4; the LI elements rely on the
            ' UL that the enclosing plhBDS literal opens.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <li><a href='?L=KHLH&KH=1'>Gửi Bán</a></li>" & vbCrLf & "    <li><a href='?L=KHLH&KH=2'>Tìm Mua</a></li>" & vbCrLf & "    <li><a href='?L=KHLH&KH=3'>Cần thuê</a></li>" & vbCrLf & "    <li><a href='?L=KHLH&KH=4'>Cho thuê</a></li>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlplhBDS2() As PlaceHolder
            ' Second link set with the same four KH query values as plhBDS1 but different labels.
            Dim ctrl As New PlaceHolder()
            plhBDS2 = ctrl
            ctrl.ID = "plhBDS2"
            ' Starts hidden, so within plhBDS only plhBDS1 renders until code swaps the Visible
            ' flags of the two placeholders.
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <li><a href='?L=KHLH&KH=1'>Sale</a></li>" & vbCrLf & "    <li><a href='?L=KHLH&KH=2'>Buy</a></li>" & vbCrLf & "    <li><a href='?L=KHLH&KH=3'>Rent</a></li>" & vbCrLf & "    <li><a href='?L=KHLH&KH=4'>Lease</a></li>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlplhBDS() As PlaceHolder
            ' Consignment section container; PlaceHolder renders no tag of its own, only its
            ' children.
            Dim ctrl As New PlaceHolder()
            plhBDS = ctrl
            ctrl.ID = "plhBDS"
            ' Hidden by default; with Visible False neither it nor any of its children, including
            ' plhBDS1, are rendered.
            ctrl.Visible = False
            Dim kgbdsCtrl As HtmlGenericControl
            Dim plhBDS1Ctrl, plhBDS2Ctrl As PlaceHolder
            Dim parser As IParserAccessor = ctrl
            ' The literals around the child controls carry opening and closing tag fragments: this
            ' one opens the title div, and the literal after KGBDS closes it and opens the menuBDS
            ' div and UL.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class='title'>"))
            kgbdsCtrl = __BuildControlKGBDS()
            parser.AddParsedSubObject(kgbdsCtrl)
            parser.AddParsedSubObject(New LiteralControl(" </div>" & vbCrLf & "    <div class='menuBDS'>" & vbCrLf & "    <ul >" & vbCrLf & "    "))
            ' Both link-set placeholders are appended between the UL open and close literals, so
            ' exactly the visible one supplies the list items.
            plhBDS1Ctrl = __BuildControlplhBDS1()
            parser.AddParsedSubObject(plhBDS1Ctrl)
            plhBDS2Ctrl = __BuildControlplhBDS2()
            parser.AddParsedSubObject(plhBDS2Ctrl)
            ' Closes the UL and the menuBDS div opened two literals earlier; moving or dropping
            ' either literal leaves the markup unbalanced.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </ul>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSpan2() As HtmlGenericControl
            ' Title span holding a link to ?L=khachhang; it is placed inside the title div that
            ' __BuildControl__control2 opens.
            Dim ctrl As New HtmlGenericControl("span")
            Span2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "khachhang")
            ctrl.ID = "Span2"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("<a href=""?L=khachhang"">KHÁCH HÀNG</a>"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBangGia() As HtmlGenericControl
            ' Second span linking to the same ?L=khachhang target; its enclosing div carries
            ' display:none, so even when rendered it stays hidden in the browser.
            Dim ctrl As New HtmlGenericControl("span")
            BangGia = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "banggia")
            ctrl.ID = "BangGia"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<a href=""?L=khachhang"">KHÁCH HÀNG</a>"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As PlaceHolder
            ' Container with no ID whose builder does not store it in any member, so it can only
            ' be reached through the Controls collection by position.
            Dim ctrl As New PlaceHolder()
            ' Hidden on the server, so none of its markup, including both customer links, is sent
            ' to the browser.
            ctrl.Visible = False
            Dim span2Ctrl, bangGiaCtrl As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class='title'>"))
            span2Ctrl = __BuildControlSpan2()
            parser.AddParsedSubObject(span2Ctrl)
            ' Closes the first title div, adds a 5px-high spacer div, then opens a display:none
            ' wrapper and a nested title div for BangGia.
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "    <div style=""display:block; height:5px; width:10px""></div>" & vbCrLf & "    <div style="" padding-top:4px; padding-bottom:4px; display:none "" >" & vbCrLf & vbTab & "<div class='title'>"))
            bangGiaCtrl = __BuildControlBangGia()
            parser.AddParsedSubObject(bangGiaCtrl)
            ' Closes the nested title div and the display:none wrapper opened in the previous
            ' literal.
            parser.AddParsedSubObject(New LiteralControl(" </div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHDKT() As HtmlGenericControl
            ' Span holding a link to ?L=HDKT; __BuildControlTree places it inside a display:none
            ' div, so the browser does not show it.
            Dim ctrl As New HtmlGenericControl("span")
            HDKT = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "hdkt")
            ctrl.ID = "HDKT"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<a href=""?L=HDKT"">HƯỚNG DẪN KỸ THUẬT</a>" & vbCrLf & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltk() As HtmlGenericControl
            ' Heading text for the statistics box opened by the ThongKe div in __BuildControlTree.
            Dim ctrl As New HtmlGenericControl("span")
            tk = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "tk")
            ctrl.ID = "tk"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("THỐNG KÊ"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltkcont_h1() As HtmlGenericControl
            ' Sub-heading that starts the statistics content; a BR literal follows it in
            ' __BuildControlTree.
            Dim ctrl As New HtmlGenericControl("span")
            tkcont_h1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "tkcont-h1")
            ctrl.ID = "tkcont_h1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("THÔNG TIN WEBSITE"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSP() As HtmlAnchor
            ' Anchor whose inner markup includes a bold count; that text is what renders unless
            ' the anchor's content is changed before rendering.
            Dim ctrl As New HtmlAnchor()
            ' Stored in SP so code elsewhere in the control can rewrite the count shown.
            SP = ctrl
            ctrl.ID = "SP"
            Dim parser As IParserAccessor = ctrl
            ' No HRef is set, so the anchor is used only as a holder for the statistics text.
            parser.AddParsedSubObject(New LiteralControl("Sản phẩm :<B class='organre'>1</B> (Loại)"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltkcont_h2() As HtmlGenericControl
            ' Second sub-heading in the statistics box, placed between the SP line and the online
            ' count.
            Dim ctrl As New HtmlGenericControl("span")
            tkcont_h2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "tkcont-h2")
            ctrl.ID = "tkcont_h2"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("THỐNG KÊ TRUY CẬP"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControliOnline() As HtmlAnchor
            ' Anchor showing the online-visitor line; the number in the literal is its rendered
            ' text unless code rewrites it.
            Dim ctrl As New HtmlAnchor()
            iOnline = ctrl
            ctrl.ID = "iOnline"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Đang truy cập : 2"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControliCounter() As HtmlAnchor
            ' Anchor showing the total-visit line; like iOnline it has no HRef and holds only
            ' text.
            Dim ctrl As New HtmlAnchor()
            iCounter = ctrl
            ctrl.ID = "iCounter"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Tổng số lượt: 1"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv2() As HtmlGenericControl
            ' Label div placed inside the lw span of the link-select title.
            Dim ctrl As New HtmlGenericControl("div")
            Div2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "lw1")
            ctrl.ID = "Div2"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Liên kết web"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlselLinkWeb() As HtmlSelect
            ' Select list built with no options; any entries must be added to selLinkWeb before
            ' rendering.
            Dim ctrl As New HtmlSelect()
            selLinkWeb = ctrl
            ctrl.ID = "selLinkWeb"
            ' Client-side onchange calls the script function linkdweb(); the function is not
            ' defined in this control, so the page has to provide it.
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "linkdweb()")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv1() As HtmlGenericControl
            ' Container for the link-select box; Visible False keeps the whole block, select
            ' included, out of the output.
            Dim ctrl As New HtmlGenericControl("div")
            Div1 = ctrl
            ctrl.ID = "Div1"
            ctrl.Visible = False
            Dim div2Ctrl As HtmlGenericControl
            Dim selLinkWebCtrl As HtmlSelect
            Dim parser As IParserAccessor = ctrl
            ' Opens the title div and the lw span that wrap Div2; the next literal closes both and
            ' opens the linkweb div.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class='title'><span class='lw'>" & vbCrLf & vbTab & vbTab & vbTab))
            div2Ctrl = __BuildControlDiv2()
            parser.AddParsedSubObject(div2Ctrl)
            parser.AddParsedSubObject(New LiteralControl("</span>" & vbCrLf & "        </div>" & vbCrLf & vbTab & vbTab & "<div class='linkweb'>" & vbCrLf & "        " & vbTab))
            selLinkWebCtrl = __BuildControlselLinkWeb()
            parser.AddParsedSubObject(selLinkWebCtrl)
            ' Appends text taken from the shared string resource, using the two numbers as start
            ' offset and length and True marking it as ASCII-only; this depends on
            ' SetStringResourcePointer having run first in FrameworkInitialize.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4377, 257, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlnews() As HtmlGenericControl
            ' Heading span for the map block; it reuses the news member name although its class is
            ' maps.
            Dim ctrl As New HtmlGenericControl("span")
            news = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "maps")
            ctrl.ID = "news"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Bản đồ chỉ đường"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLinkBD() As HtmlAnchor
            ' Anchor opening a map image in a new window or tab; its content is an empty styled
            ' div rather than text.
            Dim ctrl As New HtmlAnchor()
            LinkBD = ctrl
            ctrl.ID = "LinkBD"
            ' The HRef is relative and climbs one level, so where it points depends on the URL
            ' against which the browser resolves it.
            ctrl.HRef = "../images/bando.jpg"
            ctrl.Target = "_blank"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<div class='newscont_map1'></div>" & vbCrLf & "        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBanDo() As HtmlGenericControl
            ' Map section: a title div holding the news span, then a centred newscont div holding
            ' LinkBD.
            Dim ctrl As New HtmlGenericControl("div")
            BanDo = ctrl
            ctrl.ID = "BanDo"
            Dim newsCtrl As HtmlGenericControl
            Dim linkBDCtrl As HtmlAnchor
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "  <div class='title'>"))
            newsCtrl = __BuildControlnews()
            parser.AddParsedSubObject(newsCtrl)
            ' Closes the title div and opens the centred newscont div; the literal after LinkBD
            ' closes it.
            parser.AddParsedSubObject(New LiteralControl(" </div>" & vbCrLf & vbTab & "  <div class='newscont' style=""TEXT-ALIGN: center"">" & vbCrLf & "      " & vbTab))
            linkBDCtrl = __BuildControlLinkBD()
            parser.AddParsedSubObject(linkBDCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      </div>" & vbCrLf & "   "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlQC() As HtmlGenericControl
            ' Advertising heading box; it starts hidden and renders only if code sets QC visible.
            Dim ctrl As New HtmlGenericControl("div")
            QC = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "ad")
            ctrl.ID = "QC"
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("<b>QUẢNG CÁO</b>"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBannerLeft() As HtmlGenericControl
            ' Left banner div containing only whitespace; it is hidden by default, so it emits
            ' nothing unless code shows it.
            Dim ctrl As New HtmlGenericControl("div")
            BannerLeft = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "baner-left")
            ctrl.ID = "BannerLeft"
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     " & vbCrLf & "     "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltygia() As HtmlGenericControl
            ' Heading span for the gold-rate section, wrapped by tygia2.
            Dim ctrl As New HtmlGenericControl("span")
            tygia = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "vang")
            ctrl.ID = "tygia"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Tỷ giá vàng"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltygia2() As HtmlGenericControl
            ' Title div for the gold-rate section; __BuildControlTree places the tygia1 content
            ' div straight after it.
            Dim ctrl As New HtmlGenericControl("div")
            tygia2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "title")
            ctrl.ID = "tygia2"
            ' The inner span is built first, so the tygia member is already set by the time the
            ' title div's children are added.
            Dim tygiaCtrl As HtmlGenericControl = __BuildControltygia()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(tygiaCtrl)
            parser.AddParsedSubObject(New LiteralControl(" "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltygia1() As HtmlGenericControl
            ' Centred content div for the gold rate, holding only whitespace here; whatever it
            ' displays has to be added by other code.
            Dim ctrl As New HtmlGenericControl("div")
            tygia1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "newscont_vang")
            ctrl.ID = "tygia1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: center")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlngoaite() As HtmlGenericControl
            ' Heading span for the foreign-currency section, wrapped by ngoaite2.
            Dim ctrl As New HtmlGenericControl("span")
            ngoaite = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "dola")
            ctrl.ID = "ngoaite"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Ngoại tệ"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlngoaite2() As HtmlGenericControl
            ' Title div for the currency section, following the same title-then-content pattern as
            ' tygia2 and tygia1.
            Dim ctrl As New HtmlGenericControl("div")
            ngoaite2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "title")
            ctrl.ID = "ngoaite2"
            Dim ngoaiteCtrl As HtmlGenericControl = __BuildControlngoaite()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(ngoaiteCtrl)
            parser.AddParsedSubObject(New LiteralControl(" "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlngoaite1() As HtmlGenericControl
            ' Centred content div for currency rates; like tygia1 it starts with only whitespace.
            Dim ctrl As New HtmlGenericControl("div")
            ngoaite1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "newscont_dola")
            ctrl.ID = "ngoaite1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: center")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSpan1() As HtmlGenericControl
            ' Heading span for the music section inside ListMusic.
            Dim ctrl As New HtmlGenericControl("span")
            Span1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Listmusic")
            ctrl.ID = "Span1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("List Music"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlListMusic1() As HtmlGenericControl
            ' Music content div that is hidden on its own; it renders only if both it and its
            ' parent ListMusic are made visible.
            Dim ctrl As New HtmlGenericControl("div")
            ListMusic1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "newscont_music")
            ctrl.ID = "ListMusic1"
            ctrl.Visible = False
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: center")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlListMusic() As HtmlGenericControl
            ' Music section wrapper hidden in two ways: Visible False keeps it out of the output,
            ' and its display:none style would still hide it in the browser if Visible were turned
            ' on.
            Dim ctrl As New HtmlGenericControl("div")
            ListMusic = ctrl
            ctrl.ID = "ListMusic"
            ctrl.Visible = False
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none")
            Dim span1Ctrl, listMusic1Ctrl As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class=""title"">" & vbCrLf & "       "))
            span1Ctrl = __BuildControlSpan1()
            parser.AddParsedSubObject(span1Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            listMusic1Ctrl = __BuildControlListMusic1()
            parser.AddParsedSubObject(listMusic1Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlleftkh_ascx)
            Dim dmspCtrl As HtmlGenericControl
            Dim onlineCtrl, counterCtrl As HtmlAnchor
            Dim div1Ctrl, banDoCtrl, qcCtrl, bannerLeftCtrl, tygia2Ctrl, tygia1Ctrl, ngoaite2Ctrl, ngoaite1Ctrl, linkNaviCtrl, listMusicCtrl As HtmlGenericControl
            Dim plhBDSCtrl, control2Ctrl As PlaceHolder
            Dim hdktCtrl, tkCtrl, tkcontH1Ctrl As HtmlGenericControl
            Dim spCtrl As HtmlAnchor
            Dim tkcontH2Ctrl As HtmlGenericControl
            ' Children are appended to this control in call order, and that order is the render
            ' order; the literals between builders open and close tags around neighbouring
            ' controls, so builder calls cannot be reordered on their own.
            Dim parser As IParserAccessor = __ctrl
            ' First child is a block of markup taken from the shared string resource by offset and
            ' length; like the slice in Div1, it needs the resource pointer set beforehand.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4634, 790, True))
            dmspCtrl = __BuildControlDMSP()
            parser.AddParsedSubObject(dmspCtrl)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "    "))
            linkNaviCtrl = __BuildControllink_navi()
            parser.AddParsedSubObject(linkNaviCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
            ' The consignment section is appended even though it starts hidden, so code can show
            ' it later by setting plhBDS.Visible.
            plhBDSCtrl = __BuildControlplhBDS()
            parser.AddParsedSubObject(plhBDSCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
            control2Ctrl = __BuildControl__control2()
            parser.AddParsedSubObject(control2Ctrl)
            ' Opens a display:none wrapper and a title div around the HDKT span; the next literal
            ' closes both and opens the ThongKe statistics block.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    <div style="" padding-bottom:4px; display:none"" >" & vbCrLf & vbTab & "<div class='title'>"))
            hdktCtrl = __BuildControlHDKT()
            parser.AddParsedSubObject(hdktCtrl)
            parser.AddParsedSubObject(New LiteralControl(" </div>" & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "    <div id=""ThongKe"" >" & vbCrLf & vbTab & "<div class='title'>"))
            tkCtrl = __BuildControltk()
            parser.AddParsedSubObject(tkCtrl)
            ' Opens the tkcont div; the statistics items that follow are each separated by a BR
            ' literal.
            parser.AddParsedSubObject(New LiteralControl(" </div>" & vbCrLf & vbTab & "<div class='tkcont'>" & vbCrLf & "    " & vbTab))
            tkcontH1Ctrl = __BuildControltkcont_h1()
            parser.AddParsedSubObject(tkcontH1Ctrl)
            parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "        "))
            spCtrl = __BuildControlSP()
            parser.AddParsedSubObject(spCtrl)
            parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "        "))
            tkcontH2Ctrl = __BuildControltkcont_h2()
            parser.AddParsedSubObject(tkcontH2Ctrl)
            parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "        "))
            onlineCtrl = __BuildControliOnline()
            parser.AddParsedSubObject(onlineCtrl)
            parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "        "))
            counterCtrl = __BuildControliCounter()
            parser.AddParsedSubObject(counterCtrl)
            ' Closes the tkcont and ThongKe divs opened earlier, before the hidden link-select
            ' block is appended.
            parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & vbTab & "</div>" & vbCrLf & "    </div>" & vbCrLf & vbTab & vbCrLf & "   "))
            div1Ctrl = __BuildControlDiv1()
            parser.AddParsedSubObject(div1Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "   "))
            ' The map section is one of the few blocks that start visible, so it always renders
            ' unless code hides it.
            banDoCtrl = __BuildControlBanDo()
            parser.AddParsedSubObject(banDoCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
            qcCtrl = __BuildControlQC()
            parser.AddParsedSubObject(qcCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     " & vbCrLf & "     "))
            bannerLeftCtrl = __BuildControlBannerLeft()
            parser.AddParsedSubObject(bannerLeftCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "   "))
            ' The rate sections go in as title/content pairs, gold first, then currency, each
            ' title directly followed by its content div.
            tygia2Ctrl = __BuildControltygia2()
            parser.AddParsedSubObject(tygia2Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   "))
            tygia1Ctrl = __BuildControltygia1()
            parser.AddParsedSubObject(tygia1Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "   "))
            ngoaite2Ctrl = __BuildControlngoaite2()
            parser.AddParsedSubObject(ngoaite2Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   "))
            ngoaite1Ctrl = __BuildControlngoaite1()
            parser.AddParsedSubObject(ngoaite1Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbCrLf & "   "))
            ' The music section is added last; it is hidden, so by default the output ends with
            ' the closing literal below.
            listMusicCtrl = __BuildControlListMusic()
            parser.AddParsedSubObject(listMusicCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbCrLf & "</div>"))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the resource pointer is set, and only then
            ' is the tree built, because the resource-based literals in __BuildControlTree and
            ' __BuildControlDiv1 read through that pointer.
            MyBase.FrameworkInitialize()
            ' The 0 passed with the shared resource is its starting offset; the offset and length
            ' pairs given to CreateResourceBasedLiteralControl are read from that start.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Builds every child control and literal directly into this instance, filling the
            ' named members before any later lifecycle code reads them.
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
