' Builds the fixed control tree of an admin left-menu user control on top of
' store_Admin_ctrlLeftKHadmin. The constructor sets the virtual path and, once per application
' domain, loads a shared string resource. FrameworkInitialize then points the instance at that
' resource and calls __BuildControlTree, which appends literals and controls in render order. Each
' __BuildControl helper creates one control, stores it in the inherited field of the same name so
' base-class code can reach it, sets its ID and attributes, and adds its child content. Three
' slices of the shared resource supply the larger static markup between the built controls.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class controla_ctrlleftkhadmin_ascx
    Inherits store_Admin_ctrlLeftKHadmin

    ''' <summary>
    ''' Shared by every instance in the application domain; once True, later constructors skip
    ''' ReadStringResource and reuse __stringResource.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the object returned by ReadStringResource. SetStringResourcePointer hands it to each
    ''' instance, and CreateResourceBasedLiteralControl reads markup slices from it by offset and
    ''' length.
    ''' </summary>
    Private Shared __stringResource As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' Ties the instance to its .ascx path under ~/controlA, which the framework uses when
        ' resolving the control's relative paths.
        Me.AppRelativeVirtualPath = "~/controlA/ctrlLeftKHadmin.ascx"
        ' Only the first instance reads the resource; every later one finds __initialized already
        ' True.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Exposes the request's profile typed as DefaultProfile; CType throws InvalidCastException if
    ''' Context.Profile holds a different profile type.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Returning False turns off name-based wiring of Page_Load-style handlers, so a handler in the
    ''' base class runs only if it is attached with Handles or AddHandler.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Shortcut to the HttpApplication serving the current request.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Builds the DMSP span, class admin, holding the single link that sets query value L=DM. The
    ''' same create, store, attribute, ID and child pattern repeats in every span builder below.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDMSP() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        ' Stored in the inherited field first, so base-class code works on the very instance that
        ' is placed in the tree.
        DMSP = ctrl
        ' IAttributeAccessor writes the attribute as given into the rendered tag, without going
        ' through a typed property.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "DMSP"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' AddParsedSubObject appends the literal as a child, so the span renders its opening tag,
        ' this anchor markup, then its closing tag.
        parser.AddParsedSubObject(New LiteralControl("<a href=""?L=DM"">TẠO DANH MỤC SẢN PHẨM</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControllink_navi() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        link_navi = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "menu")
        ctrl.ID = "link_navi"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The menu div wraps only an empty UL. This builder adds no items, so list entries exist
        ' only if other code adds them through link_navi.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <UL>" & vbCrLf & "          " & vbCrLf & "        </UL>" & vbCrLf & "    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlSpan6() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Span6 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "Span6"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The href holds only a query string, so the browser keeps the current page path and
        ' replaces the query with L=TV. The other admin links follow the same rule with their own
        ' L values.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""?L=TV"">KHÁCH HÀNG</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlHttt() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Httt = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "Httt"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""?L=HTTT"">HỖ TRỢ TRỰC TUYẾN</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlSpan4() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Span4 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "Span4"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""?L=GPKT"">GIẢI PHÁP KỸ THUẬT</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlSpan1() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Span1 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "Span1"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""?L=QC"">QUẢNG CÁO</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlSpan5() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Span5 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "Span5"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""?L=Company"">THÔNG TIN DOANH NGHIỆP</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlSpan2() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Span2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "Span2"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""?L=DMK"">ĐỔI MẬT KHẨU</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlSpan3() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Span3 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "admin")
        ctrl.ID = "Span3"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""?L=THOAT"">THOÁT</a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDiv2() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "lw1")
        ctrl.ID = "Div2"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("Liên kết web"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a drop-down with no options; none are added here. Its onchange attribute calls the
    ''' client-side function linkdweb() whenever the selection changes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlselLinkWeb() As HtmlSelect
        Dim ctrl As HtmlSelect = New HtmlSelect()
        selLinkWeb = ctrl
        ctrl.ID = "selLinkWeb"
        CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "linkdweb()")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the container for the web-link title and the drop-down, with a resource slice as its
    ''' closing markup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDiv1() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div1 = ctrl
        ctrl.ID = "Div1"
        ' With Visible False, the div and all its children, including selLinkWeb, are left out of
        ' the rendered HTML. They still exist on the server and appear if Div1.Visible is set to
        ' True.
        ctrl.Visible = False
        Dim titleCtrl As HtmlGenericControl
        Dim selectCtrl As HtmlSelect
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbTab & vbTab & "<div class='title'><span class='lw'>" & vbCrLf & "    " & vbTab & vbTab & vbTab))
        titleCtrl = Me.__BuildControlDiv2()
        parser.AddParsedSubObject(titleCtrl)
        parser.AddParsedSubObject(New LiteralControl("</span>" & vbCrLf & "            </div>" & vbCrLf & "    " & vbTab & vbTab & "<div class='linkweb'>" & vbCrLf & "            " & vbTab))
        selectCtrl = Me.__BuildControlselLinkWeb()
        parser.AddParsedSubObject(selectCtrl)
        ' Appends characters 0 through 349 of the shared resource as a literal; True marks that
        ' slice as ASCII-only. This slice and the two in __BuildControlTree lie end to end in the
        ' resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 350, True))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltk() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        tk = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "tk")
        ctrl.ID = "tk"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("THỐNG KÊ"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltkcont_h1() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        tkcont_h1 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "tkcont-h1")
        ctrl.ID = "tkcont_h1"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("THÔNG TIN WEBSITE"))
        Return ctrl
    End Function

    ''' <summary>
    ''' The anchor gets no href here, so it renders as an a tag carrying only the product-count text
    ''' unless other code sets HRef.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlSP() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        SP = ctrl
        ctrl.ID = "SP"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("Sản phẩm :<B class='organre'>1</B> (Loại)"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltkcont_h2() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        tkcont_h2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "tkcont-h2")
        ctrl.ID = "tkcont_h2"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("THỐNG KÊ TRUY CẬP"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControliOnline() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        iOnline = ctrl
        ctrl.ID = "iOnline"
        ' Unlike Div1, this anchor is still sent to the browser. The inline style only hides it on
        ' the client, so script or CSS can reveal it.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "DISPLAY: none")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("Đang truy cập : 2"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControliCounter() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        iCounter = ctrl
        ctrl.ID = "iCounter"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("Tổng số lượt: 1"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills ctrl's child collection in render order. Each AddParsedSubObject appends, so swapping
    ''' two calls swaps their place in the output. The literal strings between the built controls
    ''' open and close the surrounding title and spacer divs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal ctrl As controla_ctrlleftkhadmin_ascx)
        Dim dmspCtrl, div1Ctrl, tkCtrl, tkcontH1Ctrl As HtmlGenericControl
        Dim spCtrl As HtmlAnchor
        Dim tkcontH2Ctrl As HtmlGenericControl
        Dim onlineCtrl, counterCtrl As HtmlAnchor
        Dim linkNaviCtrl, span6Ctrl, htttCtrl, span4Ctrl, span1Ctrl, span5Ctrl, span2Ctrl, span3Ctrl As HtmlGenericControl
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' Second resource slice: 411 characters starting at offset 350, exactly where the
        ' 350-character slice used by Div1 ends (0 + 350 = 350).
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(350, 411, True))
        dmspCtrl = Me.__BuildControlDMSP()
        parser.AddParsedSubObject(dmspCtrl)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "    "))
        linkNaviCtrl = Me.__BuildControllink_navi()
        parser.AddParsedSubObject(linkNaviCtrl)
        ' The wrapper around the Span6 link is styled display:none, as is the spacer after it, so
        ' that link reaches the browser but is not shown.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<div class='title' style=""display:none"" >"))
        span6Ctrl = Me.__BuildControlSpan6()
        parser.AddParsedSubObject(span6Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "<div style=""line-height:5px; display:none"">&nbsp;</div>" & vbCrLf & vbCrLf & "<div class='title'>"))
        htttCtrl = Me.__BuildControlHttt()
        parser.AddParsedSubObject(htttCtrl)
        ' Third slice starts at 761, which is 350 + 411, right after the previous one, and spans
        ' 823 characters. False means the slice is not marked ASCII-only.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(761, 823, False))
        span4Ctrl = Me.__BuildControlSpan4()
        parser.AddParsedSubObject(span4Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "<div style=""line-height:5px; display:none"">&nbsp;</div>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<div class='title'>"))
        span1Ctrl = Me.__BuildControlSpan1()
        parser.AddParsedSubObject(span1Ctrl)
        ' From here the spacers use display:block, so the five-pixel gaps between the later titles
        ' are visible, unlike the hidden ones above.
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "<div style=""line-height:5px; display:block"">&nbsp;</div>" & vbCrLf & vbCrLf & "<div class='title'>"))
        span5Ctrl = Me.__BuildControlSpan5()
        parser.AddParsedSubObject(span5Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "<div style=""line-height:5px; display:block"">&nbsp;</div>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<div class='title'>"))
        span2Ctrl = Me.__BuildControlSpan2()
        parser.AddParsedSubObject(span2Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "<div style=""line-height:5px; display:block"">&nbsp;</div>" & vbCrLf & vbCrLf & "<div class='title'>"))
        span3Ctrl = Me.__BuildControlSpan3()
        parser.AddParsedSubObject(span3Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "<div style=""line-height:5px; display:block"">&nbsp;</div>" & vbCrLf & "   " & vbTab & vbCrLf & "       "))
        ' Div1 is added to the tree but renders nothing while its Visible property stays False.
        div1Ctrl = Me.__BuildControlDiv1()
        parser.AddParsedSubObject(div1Ctrl)
        ' The ThongKe statistics block is hidden on the client with display:none but still
        ' rendered, so its counters arrive in the page and can be shown by script.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       " & vbCrLf & "       " & vbCrLf & "       " & vbCrLf & "        <div id=""ThongKe"" style=""display:none"" >" & vbCrLf & "    " & vbTab & "<div class='title'>"))
        tkCtrl = Me.__BuildControltk()
        parser.AddParsedSubObject(tkCtrl)
        parser.AddParsedSubObject(New LiteralControl(" </div>" & vbCrLf & "    " & vbTab & "<div class='tkcont'>" & vbCrLf & "        " & vbTab))
        tkcontH1Ctrl = Me.__BuildControltkcont_h1()
        parser.AddParsedSubObject(tkcontH1Ctrl)
        parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "            "))
        spCtrl = Me.__BuildControlSP()
        parser.AddParsedSubObject(spCtrl)
        parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "            "))
        tkcontH2Ctrl = Me.__BuildControltkcont_h2()
        parser.AddParsedSubObject(tkcontH2Ctrl)
        parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "            "))
        onlineCtrl = Me.__BuildControliOnline()
        parser.AddParsedSubObject(onlineCtrl)
        parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "            "))
        counterCtrl = Me.__BuildControliCounter()
        parser.AddParsedSubObject(counterCtrl)
        ' The first two closing div tags end the tkcont and ThongKe blocks opened in the literals
        ' above.
        parser.AddParsedSubObject(New LiteralControl("<BR>" & vbCrLf & "    " & vbTab & "</div>" & vbCrLf & "        </div>" & vbCrLf & vbCrLf & vbTab & "</div>"))
    End Sub

    ''' <summary>
    ''' Runs when the framework builds the control. The base call comes first, then the resource
    ''' pointer is set, then the tree is built.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must come before __BuildControlTree, because every CreateResourceBasedLiteralControl
        ' call there reads from the pointer set here. Offset 0 makes the slice offsets count from
        ' the start of the resource.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
    End Sub
End Class
End Namespace
