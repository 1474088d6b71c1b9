' Builds the server-side control tree for a checkout form. The form has a title, an empty alert
' area, customer input boxes with a check-code box and three buttons, a payment note, a grid of
' chosen items, two hidden text divs and a client-side validation script. FrameworkInitialize is
' the entry point: it points the control at a shared string resource, then __BuildControlTree
' calls the builders in the order their output is rendered. The grid's five template columns fill
' their cells from named fields of each bound row during data binding. The script block is
' produced by a render delegate that writes the input boxes' ClientIDs into the JavaScript.
Imports System.Web
Imports System.Web.Mail
Imports System.Web.Mail.MailMessage
Imports System.Web.Mail.SmtpMail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Globalization

Namespace ASP
    ''' <summary>
    ''' This class builds the checkout control's markup and child controls. It assigns each child to
    ''' the matching field it inherits from store_solredex1_CtrlMuaHangKH, so the base class works on the
    ''' same instances that get rendered.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrlmuahangkh_ascx
        Inherits store_solredex1_CtrlMuaHangKH

        ''' <summary>
        ''' Shared by all instances of this control. It is set right after the first constructor
        ''' call reads the string resource, so later instances skip the read and reuse the stored
        ''' object.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the object returned by ReadStringResource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and every CreateResourceBasedLiteralControl and
        ''' WriteUTF8ResourceString call below reads its text from it, so it must be loaded before
        ''' the tree is built.
        ''' </summary>
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Tying the instance to its .ascx path means relative URLs resolved by this control
            ' are based on the control's own folder, not the hosting page's folder.
            Me.AppRelativeVirtualPath = "~/control/CtrlMuaHangKH.ascx"
            ' A check-then-set on the shared flag: the first instance loads the resource, and
            ' instances created after the flag is set take the stored object as is.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                ' The cast assumes the application's configured profile is a DefaultProfile; a
                ' different profile type would make this cast fail.
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Returning False means methods named by convention, such as Page_Load, are not
                ' wired up automatically for this control; its handlers must be attached with
                ' Handles or AddHandler.
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance() As HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlaLH() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            aLH = anchor
            anchor.ID = "aLH"
            Dim parser As IParserAccessor = anchor
            ' Added as a parsed child, the literal becomes the anchor's inner text. The anchor has
            ' no href, so it renders as a plain heading link.
            parser.AddParsedSubObject(New LiteralControl("Thanh toán"))
            Return anchor
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLH() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            divLH = div
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-title1")
            div.ID = "divLH"
            Dim anchor As HtmlAnchor
            Dim parser As IParserAccessor = div
            ' This literal opens the left decoration div and the title div. The anchor is added
            ' next, and the literal after it closes only the title div; the outer ed-title1 div is
            ' closed by this HtmlGenericControl itself when it renders.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "       " & vbTab & "<div class=""ed-title1-left""></div>" & vbLf & "        <div class=""ed-title1-title"">"))
            anchor = __BuildControlaLH()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "    "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlAlert() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            ' The div gets no content here, so it renders as an empty element with this ID until
            ' other code adds text or children to the inherited Alert field.
            Alert = div
            div.ID = "Alert"
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlht() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            ht = div
            ' Caption divs for the form fields all use the ed-cont1-con1 class; each one is
            ' followed in LienHe by an ed-cont1-con2 wrapper holding its input box.
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            div.ID = "ht"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("Họ tên (*):"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtName() As TextBox
            Dim textBox As TextBox = New TextBox()
            txtName = textBox
            ' The theme skin is applied before Width and MaxLength are set, so these explicit
            ' values replace any values the skin gives for the same properties.
            textBox.ApplyStyleSheetSkin(Me.Page)
            textBox.ID = "txtName"
            Dim target As TextBox = textBox
            ' A 324-pixel Unit renders as a width:324px style, one pixel narrower than the
            ' 325-pixel address, phone and mail boxes.
            Dim width As Unit = New Unit(324.0, UnitType.Pixel)
            target.Width = width
            ' MaxLength renders as the maxlength attribute, so the browser stops accepting typed
            ' characters after 70.
            textBox.MaxLength = 70
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldc() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            dc = div
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            div.ID = "dc"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("Địa chỉ giao hàng (*) :"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAddress() As TextBox
            Dim textBox As TextBox = New TextBox()
            txtAddress = textBox
            textBox.ApplyStyleSheetSkin(Me.Page)
            textBox.ID = "txtAddress"
            Dim target As TextBox = textBox
            Dim width As Unit = New Unit(325.0, UnitType.Pixel)
            target.Width = width
            textBox.MaxLength = 70
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldt() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            dt = div
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            div.ID = "dt"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("Điện thoại (*):"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTel() As TextBox
            Dim textBox As TextBox = New TextBox()
            txtTel = textBox
            textBox.ApplyStyleSheetSkin(Me.Page)
            textBox.ID = "txtTel"
            Dim target As TextBox = textBox
            Dim width As Unit = New Unit(325.0, UnitType.Pixel)
            target.Width = width
            ' Phone, mobile, mail and check-code boxes are limited to 50 characters, while name
            ' and address allow 70.
            textBox.MaxLength = 50
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldtdd() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            dtdd = div
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            div.ID = "dtdd"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("Điện thoại di động :"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCellphone() As TextBox
            Dim textBox As TextBox = New TextBox()
            txtCellphone = textBox
            textBox.ApplyStyleSheetSkin(Me.Page)
            textBox.ID = "txtCellphone"
            Dim target As TextBox = textBox
            Dim width As Unit = New Unit(325.0, UnitType.Pixel)
            target.Width = width
            textBox.MaxLength = 50
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtMail() As TextBox
            Dim textBox As TextBox = New TextBox()
            txtMail = textBox
            textBox.ApplyStyleSheetSkin(Me.Page)
            textBox.ID = "txtMail"
            Dim target As TextBox = textBox
            Dim width As Unit = New Unit(325.0, UnitType.Pixel)
            target.Width = width
            textBox.MaxLength = 50
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlndlh() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            ndlh = div
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            div.ID = "ndlh"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("Ghi chú :"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtMessage() As HtmlTextArea
            ' An HtmlTextArea, unlike the TextBoxes, gets no ApplyStyleSheetSkin call, so theme
            ' skins do not touch it.
            Dim textArea As HtmlTextArea = New HtmlTextArea()
            Me.txtMessage = textArea
            textArea.ID = "txtMessage"
            textArea.Cols = 20
            ' The inline width of 334px sets the rendered width. Cols=20 is still written as the
            ' cols attribute and matters only where the style is ignored.
            CType(textArea, IAttributeAccessor).SetAttribute("style", "width: 334px;")
            textArea.Rows = 3
            Return textArea
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmkt() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            mkt = div
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            div.ID = "mkt"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("Mã kiểm tra (*):"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtK() As TextBox
            Dim textBox As TextBox = New TextBox()
            txtK = textBox
            textBox.ApplyStyleSheetSkin(Me.Page)
            textBox.ID = "txtK"
            Dim target As TextBox = textBox
            ' At 105 pixels, the check-code box is narrow so the refresh button fits beside it on
            ' the same line.
            Dim width As Unit = New Unit(105.0, UnitType.Pixel)
            target.Width = width
            textBox.MaxLength = 50
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRefrest() As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnRefrest = button
            ' With type=button the browser does not submit the form when this is clicked; only the
            ' onclick script runs.
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnRefrest"
            ' The handler returns whatever the client function LoadCode returns.
            CType(button, IAttributeAccessor).SetAttribute("onclick", "return LoadCode()")
            button.Value = "Tạo lại mã"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSend() As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnSend = button
            button.ID = "btnSend"
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            ' When CK returns false the handler returns false and stops there. Otherwise the
            ' statement ends without a return value. The CK written by __RenderdivScript declares
            ' no parameters, so the this.form argument is not used by it.
            CType(button, IAttributeAccessor).SetAttribute("onclick", "if(CK(this.form)==false){return false;};")
            button.Value = "Chấp nhận"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlReset1() As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            Reset1 = button
            button.ID = "Reset1"
            ' The inline width fixes this button at 59 pixels. No onclick is set here, so with
            ' type=button a click does nothing unless other code attaches a handler.
            CType(button, IAttributeAccessor).SetAttribute("style", "width: 59px")
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Value = "Làm lại"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlaEnter() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            aEnter = anchor
            anchor.ID = "aEnter"
            Dim parser As IParserAccessor = anchor
            ' This anchor carries the note explaining that (*) after a caption marks a required
            ' field.
            parser.AddParsedSubObject(New LiteralControl("(*): phải nhập thông tin"))
            Return anchor
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPhuongThucThanhToan() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            PhuongThucThanhToan = div
            div.ID = "PhuongThucThanhToan"
            CType(div, IAttributeAccessor).SetAttribute("class", "giohang9")
            Dim parser As IParserAccessor = div
            ' The note's text is static markup: a bold heading followed by the deposit share (30%)
            ' and the delivery window (4 to 7 days).
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <b>Phương thức thanh toán:</b>" & vbCrLf & "Khách hàng đặt cọt trước 30% giá trị món hàng. Hàng sẽ được giao trong vòng 4 - 7 ngày" & vbCrLf & "        "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLienHe() As HtmlGenericControl
            ' Builds the customer-details block. Each field follows the same pattern: a caption
            ' div, a literal opening an ed-cont1-con2 wrapper, the input control, and a literal
            ' closing that wrapper. The order of the calls below is the order fields appear on
            ' screen.
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            LienHe = div
            div.ID = "LienHe"
            Dim nameCaption, noteCaption As HtmlGenericControl
            Dim messageArea As HtmlTextArea
            Dim codeCaption As HtmlGenericControl
            Dim codeBox As TextBox
            Dim refreshButton, sendButton, resetButton As HtmlInputButton
            Dim enterAnchor As HtmlAnchor
            Dim paymentDiv As HtmlGenericControl
            Dim nameBox As TextBox
            Dim addressCaption As HtmlGenericControl
            Dim addressBox As TextBox
            Dim telCaption As HtmlGenericControl
            Dim telBox As TextBox
            Dim cellCaption As HtmlGenericControl
            Dim cellBox, mailBox As TextBox
            Dim parser As IParserAccessor = div
            ' Opens the ed-cont1 wrapper, which the literal added after the payment note closes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      <div class=""ed-cont1"">" & vbCrLf & "      " & vbTab))
            nameCaption = __BuildControlht()
            parser.AddParsedSubObject(nameCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          "))
            nameBox = __BuildControltxtName()
            parser.AddParsedSubObject(nameBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        "))
            addressCaption = __BuildControldc()
            parser.AddParsedSubObject(addressCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          "))
            addressBox = __BuildControltxtAddress()
            parser.AddParsedSubObject(addressBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        "))
            telCaption = __BuildControldt()
            parser.AddParsedSubObject(telCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          "))
            telBox = __BuildControltxtTel()
            parser.AddParsedSubObject(telBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        "))
            cellCaption = __BuildControldtdd()
            parser.AddParsedSubObject(cellCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          "))
            cellBox = __BuildControltxtCellphone()
            parser.AddParsedSubObject(cellBox)
            ' The mail caption is written as plain markup inside this literal, so unlike the other
            ' captions it has no server control or inherited field.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "         <div class=""ed-cont1-con1"">Mail :</div>" & vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          "))
            mailBox = __BuildControltxtMail()
            parser.AddParsedSubObject(mailBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        "))
            noteCaption = __BuildControlndlh()
            parser.AddParsedSubObject(noteCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          "))
            messageArea = __BuildControltxtMessage()
            parser.AddParsedSubObject(messageArea)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        "))
            codeCaption = __BuildControlmkt()
            parser.AddParsedSubObject(codeCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          "))
            codeBox = __BuildControltxtK()
            parser.AddParsedSubObject(codeBox)
            ' The ed-cont1-con2 wrapper opened before the check-code box stays open across the
            ' three buttons and the required-field note, and is closed by the literal added after
            ' aEnter.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            refreshButton = __BuildControlbtnRefrest()
            parser.AddParsedSubObject(refreshButton)
            ' The markup between the refresh and send buttons comes from a slice of the shared
            ' string resource, so it cannot be changed by editing a literal here.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21727, 427, True))
            sendButton = __BuildControlbtnSend()
            parser.AddParsedSubObject(sendButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
            resetButton = __BuildControlReset1()
            parser.AddParsedSubObject(resetButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "            &nbsp;&nbsp; &nbsp;&nbsp;" & vbCrLf & "        "))
            enterAnchor = __BuildControlaEnter()
            parser.AddParsedSubObject(enterAnchor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        "))
            paymentDiv = __BuildControlPhuongThucThanhToan()
            parser.AddParsedSubObject(paymentDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      </div>" & vbCrLf & "      "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlA1() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            A1 = anchor
            anchor.ID = "A1"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Danh sách hàng hóa đã chọn"))
            Return anchor
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv1() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            Div1 = div
            div.ID = "Div1"
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-title1")
            Dim anchor As HtmlAnchor
            Dim parser As IParserAccessor = div
            ' Same title structure as divLH: the literal opens the decoration and title divs, the
            ' anchor follows, and the next literal closes the title div.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab & "<div class=""ed-title1-left""></div>" & vbCrLf & "            <div class=""ed-title1-title"">"))
            anchor = __BuildControlA1()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "      "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            ' Applied to grid.HeaderStyle, so only the header row gets the giohang5 class.
            __ctrl.CssClass = "giohang5"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As DataBoundLiteralControl
            ' A DataBoundLiteralControl with two static strings and one bound slot renders as
            ' static 0, bound 0, static 1. For example, an stt of 3 renders as "<b>3</b>" between
            ' the line breaks.
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ' Setting TemplateControl to this control makes the literal resolve its template
            ' context against this user control, not the grid.
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                <b>")
            literal.SetStaticString(1, "</b>" & vbCrLf & "                ")
            ' The bound slot stays empty until the grid row is data-bound and this handler fills
            ' it.
            AddHandler literal.DataBinding, AddressOf __DataBind__control6
            Return literal
        End Function

        Public Sub __DataBind__control6(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' Inside a GridView the binding container is the row, which implements
            ' IDataItemContainer; its DataItem is the source object for that row.
            container = CType(literal.BindingContainer, IDataItemContainer)
            ' DataBinder.Eval looks up the stt member by name, and a data source without that
            ' member makes it throw. Convert.ToString with CurrentCulture formats numbers by the
            ' request's culture, and a null value becomes an empty string.
            literal.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "stt"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            ' The grid calls this method once per row through the template builder, so each row's
            ' cell gets its own new literal.
            Dim literal As DataBoundLiteralControl = __BuildControl__control6()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As TemplateField
            Dim field As TemplateField = New TemplateField()
            ' The builder wraps __BuildControl__control5 as the item template. Passing Nothing for
            ' the second argument means the template offers no two-way extraction of values back
            ' from the cell.
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            Dim style As TableItemStyle = field.ItemStyle
            ' The serial-number column is fixed at 25 pixels and centered. Its class giohang6 is
            ' shared with the link, price and total columns.
            Dim width As Unit = New Unit(25.0, UnitType.Pixel)
            style.Width = width
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                <div class=""giohang3"">")
            ' Rendered as the giohang3 div with the row's Url value between its tags, e.g. a Url
            ' of "x" gives <div class="giohang3">x</div>.
            literal.SetStaticString(1, "</div>" & vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control9
            Return literal
        End Function

        Public Sub __DataBind__control9(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(literal.BindingContainer, IDataItemContainer)
            ' Same lookup and formatting as the stt column, reading the Url member of the row's
            ' data item.
            literal.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "Url"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = __BuildControl__control9()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As TemplateField
            Dim field As TemplateField = New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            Dim style As TableItemStyle = field.ItemStyle
            Dim width As Unit = New Unit(300.0, UnitType.Pixel)
            style.Width = width
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' Both static parts are whitespace only, so the quantity cell shows the SoLg value
            ' with no wrapping markup.
            literal.SetStaticString(0, vbCrLf & "                ")
            literal.SetStaticString(1, vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control12
            Return literal
        End Function

        Public Sub __DataBind__control12(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(literal.BindingContainer, IDataItemContainer)
            ' Reads SoLg the same way; a missing member throws and a null value yields an empty
            ' cell.
            literal.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "SoLg"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = __BuildControl__control12()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As TemplateField
            Dim field As TemplateField = New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11), Nothing)
            ' The quantity column sets only a CSS class, with no width or alignment, unlike the
            ' columns around it.
            field.ItemStyle.CssClass = "giohang8"
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As Label
            Dim label As Label = New Label()
            label.TemplateControl = Me
            label.ApplyStyleSheetSkin(Me.Page)
            ' Each GridViewRow is a naming container, so every row can hold its own lbldongia,
            ' found with FindControl("lbldongia") on that row.
            label.ID = "lbldongia"
            ' Hidden controls are not rendered but still raise DataBinding. This label's Text
            ' therefore holds the row's dongia value for server-side code, while the cell shows
            ' only DonGiaKT.
            label.Visible = False
            AddHandler label.DataBinding, AddressOf __DataBinding__control15
            Return label
        End Function

        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim label As Label = CType(sender, Label)
            container = CType(label.BindingContainer, IDataItemContainer)
            ' Sets Text directly from the dongia member using the current culture's formatting.
            label.Text = Convert.ToString(DataBinder.Eval(container.DataItem, "dongia"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                <div style=""padding-right:5px"">")
            literal.SetStaticString(1, " </div>" & vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control16
            Return literal
        End Function

        Public Sub __DataBind__control16(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(literal.BindingContainer, IDataItemContainer)
            ' The visible price comes from DonGiaKT. For example, a DonGiaKT of 1,000 renders as
            ' <div style="padding-right:5px">1,000 </div>.
            literal.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "DonGiaKT"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As Control)
            Dim priceLabel As Label
            Dim priceLiteral As DataBoundLiteralControl
            Dim parser As IParserAccessor = __ctrl
            ' The cell's children are, in order: leading whitespace, the hidden raw-price label,
            ' then the visible formatted price literal.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            priceLabel = __BuildControl__control15()
            parser.AddParsedSubObject(priceLabel)
            priceLiteral = __BuildControl__control16()
            parser.AddParsedSubObject(priceLiteral)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As TemplateField
            Dim field As TemplateField = New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control14), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            ' The price column is right-aligned so its values line up on their last digit.
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As Label
            Dim label As Label = New Label()
            label.TemplateControl = Me
            label.ApplyStyleSheetSkin(Me.Page)
            ' This label is visible and, like lbldongia, has a fixed ID that is unique within each
            ' row, so server code can find it per row.
            label.ID = "lblThanhTien"
            AddHandler label.DataBinding, AddressOf __DataBinding__control19
            Return label
        End Function

        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As IDataItemContainer
            Dim label As Label = CType(sender, Label)
            container = CType(label.BindingContainer, IDataItemContainer)
            ' Text receives the thanhtien member converted with the current culture; a null value
            ' leaves the label blank.
            label.Text = Convert.ToString(DataBinder.Eval(container.DataItem, "thanhtien"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As Control)
            Dim totalLabel As Label
            Dim parser As IParserAccessor = __ctrl
            ' Wraps the total label in a div with 5 pixels of right padding, matching the padding
            ' of the price column.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""padding-right:5px"" >" & vbCrLf & "                "))
            totalLabel = __BuildControl__control19()
            parser.AddParsedSubObject(totalLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As TemplateField
            Dim field As TemplateField = New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control18), Nothing)
            field.ItemStyle.CssClass = "giohang6"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As DataControlFieldCollection)
            ' Columns appear in the order they are added: serial number, Url, quantity, price,
            ' total. Code that reads cells by index depends on this order.
            Dim numberField As TemplateField = __BuildControl__control4()
            __ctrl.Add(numberField)
            Dim urlField As TemplateField = __BuildControl__control7()
            __ctrl.Add(urlField)
            Dim quantityField As TemplateField = __BuildControl__control10()
            __ctrl.Add(quantityField)
            Dim priceField As TemplateField = __BuildControl__control13()
            __ctrl.Add(priceField)
            Dim totalField As TemplateField = __BuildControl__control17()
            __ctrl.Add(totalField)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlGridView1() As GridView
            Dim grid As GridView = New GridView()
            GridView1 = grid
            grid.ApplyStyleSheetSkin(Me.Page)
            grid.ID = "GridView1"
            Dim target As GridView = grid
            ' A one-element key array makes DataKeys(i).Value the stt of row i. The bound data
            ' must expose stt, the same member the first column shows.
            Dim keyNames As String() = New String(0) {}
            keyNames(0) = "stt"
            target.DataKeyNames = keyNames
            ' Set through IAttributeAccessor, this goes into the grid's attribute collection and
            ' is rendered on the table element.
            CType(grid, IAttributeAccessor).SetAttribute("Style", "position: relative")
            ' With auto-generation off, the grid shows only the five template columns added below,
            ' whatever other members the data source has.
            grid.AutoGenerateColumns = False
            grid.CssClass = "giohang4"
            __BuildControl__control2(grid.HeaderStyle)
            __BuildControl__control3(grid.Columns)
            Return grid
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv2() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            Div2 = div
            div.ID = "Div2"
            CType(div, IAttributeAccessor).SetAttribute("class", "ed-cont1a")
            Dim grid As GridView
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "          "))
            grid = __BuildControlGridView1()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivTo() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            ' The div has Visible=False, so neither the div nor its text is sent to the browser.
            ' Its child literal remains in the server-side control tree.
            divTo = div
            div.ID = "divTo"
            div.Visible = False
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("orders@shop.example"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivFrom() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            divFrom = div
            div.ID = "divFrom"
            ' Hidden in the same way as divTo: its text is kept for server-side use and never
            ' rendered.
            div.Visible = False
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("noreply@shop.example"))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivScript() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            divScript = div
            div.ID = "divScript"
            ' The render delegate replaces normal child rendering, so the div's own start and end
            ' tags are written around whatever __RenderdivScript writes.
            div.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderdivScript))
            Return div
        End Function

        Private Sub __RenderdivScript(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The script is written in pieces, with each input's ClientID inserted between them so
            ' the getElementById calls match the ids the browser actually receives.
            writer.Write(vbCrLf & "    <script type=""text/javascript"">" & vbCrLf & "   " & vbCrLf & "     function CK(){" & vbCrLf & vbCrLf & "         var n1 = document.getElementById('")
            ' ClientID includes the prefix of every naming container above the box. Inserting it
            ' at render time keeps the script correct wherever this control is placed, and works
            ' because the boxes were built in LienHe before rendering starts.
            writer.Write(txtName.ClientID)
            writer.Write("');  //f.ctl01_txtName.value;" & vbCrLf & "         var a1 = document.getElementById('")
            writer.Write(txtAddress.ClientID)
            writer.Write("');" & vbCrLf & "         var t1 = document.getElementById('")
            writer.Write(txtTel.ClientID)
            writer.Write("');" & vbCrLf & "         var p1 = document.getElementById('")
            writer.Write(txtK.ClientID)
            writer.Write("');" & vbCrLf & vbCrLf & "         var c1 = document.getElementById('")
            writer.Write(txtCellphone.ClientID)
            writer.Write("');" & vbCrLf & "         var e1 = document.getElementById('")
            writer.Write(txtMail.ClientID)
            ' The rest of CK, starting right after the mail box's id, is written from the shared
            ' resource as UTF-8, so the script's remaining logic is not visible in this class.
            Me.WriteUTF8ResourceString(writer, 22154, 1091, False)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlmuahangkh_ascx)
            Dim titleDiv, alertDiv, contactDiv, listTitleDiv, listDiv, toDiv, fromDiv, scriptDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            ' Opens the col2 div. The literal added after Div2 closes it, so the hidden divs and
            ' the script div sit outside col2.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id=""col2"">" & vbCrLf & vbCrLf & "    "))
            titleDiv = __BuildControldivLH()
            parser.AddParsedSubObject(titleDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The alert div is placed between the title and the form, so content put into Alert
            ' shows above the customer fields.
            alertDiv = __BuildControlAlert()
            parser.AddParsedSubObject(alertDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      "))
            contactDiv = __BuildControlLienHe()
            parser.AddParsedSubObject(contactDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "      "))
            listTitleDiv = __BuildControlDiv1()
            parser.AddParsedSubObject(listTitleDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      "))
            listDiv = __BuildControlDiv2()
            parser.AddParsedSubObject(listDiv)
            ' Besides whitespace, this literal's only markup is the closing tag of the col2 div
            ' opened at the start of the tree.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     " & vbCrLf & "      " & vbCrLf & "      " & vbCrLf & "      " & vbCrLf & "    </div>" & vbCrLf & "    "))
            toDiv = __BuildControldivTo()
            parser.AddParsedSubObject(toDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            fromDiv = __BuildControldivFrom()
            parser.AddParsedSubObject(fromDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            scriptDiv = __BuildControldivScript()
            parser.AddParsedSubObject(scriptDiv)
            ' Trailing markup after the script div comes from the shared string resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23245, 1279, True))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first. The resource pointer must then be set before
            ' __BuildControlTree, because the tree's resource-based literals read from it while
            ' they are created.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
