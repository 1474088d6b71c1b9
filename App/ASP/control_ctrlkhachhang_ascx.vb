Namespace ASP
    ''' <summary>
    ''' Builds the customer panel for ~/control/CtrlKhachHang.ascx on top of
    ''' sybenex_Control_CtrlKhachHang.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class control_ctrlkhachhang_ascx
        Inherits sybenex_Control_CtrlKhachHang

        ''' <summary>
        ''' These are shared by every instance, so the string resource is read once, by the first
        ''' instance constructed.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Relative URLs that this control resolves are based on this app-relative path, so it
            ' is assigned before any other setup.
            Me.AppRelativeVirtualPath = "~/control/CtrlKhachHang.ascx"
            If Not __initialized Then
                ' The object read here is kept unchanged and later handed to
                ' SetStringResourcePointer in FrameworkInitialize, so every instance builds its
                ' resource-based literals from this same object.
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile As System.Web.Profile.DefaultProfile
            Get
                ' The cast reads Context, so this property is usable only while a request is being
                ' handled.
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not wired by name. They need
        ''' Handles or explicit wiring to run.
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

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlaSP() As System.Web.UI.HtmlControls.HtmlAnchor
            ' Each builder follows one pattern: create the control, store it in the matching
            ' base-class field, set its ID and attributes, then add any fixed children.
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlAnchor()
            ' The base-class field is assigned before anything else, so code in the base class
            ' refers to this same instance.
            aSP = ctrl
            ' The base class and FindControl locate the anchor by this ID, and its rendered client
            ' id also carries the naming container prefix.
            ctrl.ID = "aSP"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The label is added as the anchor's only child, so it renders between the opening and
            ' closing anchor tags.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("KHÁCH HÀNG"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdName() As System.Web.UI.HtmlControls.HtmlTableCell
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")
            tdName = ctrl
            ctrl.ID = "tdName"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The label text is the cell's only child, so replacing the cell's content elsewhere
            ' would remove it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Tên đăng nhập:"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtName() As System.Web.UI.HtmlControls.HtmlTableCell
            ' Despite its name, txtName is a td cell with no children here, so it renders empty
            ' unless other code fills it.
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")
            Me.txtName = ctrl
            ' Going through IAttributeAccessor puts the style string into the raw attribute
            ' collection, so it renders exactly as written.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 323px")
            ctrl.ID = "txtName"
            ' The Align value renders as an align attribute on the cell.
            ctrl.Align = "left"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdPass() As System.Web.UI.HtmlControls.HtmlTableCell
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")
            tdPass = ctrl
            ctrl.ID = "tdPass"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Nhập mật khẩu:"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPass() As System.Web.UI.HtmlControls.HtmlInputPassword
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputPassword()
            txtPass = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "password")
            ' The password input is stored in txtPass before its ID is set, so base-class code
            ' reaches it through that field.
            ctrl.ID = "txtPass"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 320px")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdAlert() As System.Web.UI.HtmlControls.HtmlTableCell
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")
            tdAlert = ctrl
            ' The alert cell gets no children here, so it renders as an empty td until its content
            ' is set.
            ctrl.ID = "tdAlert"
            ' The alert cell spans both the label and value columns.
            ctrl.ColSpan = 2
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnEnter() As System.Web.UI.WebControls.Button
            Dim ctrl As New System.Web.UI.WebControls.Button()
            btnEnter = ctrl
            ' The theme skin is applied first so that the Text and style set below override any
            ' skin values.
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ' The ID is set after the skin is applied, so only the default skin is used; a named
            ' skin would need SkinID set before ApplyStyleSheetSkin.
            ctrl.ID = "btnEnter"
            ctrl.Text = "Chấp nhận"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 120px")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButton1() As System.Web.UI.HtmlControls.HtmlInputReset
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputReset()
            Button1 = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "reset")
            ' A reset input clears the form fields in the browser without a postback, and Value is
            ' the label shown on the button.
            ctrl.Value = "Làm lại"
            ctrl.ID = "Button1"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 96px")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivPass() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            divPass = ctrl
            ctrl.ID = "divPass"
            ' The whole login form starts hidden. Hidden controls and their children render
            ' nothing until Visible is set to True.
            ctrl.Visible = False
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", " text-align:center")
            ' Locals hold each built child so that it can be added right after the literal that
            ' opens its markup.
            Dim cellName, cellNameInput, cellPass As System.Web.UI.HtmlControls.HtmlTableCell
            Dim inputPass As System.Web.UI.HtmlControls.HtmlInputPassword
            Dim cellAlert As System.Web.UI.HtmlControls.HtmlTableCell
            Dim buttonEnter As System.Web.UI.WebControls.Button
            Dim buttonReset As System.Web.UI.HtmlControls.HtmlInputReset
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' Children are added in markup order. Rendering follows this order, so reordering
            ' these calls reorders the HTML.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <table>" & vbCrLf & "            <tr>"))
            ' Each builder also fills its base-class field as a side effect, so calling it once
            ' here is what makes tdName, txtName and the other fields non-null.
            cellName = __BuildControltdName()
            parser.AddParsedSubObject(cellName)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            cellNameInput = __BuildControltxtName()
            parser.AddParsedSubObject(cellNameInput)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "           </tr>" & vbCrLf & "            <tr>"))
            cellPass = __BuildControltdPass()
            parser.AddParsedSubObject(cellPass)
            ' The password input sits inside a td that is plain text, so this literal opens the
            ' cell and the next one closes it; the two must stay paired.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <td style=""width: 323px"">"))
            inputPass = __BuildControltxtPass()
            parser.AddParsedSubObject(inputPass)
            ' The visible attribute on this row is plain text inside a literal, so it is sent to
            ' the browser as written and does not remove the row on the server.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & "           </tr>" & vbCrLf & "           <tr visible=""false"">"))
            cellAlert = __BuildControltdAlert()
            parser.AddParsedSubObject(cellAlert)
            ' This text closes the alert row and opens the single two-column cell that holds both
            ' buttons.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</tr>" & vbCrLf & "           <tr><td colspan=""2"">" & vbCrLf & "               "))
            buttonEnter = __BuildControlbtnEnter()
            parser.AddParsedSubObject(buttonEnter)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "               &nbsp;&nbsp;" & vbCrLf & "                "))
            buttonReset = __BuildControlButton1()
            parser.AddParsedSubObject(buttonReset)
            ' The closing literal ends the table, so no server control follows the reset button
            ' inside divPass.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "           </td></tr>" & vbCrLf & "        </table>" & vbCrLf & "        "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlListKH() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            ' ListKH is filled before its content is added, so the base class can change its
            ' attributes or children after the tree is built.
            ListKH = ctrl
            ctrl.ID = "ListKH"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "clear:both; text-align:center")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The list body is a literal taken from the shared string resource. The offset and
            ' length must match that resource exactly.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8415, 3621, False))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlkhachhang_ascx)
            Dim anchorSP As System.Web.UI.HtmlControls.HtmlAnchor
            Dim divPassword, divList As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The opening markup before the anchor also comes from the string resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12036, 351, True))
            anchorSP = __BuildControlaSP()
            parser.AddParsedSubObject(anchorSP)
            ' These closing div tags match elements opened inside the resource markup, so that
            ' resource and this literal must change together.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("      </div>" & vbCrLf & "  </div>" & vbCrLf & vbCrLf & "  <div class=""category-detail"">" & vbCrLf & "        " & vbCrLf & "          "))
            divPassword = __BuildControldivPass()
            parser.AddParsedSubObject(divPassword)
            ' ctl01_DSSP is a plain HTML div. Its id is fixed text and does not follow the naming
            ' container.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <div class=""item-padding""></div>" & vbCrLf & "        " & vbCrLf & "        <div id=""ctl01_DSSP""></div>" & vbCrLf & vbCrLf & "        "))
            divList = __BuildControlListKH()
            parser.AddParsedSubObject(divList)
            ' These closing tags end the outer blocks opened in the resource markup at the start
            ' of the tree.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        " & vbCrLf & "        <div class=""item-padding""></div>       " & vbCrLf & "        " & vbCrLf & "      </div>" & vbCrLf & "    </div>" & vbCrLf & "</div>"))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the resource pointer is set before the tree
            ' is built, because both CreateResourceBasedLiteralControl calls read from that
            ' pointer.
            MyBase.FrameworkInitialize()
            ' The pointer starts at offset 0, so the offsets passed to
            ' CreateResourceBasedLiteralControl count from the start of the shared resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
