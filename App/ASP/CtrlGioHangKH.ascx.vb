' Builds the fixed layout and data-binding hooks of a user control on top of its base class
' store_solredex1_CtrlGioHangKH, filling that class's named control fields. FrameworkInitialize
' first points the control at a string resource that only the first instance reads, then
' __BuildControlTree assembles a contact div, a PlaceHolder that starts hidden, and an Alert div.
' The PlaceHolder holds a link, a hidden input and a Detail div, which carries a six-column
' GridView, buttons, a total span, another hidden input and a help div. Each grid column's
' template is built once per row, and DataBinding handlers read stt, Url, SoLg, dongia, DonGiaKT
' and thanhtien from that row's data item. Nothing here loads data or handles clicks; the file
' only lays out controls and binding.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' None of the control fields assigned below is declared in this class, so they are inherited.
    ''' Code in the base class therefore works on the same instances that the builders create here.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrlgiohangkh_ascx
        Inherits Global.store_solredex1_CtrlGioHangKH

        ''' <summary>
        ''' Shared by every instance. It turns True after the first constructor reads the resource,
        ''' so later instances skip ReadStringResource.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the resource object read by the first instance. FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and the help div's text is taken from it.
        ''' </summary>
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Fixes the app-relative path that this control reports for itself, whatever path the
            ' instance is created from.
            Me.AppRelativeVirtualPath = "~/control/CtrlGioHangKH.ascx"
            ' Only the first construction in the application domain reads the resource; each later
            ' construction reuses the shared value.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Casts the request's profile to DefaultProfile. CType throws InvalidCastException if the
        ''' site's profile object is of an unrelated type.
        ''' </summary>
        Protected ReadOnly Property Profile As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False stops ASP.NET from wiring methods by name, such as Page_Load, to this
        ''' control's events. Any such handler has to be attached explicitly.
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

        <DebuggerNonUserCode()>
        Private Function __BuildControldivContactBuy() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divContactBuy = div
            div.ID = "divContactBuy"
            CType(div, IAttributeAccessor).SetAttribute("class", "product-detail2")
            CType(div, IAttributeAccessor).SetAttribute("style", "font-size:14px; padding-top:10px")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  <p>Khách hàng có nhu cầu xin gửi về địa chỉ Email: <a href=""mailto:sales@shop.example""><b>sales@shop.example</b></a></p>" & vbCrLf & "  <p>Hoặc lliên lạc số điện thoại : <b>08. 12345678 - 12345679</b></p>" & vbCrLf & "  "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlaSP() As HtmlAnchor
            Dim anchor As New HtmlAnchor()
            aSP = anchor
            anchor.ID = "aSP"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Xem giỏ hàng"))
            Return anchor
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhUrl() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hUrl = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "Hidden")
            hidden.ID = "hUrl"
            hidden.Value = "<a target=_blank href='?L=ChiTietSP&DMSP="
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "giohang5"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me.Page)
            lbl.ID = "lblSTT"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control6
            Return lbl
        End Function

        ''' <summary>
        ''' The binding container is the GridViewRow, and its DataItem supplies stt. For example,
        ''' stt 3 shows "3". A null or DBNull stt gives empty text, and a data item without an stt
        ''' member makes DataBinder.Eval throw.
        ''' </summary>
        Public Sub __DataBinding__control6(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim target As Label = CType(sender, Label)
            container = CType(target.BindingContainer, IDataItemContainer)
            target.Text = Convert.ToString(DataBinder.Eval(container.DataItem, "stt"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            Dim lbl As Label
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <b>"))
            lbl = __BuildControl__control6()
            parser.AddParsedSubObject(lbl)
            parser.AddParsedSubObject(New LiteralControl("</b>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            field.ItemStyle.Width = New Unit(25.0, UnitType.Pixel)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                <div class=""giohang3"">")
            literal.SetStaticString(1, "</div>" & vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control9
            Return literal
        End Function

        ''' <summary>
        ''' Fills bound slot 0 with the row's Url as a string. For example, a Url of X renders as
        ''' &lt;div class="giohang3"&gt;X&lt;/div&gt;.
        ''' </summary>
        Public Sub __DataBind__control9(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, IDataItemContainer)
            target.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "Url"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = __BuildControl__control9()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            field.ItemStyle.Width = New Unit(300.0, UnitType.Pixel)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As TextBox
            Dim txt As New TextBox()
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me.Page)
            txt.ID = "txtSolg"
            txt.CssClass = "giohang7"
            txt.MaxLength = 3
            txt.Width = New Unit(30.0, UnitType.Pixel)
            AddHandler txt.DataBinding, AddressOf __DataBinding__control12
            Return txt
        End Function

        ''' <summary>
        ''' Writes SoLg into the text box on each bind. If the grid is bound again after a postback,
        ''' this overwrites whatever the user typed in that row.
        ''' </summary>
        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim target As TextBox = CType(sender, TextBox)
            container = CType(target.BindingContainer, IDataItemContainer)
            target.Text = Convert.ToString(DataBinder.Eval(container.DataItem, "SoLg"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As Control)
            Dim txt As TextBox
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            txt = __BuildControl__control12()
            parser.AddParsedSubObject(txt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11), Nothing)
            field.ItemStyle.CssClass = "giohang6a"
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me.Page)
            lbl.ID = "lbldongia"
            lbl.Visible = False
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control15
            Return lbl
        End Function

        ''' <summary>
        ''' Convert.ToString uses the current culture. For example, a decimal dongia of 1.5 becomes
        ''' "1,5" under a culture whose decimal separator is a comma.
        ''' </summary>
        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim target As Label = CType(sender, Label)
            container = CType(target.BindingContainer, IDataItemContainer)
            target.Text = Convert.ToString(DataBinder.Eval(container.DataItem, "dongia"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                <div style=""padding-right:5px"">")
            literal.SetStaticString(1, " </div>" & vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control16
            Return literal
        End Function

        ''' <summary>
        ''' The visible price text comes from DonGiaKT, while the hidden label holds dongia. The two
        ''' fields are bound separately and nothing here keeps them equal.
        ''' </summary>
        Public Sub __DataBind__control16(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, IDataItemContainer)
            target.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "DonGiaKT"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As Control)
            Dim lbl As Label
            Dim literal As DataBoundLiteralControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            lbl = __BuildControl__control15()
            parser.AddParsedSubObject(lbl)
            literal = __BuildControl__control16()
            parser.AddParsedSubObject(literal)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control14), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me.Page)
            lbl.ID = "lblThanhTien"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control19
            Return lbl
        End Function

        ''' <summary>
        ''' Shows thanhtien as text under the same current-culture formatting as the other bound
        ''' fields. A null value gives empty text.
        ''' </summary>
        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim target As Label = CType(sender, Label)
            container = CType(target.BindingContainer, IDataItemContainer)
            target.Text = Convert.ToString(DataBinder.Eval(container.DataItem, "thanhtien"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As Control)
            Dim lbl As Label
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""padding-right:5px"" >" & vbCrLf & "                "))
            lbl = __BuildControl__control19()
            parser.AddParsedSubObject(lbl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control18), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As CheckBox
            Dim chk As New CheckBox()
            chk.TemplateControl = Me
            chk.ApplyStyleSheetSkin(Me.Page)
            chk.ID = "chkDelete"
            Return chk
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(ByVal __ctrl As Control)
            Dim chk As CheckBox
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                "))
            chk = __BuildControl__control22()
            parser.AddParsedSubObject(chk)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control21), Nothing)
            field.ItemStyle.CssClass = "giohang6a"
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As DataControlFieldCollection)
            Dim sttField As TemplateField = __BuildControl__control4()
            __ctrl.Add(sttField)
            Dim urlField As TemplateField = __BuildControl__control7()
            __ctrl.Add(urlField)
            Dim quantityField As TemplateField = __BuildControl__control10()
            __ctrl.Add(quantityField)
            Dim priceField As TemplateField = __BuildControl__control13()
            __ctrl.Add(priceField)
            Dim totalField As TemplateField = __BuildControl__control17()
            __ctrl.Add(totalField)
            Dim deleteField As TemplateField = __BuildControl__control20()
            __ctrl.Add(deleteField)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlGridView1() As GridView
            Dim grid As New GridView()
            GridView1 = grid
            grid.ApplyStyleSheetSkin(Me.Page)
            grid.ID = "GridView1"
            grid.DataKeyNames = New String() {"stt"}
            CType(grid, IAttributeAccessor).SetAttribute("Style", "position: relative")
            grid.AutoGenerateColumns = False
            grid.CssClass = "giohang4"
            __BuildControl__control2(grid.HeaderStyle)
            __BuildControl__control3(grid.Columns)
            Return grid
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_Update() As HtmlInputSubmit
            Dim btn As New HtmlInputSubmit()
            btn_Update = btn
            CType(btn, IAttributeAccessor).SetAttribute("class", "btngiohang")
            btn.ID = "btn_Update"
            CType(btn, IAttributeAccessor).SetAttribute("type", "submit")
            btn.Value = "Cập nhật"
            btn.Name = "Image1"
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLabel1() As HtmlGenericControl
            Dim span As New HtmlGenericControl("span")
            Label1 = span
            span.ID = "Label1"
            CType(span, IAttributeAccessor).SetAttribute("style", "WIDTH: 211px; font-size:14px; font-weight:bold; color:#FF0000")
            Dim parser As IParserAccessor = span
            parser.AddParsedSubObject(New LiteralControl("Tổng cộng : VND"))
            Return span
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_Back() As HtmlInputSubmit
            Dim btn As New HtmlInputSubmit()
            btn_Back = btn
            CType(btn, IAttributeAccessor).SetAttribute("class", "btngiohang2")
            CType(btn, IAttributeAccessor).SetAttribute("type", "submit")
            btn.ID = "btn_Back"
            btn.Value = "Tiếp tục mua hàng"
            CType(btn, IAttributeAccessor).SetAttribute("onclick", "javascript:history.go(-3); return false;")
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_Buy() As HtmlInputSubmit
            Dim btn As New HtmlInputSubmit()
            btn_Buy = btn
            CType(btn, IAttributeAccessor).SetAttribute("class", "btngiohang1")
            btn.ID = "btn_Buy"
            CType(btn, IAttributeAccessor).SetAttribute("type", "submit")
            btn.Value = "Thanh toán"
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHold() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            Hold = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "Hold"
            hidden.Value = "0"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhelp() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            help = div
            CType(div, IAttributeAccessor).SetAttribute("class", "hdgiohang")
            div.ID = "help"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24524, 809, False))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDetail() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Detail = div
            div.ID = "Detail"
            CType(div, IAttributeAccessor).SetAttribute("class", "product-detail2")
            Dim grid As GridView
            Dim updateButton As HtmlInputSubmit
            Dim totalSpan As HtmlGenericControl
            Dim backButton As HtmlInputSubmit, buyButton As HtmlInputSubmit
            Dim holdField As HtmlInputHidden
            Dim helpDiv As HtmlGenericControl
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   "))
            grid = __BuildControlGridView1()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       " & vbCrLf & "<table border=""0"" width=""580"" style=""margin-top:5px;"">" & vbCrLf & "<tr>" & vbCrLf & "<td>"))
            updateButton = __BuildControlbtn_Update()
            parser.AddParsedSubObject(updateButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "<td align=""right"">"))
            totalSpan = __BuildControlLabel1()
            parser.AddParsedSubObject(totalSpan)
            parser.AddParsedSubObject(New LiteralControl("</td></tr>" & vbCrLf & "<tr><td></td><td>&nbsp;</td></tr>" & vbCrLf & "<tr>" & vbCrLf & vbCrLf & "<td>"))
            backButton = __BuildControlbtn_Back()
            parser.AddParsedSubObject(backButton)
            parser.AddParsedSubObject(New LiteralControl(" </td>" & vbCrLf & "<td align=""right"">"))
            buyButton = __BuildControlbtn_Buy()
            parser.AddParsedSubObject(buyButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "</tr>" & vbCrLf & "</table>"))
            holdField = __BuildControlHold()
            parser.AddParsedSubObject(holdField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
            helpDiv = __BuildControlhelp()
            parser.AddParsedSubObject(helpDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlplhGioHang() As PlaceHolder
            Dim holder As New PlaceHolder()
            plhGioHang = holder
            holder.ID = "plhGioHang"
            holder.Visible = False
            Dim anchor As HtmlAnchor
            Dim hidden As HtmlInputHidden
            Dim detailDiv As HtmlGenericControl
            Dim parser As IParserAccessor = holder
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbCrLf & "  <div class='intro-title1'>" & vbCrLf & "    <div class='intro-title'>" & vbCrLf & "    "))
            anchor = __BuildControlaSP()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & " </div>" & vbCrLf & vbCrLf & "   "))
            hidden = __BuildControlhUrl()
            parser.AddParsedSubObject(hidden)
            detailDiv = __BuildControlDetail()
            parser.AddParsedSubObject(detailDiv)
            Return holder
        End Function

        ''' <summary>
        ''' Alert is an empty div added after the closing markup of the layout. It renders outside
        ''' col2 and info-bar, and stays empty unless other code gives it content.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAlert() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Alert = div
            div.ID = "Alert"
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlgiohangkh_ascx)
            Dim contactDiv As HtmlGenericControl
            Dim holder As PlaceHolder
            Dim alertDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id=""col2"">" & vbCrLf & "<div class=""info-bar"">" & vbCrLf & "  " & vbCrLf & "  <div class='intro-title1'>" & vbCrLf & "    <div class='intro-title'>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "    <a >Liên hệ công ty để đặt hàng</a></div>" & vbLf & " </div>" & vbCrLf & "  "))
            contactDiv = __BuildControldivContactBuy()
            parser.AddParsedSubObject(contactDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  "))
            holder = __BuildControlplhGioHang()
            parser.AddParsedSubObject(holder)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "</div>" & vbCrLf & vbCrLf & "</div>" & vbCrLf))
            alertDiv = __BuildControlAlert()
            parser.AddParsedSubObject(alertDiv)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
