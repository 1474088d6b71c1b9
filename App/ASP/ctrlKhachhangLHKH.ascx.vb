' Builds and renders a customer contact user control: a contact heading, an empty alert area, a
' form of labelled inputs (name, address, phone, mail, what to sell, property address, area,
' price, note and a check code), a company information block and two more containers. The
' constructor loads a string resource once per type. FrameworkInitialize points the control at
' that resource and then builds the control tree, with each builder method creating one control,
' storing it in an inherited field and attaching its children. Two render delegates write the
' static HTML between children and pick each child by the position its builder gave it. The outer
' delegate also emits a script that looks up the form inputs by their rendered ClientID values.
Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Extends the code-behind base class; every control built below is stored in a field inherited
    ''' from it, so the base class's code works on the same instances that get rendered.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class control_ctrlkhachhanglhkh_ascx
        Inherits store_solredex1_ctrlKhachhangLHKH

        ''' <summary>
        ''' Shared by all instances of this type; it becomes True after the first constructor has
        ''' read the string resource, so later instances skip the read.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the handle returned by ReadStringResource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and every offset and length pair given to
        ''' WriteUTF8ResourceString or CreateResourceBasedLiteralControl is read from it.
        ''' </summary>
        Private Shared __stringResource As Object

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            ' Records where this control lives in the application so the framework can resolve
            ' app-relative (~) paths for it.
            Me.AppRelativeVirtualPath = "~/control/ctrlKhachhangLHKH.ascx"
            ' Only the first construction of the type reads the resource; each later instance
            ' reuses the shared value, which FrameworkInitialize needs before it builds the tree.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Gives a typed view of the request's profile; CType throws InvalidCastException if
        ''' Context.Profile holds another profile type, and yields Nothing when it is Nothing.
        ''' </summary>
        Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False turns off automatic binding of handlers such as Page_Load by method
        ''' name, so any event handler for this control must be connected explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Shortcut to the HttpApplication instance serving the current request.
        ''' </summary>
        Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property

        ''' <summary>
        ''' Creates the heading link in aLH with its visible text as the only child; no href is set
        ''' here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlaLH() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.aLH = __ctrl
            __ctrl.ID = "aLH"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Liên hệ"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the heading box in divLH. It has no render delegate, so its three children
        ''' (opening title markup, the aLH link and the closing tag) render in the order they are
        ''' added here, and the leading line breaks only add whitespace to the output.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivLH() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divLH = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-title1")
            __ctrl.ID = "divLH"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "        " & vbTab & "<div class=""ed-title1-left""></div>" & vbLf & "            <div class=""ed-title1-title"">"))
            __parser.AddParsedSubObject(Me.__BuildControlaLH())
            __parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "      "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Creates the Alert div with an ID and no content; it renders as an empty div unless its
        ''' content or attributes are changed before render.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlAlert() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.Alert = __ctrl
            __ctrl.ID = "Alert"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Label divs follow one pattern: class ed-cont1-con1, an ID so the base class can reach
        ''' them, and the label text as one literal child. The "(*)" in a label matches the
        ''' required-field note built in __BuildControlbpntt.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivHT() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divHT = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divHT"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Họ và tên (*):"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Text boxes call ApplyStyleSheetSkin before setting Width and MaxLength, so the values
        ''' set afterwards override any the style sheet theme supplies.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtName() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtName = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtName"
            __ctrl.Width = New Unit(324.0R, UnitType.Pixel)
            ' Rendered as the input's maxlength attribute, which limits how many characters the
            ' browser lets the user type.
            __ctrl.MaxLength = 70
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden field that starts with an empty value. __RenderLienHe writes its ClientID between
        ''' two resource segments, so markup outside this class can address it by the id the browser
        ''' actually sees.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlhide() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            Me.hide = __ctrl
            ' The type attribute is also set explicitly to "hidden", on top of what
            ' HtmlInputHidden itself implies.
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.Value = ""
            __ctrl.ID = "hide"
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivDC() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divDC = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divDC"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Địa chỉ&nbsp; :"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Address box: same pattern as txtName, including the 70-character limit, but 325 px wide
        ''' instead of 324.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtAddress() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtAddress = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtAddress"
            __ctrl.Width = New Unit(325.0R, UnitType.Pixel)
            __ctrl.MaxLength = 70
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivDT() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divDT = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divDT"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Điện thoại (*):"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Phone box: from here on the text boxes use a 50-character limit.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtTel() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtTel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtTel"
            __ctrl.Width = New Unit(325.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivMail() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divMail = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divMail"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Mail :"))
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtMail() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtMail = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtMail"
            __ctrl.Width = New Unit(325.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivBanMua() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divBanMua = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divBanMua"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Muốn gửi bán (*):"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' The box for what the user wants to sell; it is one of the fields the outer script binds
        ''' (as mb).
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtMuonguiban() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtMuonguiban = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtMuonguiban"
            __ctrl.Width = New Unit(325.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivBDS() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divBDS = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divBDS"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Địa chỉ BĐS (*):"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Property address box, bound by the outer script as dc.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtDCBDS() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtDCBDS = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtDCBDS"
            __ctrl.Width = New Unit(325.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivDienTich() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divDienTich = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divDienTich"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Diện tích (*):"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Area box, bound by the outer script as dt.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtDienTich() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtDienTich = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtDienTich"
            __ctrl.Width = New Unit(325.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivGiatien() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divGiatien = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divGiatien"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Giá bán (*):"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Price box, bound by the outer script as g1.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtGiaBan() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtGiaBan = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtGiaBan"
            __ctrl.Width = New Unit(325.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivGhiChu() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divGhiChu = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divGhiChu"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Ghi chú :"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Note area. Cols 20 sets the character width, but the inline style width of 334px sets
        ''' the width actually shown; Rows gives five visible lines.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtMessage() As HtmlTextArea
            Dim __ctrl As New HtmlTextArea()
            Me.txtMessage = __ctrl
            __ctrl.ID = "txtMessage"
            __ctrl.Cols = 20
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 334px;")
            __ctrl.Rows = 5
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivMKT() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divMKT = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
            __ctrl.ID = "divMKT"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Mã kiểm tra (*):"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Check code box, 105 px wide because __RenderLienHe places it in the same ed-cont1-con2
        ''' div as the refresh button.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtK() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtK = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me.Page)
            __ctrl.ID = "txtK"
            __ctrl.Width = New Unit(105.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            Return __ctrl
        End Function

        ''' <summary>
        ''' The type attribute "button" keeps the button from submitting the form. Clicking it runs
        ''' the client function LoadCode and returns its result, and a false result cancels the
        ''' default click action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnRefrest() As HtmlInputButton
            Dim __ctrl As New HtmlInputButton()
            Me.btnRefrest = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnRefrest"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "return LoadCode()")
            __ctrl.Value = "Tạo lại mã"
            Return __ctrl
        End Function

        ''' <summary>
        ''' The inline handler returns false, cancelling the click, only when CK(this.form) returns
        ''' exactly false; in any other case the statement ends without a return value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnSend() As HtmlInputButton
            Dim __ctrl As New HtmlInputButton()
            Me.btnSend = __ctrl
            __ctrl.ID = "btnSend"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "if(CK(this.form)==false){return false;};")
            __ctrl.Value = "Chấp nhận"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Button with a fixed 59 px width and type "button"; no client handler is attached here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlReset1() As HtmlInputButton
            Dim __ctrl As New HtmlInputButton()
            Me.Reset1 = __ctrl
            __ctrl.ID = "Reset1"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 59px")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = "Làm lại"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Span holding the note that fields marked (*) must be filled in; it renders as the last
        ''' child of LienHe.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbpntt() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("span")
            Me.bpntt = __ctrl
            __ctrl.ID = "bpntt"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("(*): phải nhập thông tin"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' The order of the AddParsedSubObject calls sets the child indices 0 to 24 that
        ''' __RenderLienHe reads. For example, txtName is index 1, hide is 2, txtK is 20 and btnSend
        ''' is 22, so inserting or removing a child shifts every later index and puts the wrong
        ''' control in each slot.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLienHe() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.LienHe = __ctrl
            __ctrl.ID = "LienHe"
            Dim ctrlDivHT As HtmlGenericControl = Me.__BuildControldivHT()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(ctrlDivHT)
            __parser.AddParsedSubObject(Me.__BuildControltxtName())
            __parser.AddParsedSubObject(Me.__BuildControlhide())
            __parser.AddParsedSubObject(Me.__BuildControldivDC())
            __parser.AddParsedSubObject(Me.__BuildControltxtAddress())
            __parser.AddParsedSubObject(Me.__BuildControldivDT())
            __parser.AddParsedSubObject(Me.__BuildControltxtTel())
            __parser.AddParsedSubObject(Me.__BuildControldivMail())
            __parser.AddParsedSubObject(Me.__BuildControltxtMail())
            __parser.AddParsedSubObject(Me.__BuildControldivBanMua())
            __parser.AddParsedSubObject(Me.__BuildControltxtMuonguiban())
            __parser.AddParsedSubObject(Me.__BuildControldivBDS())
            __parser.AddParsedSubObject(Me.__BuildControltxtDCBDS())
            __parser.AddParsedSubObject(Me.__BuildControldivDienTich())
            __parser.AddParsedSubObject(Me.__BuildControltxtDienTich())
            __parser.AddParsedSubObject(Me.__BuildControldivGiatien())
            __parser.AddParsedSubObject(Me.__BuildControltxtGiaBan())
            __parser.AddParsedSubObject(Me.__BuildControldivGhiChu())
            __parser.AddParsedSubObject(Me.__BuildControltxtMessage())
            __parser.AddParsedSubObject(Me.__BuildControldivMKT())
            __parser.AddParsedSubObject(Me.__BuildControltxtK())
            __parser.AddParsedSubObject(Me.__BuildControlbtnRefrest())
            __parser.AddParsedSubObject(Me.__BuildControlbtnSend())
            __parser.AddParsedSubObject(Me.__BuildControlReset1())
            __parser.AddParsedSubObject(Me.__BuildControlbpntt())
            ' Once this delegate is set, the div no longer renders its children in sequence; only
            ' __RenderLienHe decides what is written and where.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderLienHe))
            Return __ctrl
        End Function

        ''' <summary>
        ''' parameterContainer is the LienHe div. The method opens an ed-cont1 wrapper, then writes
        ''' each label div followed by an ed-cont1-con2 div holding its input, so label and field
        ''' pairs alternate down the form.
        ''' </summary>
        Private Sub __RenderLienHe(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "      " & vbCrLf & "      <div class=""ed-cont1"">" & vbCrLf & "      " & vbTab)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "          ")
            ' The hidden field renders inside the same ed-cont1-con2 div as the name box.
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & vbCrLf & "        ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & vbCrLf & "        ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(18).RenderControl(__w)
            ' No blank line follows the note area before the check code label, unlike the pairs
            ' above.
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        ")
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
            parameterContainer.Controls(20).RenderControl(__w)
            __w.Write(vbCrLf & "          ")
            ' Refresh button (index 21) shares the check code's div.
            parameterContainer.Controls(21).RenderControl(__w)
            ' Writes the resource segment at offset 6343, length 281, then the hidden field's
            ' ClientID, then the segment at 6624, length 312. Since 6343 + 281 = 6624, the two
            ' segments sit side by side in the resource and the client id is spliced into one
            ' continuous block of markup.
            Me.WriteUTF8ResourceString(__w, 6343, 281, True)
            __w.Write(Me.hide.ClientID)
            Me.WriteUTF8ResourceString(__w, 6624, 312, True)
            ' The send button (22) comes after that block, then the reset button (23) and the
            ' required-field note (24).
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write(vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(23).RenderControl(__w)
            __w.Write(vbCrLf & "            " & vbCrLf & "            &nbsp;&nbsp; &nbsp;&nbsp;" & vbCrLf & "        ")
            parameterContainer.Controls(24).RenderControl(__w)
            ' Closes the ed-cont1-con2 div opened for the check code and the ed-cont1 wrapper
            ' opened at the start.
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "      </div>" & vbCrLf & "      ")
        End Sub

        ''' <summary>
        ''' Link holding the company information title text; no href is set here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlthongtinCTy() As HtmlAnchor
            Dim __ctrl As New HtmlAnchor()
            Me.thongtinCTy = __ctrl
            __ctrl.ID = "thongtinCTy"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Thông tin doanh nghiệp"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Heading for the company information block, built the same way as divLH but with less
        ''' leading whitespace; it renders its children in order.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlInfoTitle() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.InfoTitle = __ctrl
            __ctrl.ID = "InfoTitle"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-title1")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbTab & "<div class=""ed-title1-left""></div>" & vbCrLf & "            <div class=""ed-title1-title"">"))
            __parser.AddParsedSubObject(Me.__BuildControlthongtinCTy())
            __parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "      "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' The body of Info is a literal read from the resource at offset 6936, length 415. 6624 +
        ''' 312 = 6936, so this segment starts right after the last one __RenderLienHe writes.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlInfo() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.Info = __ctrl
            __ctrl.ID = "Info"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6936, 415, False))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Empty div with an ID; it renders with no content unless something changes it before
        ''' render.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivNoiDung() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divNoiDung = __ctrl
            __ctrl.ID = "divNoiDung"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Content comes from the resource at offset 7351 (6936 + 415), length 1064, continuing the
        ''' resource segments in order. This div renders after the client script, outside the col2
        ''' wrapper.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivCheckSubmit() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            Me.divCheckSubmit = __ctrl
            __ctrl.ID = "divCheckSubmit"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7351, 1064, False))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Adds the seven top-level children in the order __Render__control1 reads them: divLH 0,
        ''' Alert 1, LienHe 2, InfoTitle 3, Info 4, divNoiDung 5, divCheckSubmit 6.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlkhachhanglhkh_ascx)
            Dim ctrlDivLH As HtmlGenericControl = Me.__BuildControldivLH()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(ctrlDivLH)
            __parser.AddParsedSubObject(Me.__BuildControlAlert())
            __parser.AddParsedSubObject(Me.__BuildControlLienHe())
            __parser.AddParsedSubObject(Me.__BuildControlInfoTitle())
            __parser.AddParsedSubObject(Me.__BuildControlInfo())
            __parser.AddParsedSubObject(Me.__BuildControldivNoiDung())
            __parser.AddParsedSubObject(Me.__BuildControldivCheckSubmit())
            ' With this delegate set, the user control's own output comes only from
            ' __Render__control1.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Wraps children 0 to 5 in a col2 div and closes it before the script, so divCheckSubmit
        ''' (6) is written after the script and outside col2.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<div id=""col2"">" & vbCrLf & "      ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf & "      ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "      " & vbCrLf & "      ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "      " & vbCrLf & "       ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "      ")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "      " & vbCrLf & "      ")
            parameterContainer.Controls(5).RenderControl(__w)
            ' The script comes after every input it looks up has been written, so when the browser
            ' runs it during parsing, each getElementById call can find its element.
            __w.Write(vbCrLf & "      " & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "    <script type=""text/javascript"" language=""javascript"">" & vbCrLf & "    var n1=document.getElementById('")
            ' ClientID is used instead of the server ID because the naming container prefixes the
            ' rendered id; a literal "txtName" would not match whenever the control sits inside
            ' another naming container.
            __w.Write(Me.txtName.ClientID)
            __w.Write("');" & vbCrLf & "    var t1=document.getElementById('")
            __w.Write(Me.txtTel.ClientID)
            __w.Write("');" & vbCrLf & "    " & vbCrLf & "    var mb=document.getElementById('")
            __w.Write(Me.txtMuonguiban.ClientID)
            __w.Write("');" & vbCrLf & "    var dc=document.getElementById('")
            __w.Write(Me.txtDCBDS.ClientID)
            ' Each lookup is stored in a page-global variable (n1, t1, mb, dc, dt, g1, p1) that
            ' other client script on the page can read.
            __w.Write("');" & vbCrLf & "    var dt=document.getElementById('")
            __w.Write(Me.txtDienTich.ClientID)
            __w.Write("');" & vbCrLf & "    var g1=document.getElementById('")
            __w.Write(Me.txtGiaBan.ClientID)
            ' The check code box (txtK) is bound as p1; the address, mail and note fields get no
            ' variable here.
            __w.Write("');" & vbCrLf & vbCrLf & "    var p1=document.getElementById('")
            __w.Write(Me.txtK.ClientID)
            __w.Write("');" & vbCrLf & "    </script>" & vbCrLf & "    " & vbCrLf & "    ")
            parameterContainer.Controls(6).RenderControl(__w)
        End Sub

        ''' <summary>
        ''' The order matters: the base setup runs first, then the resource pointer is set, and only
        ''' then is the tree built. __BuildControlInfo and __BuildControldivCheckSubmit create
        ''' resource-based literals during the build, and the render methods read the same resource
        ''' later.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
