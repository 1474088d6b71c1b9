Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class control_ctrllienhekh_ascx
    Inherits store_solredex1_ctrlLienHeKH

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/control/ctrlLienHeKH.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlaLH() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        aLH = ctrl
        ctrl.ID = "aLH"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Liên hệ"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlAlert() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Alert = ctrl
        ctrl.ID = "Alert"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlht() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        ht = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "ht"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Họ và tên (*):"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtName() As TextBox
        Dim ctrl As TextBox = New TextBox()
        txtName = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "txtName"
        ctrl.Width = New Unit(324.0R, UnitType.Pixel)
        ctrl.MaxLength = 70
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhide() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hide = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Value = ""
        ctrl.ID = "hide"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldc() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        dc = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "dc"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Địa chỉ liên hệ (*) :"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtAddress() As TextBox
        Dim ctrl As TextBox = New TextBox()
        txtAddress = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "txtAddress"
        ctrl.Width = New Unit(325.0R, UnitType.Pixel)
        ctrl.MaxLength = 70
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldt() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        dt = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "dt"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Điện thoại bàn (*):"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtTel() As TextBox
        Dim ctrl As TextBox = New TextBox()
        txtTel = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "txtTel"
        ctrl.Width = New Unit(165.0R, UnitType.Pixel)
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldtdd() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        dtdd = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "dtdd"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Điện thoại di động :"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtCellphone() As TextBox
        Dim ctrl As TextBox = New TextBox()
        txtCellphone = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "txtCellphone"
        ctrl.Width = New Unit(165.0R, UnitType.Pixel)
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivFax() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divFax = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "divFax"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Fax :"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtFax() As TextBox
        Dim ctrl As TextBox = New TextBox()
        txtFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "txtFax"
        ctrl.Width = New Unit(165.0R, UnitType.Pixel)
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivMail() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divMail = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "divMail"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Mail :"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtMail() As TextBox
        Dim ctrl As TextBox = New TextBox()
        txtMail = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "txtMail"
        ctrl.Width = New Unit(165.0R, UnitType.Pixel)
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlndlh() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        ndlh = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "ndlh"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Nội dung liên hệ (*):"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtMessage() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txtMessage = ctrl
        ctrl.ID = "txtMessage"
        ctrl.Cols = 20
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 334px;")
        ctrl.Rows = 10
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivImg() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divImg = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "divImg"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Chọn tập tin:"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlFile1() As HtmlInputFile
        Dim ctrl As HtmlInputFile = New HtmlInputFile()
        File1 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "file")
        ctrl.ID = "File1"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 334px")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivImg1() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divImg1 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "divImg1"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Chọn tập tin:"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlFile2() As HtmlInputFile
        Dim ctrl As HtmlInputFile = New HtmlInputFile()
        File2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "file")
        ctrl.ID = "File2"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 334px")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivImg2() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divImg2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "divImg2"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Chọn tập tin:"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlFile3() As HtmlInputFile
        Dim ctrl As HtmlInputFile = New HtmlInputFile()
        File3 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "file")
        ctrl.ID = "File3"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 334px")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivUpload() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divUpload = ctrl
        ctrl.ID = "divUpload"
        ctrl.Visible = False
        Dim divImgCtrl As HtmlGenericControl
        Dim file1Ctrl As HtmlInputFile
        Dim divImg1Ctrl As HtmlGenericControl
        Dim file2Ctrl As HtmlInputFile
        Dim divImg2Ctrl As HtmlGenericControl
        Dim file3Ctrl As HtmlInputFile
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        divImgCtrl = __BuildControldivImg()
        parser.AddParsedSubObject(divImgCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""ed-cont1-con2"">" & vbCrLf & "              "))
        file1Ctrl = __BuildControlFile1()
        parser.AddParsedSubObject(file1Ctrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "           " & vbCrLf & "           "))
        divImg1Ctrl = __BuildControldivImg1()
        parser.AddParsedSubObject(divImg1Ctrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""ed-cont1-con2"">" & vbCrLf & "              "))
        file2Ctrl = __BuildControlFile2()
        parser.AddParsedSubObject(file2Ctrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "            " & vbCrLf & "            "))
        divImg2Ctrl = __BuildControldivImg2()
        parser.AddParsedSubObject(divImg2Ctrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""ed-cont1-con2"">" & vbCrLf & "              "))
        file3Ctrl = __BuildControlFile3()
        parser.AddParsedSubObject(file3Ctrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              <span>( Dung lượng tập tin upload tối đa 2Mb)</span>" & vbCrLf & "            </div>" & vbCrLf & "        "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlmkt() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        mkt = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ed-cont1-con1")
        ctrl.ID = "mkt"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Mã kiểm tra (*):"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtK() As TextBox
        Dim ctrl As TextBox = New TextBox()
        txtK = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "txtK"
        ctrl.Width = New Unit(105.0R, UnitType.Pixel)
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnRefrest() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnRefrest = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnRefrest"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "return LoadCode()")
        ctrl.Value = "Tạo lại mã"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnSend() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnSend = ctrl
        ctrl.ID = "btnSend"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "if(CK(this.form)==false){return false;};")
        ctrl.Value = "Chấp nhận"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlReset1() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Reset1 = ctrl
        ctrl.ID = "Reset1"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 59px")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "Làm lại"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlaEnter() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        aEnter = ctrl
        ctrl.ID = "aEnter"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("(*): phải nhập thông tin"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLienHe() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        LienHe = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "intro-cont")
        ctrl.ID = "LienHe"
        Dim htCtrl As HtmlGenericControl = __BuildControlht()
        Dim divFaxCtrl As HtmlGenericControl
        Dim txtFaxCtrl As TextBox
        Dim divMailCtrl As HtmlGenericControl
        Dim txtMailCtrl As TextBox
        Dim ndlhCtrl As HtmlGenericControl
        Dim txtMessageCtrl As HtmlTextArea
        Dim divUploadCtrl, mktCtrl As HtmlGenericControl
        Dim txtKCtrl As TextBox
        Dim btnRefrestCtrl As HtmlInputButton
        Dim txtNameCtrl As TextBox
        Dim btnSendCtrl, reset1Ctrl As HtmlInputButton
        Dim aEnterCtrl As HtmlAnchor
        Dim hideCtrl As HtmlInputHidden
        Dim dcCtrl As HtmlGenericControl
        Dim txtAddressCtrl As TextBox
        Dim dtCtrl As HtmlGenericControl
        Dim txtTelCtrl As TextBox
        Dim dtddCtrl As HtmlGenericControl
        Dim txtCellphoneCtrl As TextBox
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(htCtrl)
        txtNameCtrl = __BuildControltxtName()
        parser.AddParsedSubObject(txtNameCtrl)
        hideCtrl = __BuildControlhide()
        parser.AddParsedSubObject(hideCtrl)
        dcCtrl = __BuildControldc()
        parser.AddParsedSubObject(dcCtrl)
        txtAddressCtrl = __BuildControltxtAddress()
        parser.AddParsedSubObject(txtAddressCtrl)
        dtCtrl = __BuildControldt()
        parser.AddParsedSubObject(dtCtrl)
        txtTelCtrl = __BuildControltxtTel()
        parser.AddParsedSubObject(txtTelCtrl)
        dtddCtrl = __BuildControldtdd()
        parser.AddParsedSubObject(dtddCtrl)
        txtCellphoneCtrl = __BuildControltxtCellphone()
        parser.AddParsedSubObject(txtCellphoneCtrl)
        divFaxCtrl = __BuildControldivFax()
        parser.AddParsedSubObject(divFaxCtrl)
        txtFaxCtrl = __BuildControltxtFax()
        parser.AddParsedSubObject(txtFaxCtrl)
        divMailCtrl = __BuildControldivMail()
        parser.AddParsedSubObject(divMailCtrl)
        txtMailCtrl = __BuildControltxtMail()
        parser.AddParsedSubObject(txtMailCtrl)
        ndlhCtrl = __BuildControlndlh()
        parser.AddParsedSubObject(ndlhCtrl)
        txtMessageCtrl = __BuildControltxtMessage()
        parser.AddParsedSubObject(txtMessageCtrl)
        divUploadCtrl = __BuildControldivUpload()
        parser.AddParsedSubObject(divUploadCtrl)
        mktCtrl = __BuildControlmkt()
        parser.AddParsedSubObject(mktCtrl)
        txtKCtrl = __BuildControltxtK()
        parser.AddParsedSubObject(txtKCtrl)
        btnRefrestCtrl = __BuildControlbtnRefrest()
        parser.AddParsedSubObject(btnRefrestCtrl)
        btnSendCtrl = __BuildControlbtnSend()
        parser.AddParsedSubObject(btnSendCtrl)
        reset1Ctrl = __BuildControlReset1()
        parser.AddParsedSubObject(reset1Ctrl)
        aEnterCtrl = __BuildControlaEnter()
        parser.AddParsedSubObject(aEnterCtrl)
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderLienHe))
        Return ctrl
    End Function

    Private Sub __RenderLienHe(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(" " & vbCrLf & "            ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "          ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "        ")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "        ")
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "        ")
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "         ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        ")
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & vbCrLf & "        ")
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & "        " & vbCrLf & "        ")
        parameterContainer.Controls(16).RenderControl(__w)
        __w.Write(vbCrLf & "        <div class=""ed-cont1-con2"">" & vbCrLf & "          ")
        parameterContainer.Controls(17).RenderControl(__w)
        __w.Write(vbCrLf & "          ")
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write(vbCrLf & "    " & vbCrLf & "        <img alt="""" id=""securCode"" name=""securCode"" src="""" />" & vbCrLf & "        " & vbCrLf & "        <script type=""text/javascript"" language=""javascript"">" & vbCrLf & "            function LoadCode(){ " & vbCrLf & "            var hide=Math.random();" & vbCrLf & "            document.getElementById('")
        __w.Write(hide.ClientID)
        Me.WriteUTF8ResourceString(__w, 18599, 300, True)
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write(vbCrLf & "        " & vbCrLf & "        ")
        parameterContainer.Controls(20).RenderControl(__w)
        __w.Write(vbCrLf & "            " & vbCrLf & "            &nbsp;&nbsp; " & vbCrLf & "        ")
        parameterContainer.Controls(21).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "        ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlthongtinCTy() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        thongtinCTy = ctrl
        ctrl.ID = "thongtinCTy"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Thông tin liên hệ"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlInfoTitle() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        InfoTitle = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "intro-title1")
        ctrl.ID = "InfoTitle"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top:5px")
        Dim thongtinCTyCtrl As HtmlAnchor
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
        thongtinCTyCtrl = __BuildControlthongtinCTy()
        parser.AddParsedSubObject(thongtinCTyCtrl)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlInfo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Info = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "intro-cont")
        ctrl.ID = "Info"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "            " & vbCrLf & "        "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivScript() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divScript = ctrl
        ctrl.ID = "divScript"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18899, 1294, False))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As control_ctrllienhekh_ascx)
        Dim aLHCtrl As HtmlAnchor = __BuildControlaLH()
        Dim alertCtrl, lienHeCtrl, infoTitleCtrl, infoCtrl, divScriptCtrl As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(aLHCtrl)
        alertCtrl = __BuildControlAlert()
        parser.AddParsedSubObject(alertCtrl)
        lienHeCtrl = __BuildControlLienHe()
        parser.AddParsedSubObject(lienHeCtrl)
        infoTitleCtrl = __BuildControlInfoTitle()
        parser.AddParsedSubObject(infoTitleCtrl)
        infoCtrl = __BuildControlInfo()
        parser.AddParsedSubObject(infoCtrl)
        divScriptCtrl = __BuildControldivScript()
        parser.AddParsedSubObject(divScriptCtrl)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1' >" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "            ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("</div>" & vbLf & "        </div>" & vbCrLf & "        ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "    " & vbTab)
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "        " & vbCrLf & "         ")
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "    " & vbCrLf & "    " & vbTab)
        parameterContainer.Controls(4).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 20193, 261, True)
        __w.Write(txtName.ClientID)
        __w.Write("');" & vbCrLf & "    var a1 = document.getElementById('")
        __w.Write(txtAddress.ClientID)
        __w.Write("');" & vbCrLf & "    var t1 = document.getElementById('")
        __w.Write(txtTel.ClientID)
        __w.Write("');" & vbCrLf & "    var m1 = document.getElementById('")
        __w.Write(txtMessage.ClientID)
        __w.Write("');" & vbCrLf & "    var p1 = document.getElementById('")
        __w.Write(txtK.ClientID)
        __w.Write("');" & vbCrLf & vbCrLf & "    var c1 = document.getElementById('")
        __w.Write(txtCellphone.ClientID)
        __w.Write("');" & vbCrLf & "    var f1 = document.getElementById('")
        __w.Write(txtFax.ClientID)
        __w.Write("');" & vbCrLf & "    var e1 = document.getElementById('")
        __w.Write(txtMail.ClientID)
        __w.Write("');" & vbCrLf & "</script>" & vbCrLf & "    ")
        parameterContainer.Controls(5).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 20454, 1273, True)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
    End Sub
End Class
End Namespace
