Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.IO
''' <summary>
''' Code-behind for the admin page that loads, creates and edits one product. On its first GET,
''' Page_Load reads the store id and the product, and btnEdit saves the fields through a stored
''' procedure. btnEdit also uploads a main image and a second image into the store's picture folder.
''' </summary>
Public Class store_solredex1_AdminChiTiet
    Inherits System.Web.UI.Page

    Protected WithEvents tdAler As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtCode As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtName As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtMoney As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents selMoney As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents txtFile As Global.System.Web.UI.HtmlControls.HtmlInputFile
    ''' <summary>
    ''' Holds the file name of the product's current main image, loaded from the "image" column.
    ''' After a successful upload, btnEdit deletes that old file from sFolderPic.
    ''' </summary>
    Protected WithEvents HoldPic As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtFile1 As Global.System.Web.UI.HtmlControls.HtmlInputFile
    ''' <summary>
    ''' Does the same job as HoldPic for the second image, which is loaded from the "img" column and
    ''' stored through tblimage.
    ''' </summary>
    Protected WithEvents HoldPic1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtAmount As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtQuality As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents selLanguage As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents trLanguage As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents selStylePro As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents txtSTT As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents idShortText As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents FreeTextBox2 As Global.FreeTextBoxControls.FreeTextBox
    Protected WithEvents FreeTextBox1 As Global.FreeTextBoxControls.FreeTextBox
    Protected WithEvents btnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnEdit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnRefresh As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Shared connection wrapper. SetData, NewEditImage and LogonAdmin all build commands on
    ''' cConn.Conn, and each caller opens and closes that connection around a single execution.
    ''' </summary>
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Dim ID_Products, ID_DMSP As Object
    Public Id_Global, Id_Stores As Object

    ''' <summary>
    ''' Filled by GetDataXML from layout.xml. Each value stays 0 when the row, the column or a
    ''' numeric value is missing.
    ''' </summary>
    Dim idEng, iLanguage, iSp2Cot, iNumRec, iKH As Integer
    ''' <summary>
    ''' Rebuilt on every Page_Load, so postback handlers always upload into and delete from the
    ''' current store's sanpham folder.
    ''' </summary>
    Dim sFolderPic As String

    ''' <summary>
    ''' Ends the response when there is no Session("Username"). Otherwise it late-binds the
    ''' .password and .username members of the session object and returns True only when a supplier
    ''' with those credentials owns the store whose id is Id_Stores. Id_Stores must already be set,
    ''' as Page_Load does.
    ''' </summary>
    Function LogonAdmin() As Boolean
        If Session("Username") Is Nothing Then Response.Write("<h3>Thông tin không hợp lệ.</h3>") : Response.End()
        Dim objUserExist As Object
        objUserExist = Session("Username")
        Dim strSql As String = "select * from tblsupplier as a inner join tblstores as b on a.id=b.id_supplier "
        strSql = strSql & " where  a.password=@password and a.username=@username and b.id=@id"
        Dim da As New SqlDataAdapter(strSql, cConn.Conn)
        da.SelectCommand.Parameters.AddWithValue("@password", objUserExist.password)
        da.SelectCommand.Parameters.AddWithValue("@username", objUserExist.username)
        da.SelectCommand.Parameters.AddWithValue("@id", Id_Stores)
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears the alert script that a previous postback may have left in the cell. Click
        ' handlers run after Load, so they can still set a new alert.
        tdAler.InnerHtml = ""
        If Session("admin") Is Nothing Then
            Id_Stores = 1
        Else
            Id_Stores = Session("admin")
        End If
        ' Example: if MapPath(".") is C:\site\controlA and the store is 7, this builds
        ' "C:\site\controlA/7/sanpham/". The Replace then removes "\controlA", leaving
        ' "C:\site/7/sanpham/".
        sFolderPic = Server.MapPath(".") & "/" & Id_Stores & "/sanpham/"
        sFolderPic = sFolderPic.Replace(Path.DirectorySeparatorChar & "controlA", "")
        Dim arrPath As New ArrayList
        ' Session("PathFolder") must be an ArrayList with at least two items, because item 1 is
        ' the base folder for both editors' image galleries. A missing list or a shorter list
        ' throws here.
        arrPath = CType(Session("PathFolder"), ArrayList)
        FreeTextBox1.ImageGalleryPath = arrPath.Item(1) & "/sanpham"
        FreeTextBox2.ImageGalleryPath = arrPath.Item(1) & "/sanpham"
        FreeTextBox2.Height = Unit.Pixel(150)

        ' Loading happens only when both the id and DMSP query values are present. Without them
        ' the form keeps whatever was posted.
        If Request("id") <> "" And Request("DMSP") <> "" Then
            Dim strID As String
            strID = Request("id")
            Id_Global = Request("DMSP")
            ' Loading runs only on the first request, because postbacks keep the field values
            ' through view state. A non-numeric id or DMSP stops the response with an error text.
            If Not IsPostBack Then
                If Not IsNumeric(strID) Or Not IsNumeric(Id_Global) Then
                    Response.Write("Đường dẫn trang web Chi Tiết không hợp lệ.")
                    Response.End()
                End If
                ' The product types must be listed before DataList_Select assigns
                ' selStylePro.Value, so that the stored status can match an option.
                GetListProduct()
                DataList_Select(strID)
                ' An id of 0 means a new product. CreateNewData runs after the load, so its blank
                ' values win, and it switches btnEdit into insert mode.
                If CInt(strID) = 0 Then CreateNewData()
            End If
            tdAler.InnerHtml = ""
        End If

    End Sub
    ''' <summary>
    ''' Fills selStylePro from tblProType, using Name as the text and Id_status as the value. Any
    ''' error is swallowed and leaves the list empty.
    ''' </summary>
    Sub GetListProduct()
        Try
            Dim objTypeProduct As DataSet = New Connector().getDataDS("select * from tblProType", Nothing, False)
            selStylePro.Items.Clear()
            For Each dr As DataRow In objTypeProduct.Tables(0).Rows
                selStylePro.Items.Add(New ListItem(dr("Name"), dr("Id_status")))
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The index is appended with no separator, and "solredex1" is then stripped. Example: MapPath
    ''' "C:\s\solredex1" with index 3 gives "C:\s\solredex13/layout.xml", which becomes
    ''' "C:\s\3/layout.xml".
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            Dim dtLayout, dtselProduct As DataTable
            Dim dr As DataRow()
            Dim fLayout As String
            fLayout = Server.MapPath(".") & Index & "/layout.xml"
            fLayout = fLayout.Replace("solredex1", "")
            ' Dir returns an empty string when the file does not exist, so the code falls back to
            ' a shared layout.xml in the parent path.
            If Dir(fLayout) = "" Then
                fLayout = Server.MapPath(".") & "layout.xml"
                fLayout = fLayout.Replace("solredex1", "")
            End If
            ds.ReadXml(fLayout)
            dtLayout = ds.Tables("layout")
            ' Matches the layout row by comparing the id column with the index as text. Only the
            ' first matching row is read.
            dr = dtLayout.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                iLanguage = LoadTextXML(dr, "language")
                idEng = LoadTextXML(dr, "idEng")
                iNumRec = LoadTextXML(dr, "NumRec")
                iSp2Cot = LoadTextXML(dr, "Sp2Cot")
            End If
            dtselProduct = ds.Tables("listtypeproduct")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns "OK" only when the customer's khachhang.xml exists and contains a layout row whose
    ''' id equals idGlobal. Every other outcome, including any exception, returns "not ok".
    ''' </summary>
    Function GetTextKH(ByVal Index As Integer, ByVal idGlobal As String) As String
        Try
            Dim ds As New DataSet
            Dim dtLayout As DataTable
            Dim sFKH As String = "", dr As DataRow()
            sFKH = Server.MapPath(".") & Index & "/khachhang.xml"
            sFKH = sFKH.Replace("solredex1", "")
            If (Dir(sFKH) = "") Then
                Return "not ok"
            End If
            ds.ReadXml(sFKH)
            dtLayout = ds.Tables("layout")
            dr = dtLayout.Select("id='" & idGlobal & "'")
            If dr.GetLength(0) > 0 Then
                Return "OK"
            End If
            Return "not ok"
        Catch ex As Exception
            Return "not ok"
        End Try

    End Function
    ''' <summary>
    ''' Converts the named column of the first row to an integer. A missing column, a DBNull value
    ''' or text that is not numeric yields 0.
    ''' </summary>
    Function LoadTextXML(ByVal dr As DataRow(), ByVal str As String) As Integer
        Try
            Return CInt(dr(0).Item(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Runs dvt_LoadSanPham1 for the given id and copies the first row into the form. Any failure,
    ''' such as no row or a null column, disables btnEdit. Fields assigned before the failing column
    ''' keep their new values.
    ''' </summary>
    Sub DataList_Select(ByVal Index As Integer)

        Dim iDMSP As String
        iDMSP = Index
        Dim strID, strName, strShortDes As String
        strID = "" : strName = "" : strShortDes = ""
        Dim cnn As New clsConnectKH3
        Dim da As SqlDataAdapter
        Dim ds As New DataSet
        Try
            da = New SqlDataAdapter("dvt_LoadSanPham1", cnn.Conn)
            da = cnn.AddIdParameter(da, Index)
            da.Fill(ds)
            ID_DMSP = ds.Tables(0).Rows(0)("id_Global")
            txtCode.Value = ds.Tables(0).Rows(0)("code")
            txtName.Value = ds.Tables(0).Rows(0)("Name")
            txtMoney.Value = FnKH3.SetPrice(ds.Tables(0).Rows(0)("NewPrice"), ds.Tables(0).Rows(0)("UnitPrice"))
            selMoney.Value = ds.Tables(0).Rows(0)("UnitPrice")
            txtAmount.Value = ds.Tables(0).Rows(0)("Amount")
            txtQuality.Value = ds.Tables(0).Rows(0)("Quality")
            selStylePro.Value = ds.Tables(0).Rows(0)("Status")
            txtSTT.Value = ds.Tables(0).Rows(0)("level1")
            idShortText.Value = ds.Tables(0).Rows(0)("shortdetail")
            FreeTextBox1.Text = ds.Tables(0).Rows(0)("Detail")
            FreeTextBox2.Text = ds.Tables(0).Rows(0)("ImageSalePromotion")
            HoldPic.Value = ds.Tables(0).Rows(0)("image")
            HoldPic1.Value = ds.Tables(0).Rows(0)("img")
        Catch ex As Exception
            btnEdit.Disabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Resets the form and switches btnEdit to insert mode.
    ''' </summary>
    Protected Sub btnNew_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.ServerClick
        CreateNewData()
    End Sub
    ''' <summary>
    ''' Setting ViewState("New") to "Open" makes the next btnEdit click insert a new product instead
    ''' of updating one. The method leaves txtSTT, FreeTextBox2 and the hidden image names as they
    ''' were.
    ''' </summary>
    Sub CreateNewData()
        txtCode.Value = ""
        txtName.Value = ""
        txtMoney.Value = "0"
        selMoney.Value = "VND"
        txtAmount.Value = "0"
        txtQuality.Value = "0"
        selLanguage.Value = "0"
        selStylePro.SelectedIndex = 0

        idShortText.Value = ""
        FreeTextBox1.Text = ""
        ViewState("New") = "Open"
        btnEdit.Disabled = False
    End Sub
    ''' <summary>
    ''' Clears the same fields as CreateNewData but does not touch ViewState("New") or btnEdit. The
    ''' page therefore stays in whichever insert or edit mode it had.
    ''' </summary>
    Protected Sub btnRefresh_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.ServerClick

        txtCode.Value = ""
        txtName.Value = ""
        txtMoney.Value = "0"
        selMoney.Value = "VND"
        txtAmount.Value = "0"
        txtQuality.Value = "0"
        selLanguage.Value = "0"
        selStylePro.Value = "0"

        idShortText.Value = ""
        FreeTextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Builds the dvt_AddEditProduct command, where id 0 means insert and any other value is the
    ''' product to update. The caller opens the connection and executes the command. OldPrice,
    ''' SalePromotion and enable are always 0, and DateCreate is the current time.
    ''' </summary>
    Function SetData(ByVal id As Integer, ByVal sPic As String) As SqlCommand
        Dim cmd As New SqlCommand("dvt_AddEditProduct", cConn.Conn)
        cmd.CommandType = CommandType.StoredProcedure
        Dim param As SqlParameter
        param = New SqlParameter("@id", SqlDbType.Int)
        param.Value = id
        cmd.Parameters.Add(param)

        param = New SqlParameter("@id_global", SqlDbType.Int)
        param.Value = Id_Global
        cmd.Parameters.Add(param)

        param = New SqlParameter("@OldPrice", SqlDbType.Money)
        param.Value = 0
        cmd.Parameters.Add(param)
        param = New SqlParameter("@NewPrice", SqlDbType.Money)
        ' For VND, dots are thousand separators and are removed. For other currencies, commas
        ' become dots first. Example: VND "1.250.000" becomes "1250000", with no dot left.
        Dim price As String = txtMoney.Value
        If selMoney.Value = "VND" Then
            price = price.Replace(".", "")
        Else
            price = price.Replace(",", ".")
        End If
        ' Every dot before the last one is dropped. A four-character tail (a dot plus three
        ' digits) is read as a thousands group, not decimals. Example: "12,500" becomes "12.500"
        ' and then "12500", while "1,250.50" becomes "1.250.50" and then "1250.50".
        Dim chiso As Integer = price.LastIndexOf(".")
        Dim ketqua As String = ""
        ' A dot at position 0 gives chiso = 0, so a value such as ".5" is kept unchanged.
        If chiso > 0 Then
            For j As Integer = 0 To chiso - 1
                If Not price.Substring(j, 1) = "." Then
                    ketqua &= price.Substring(j, 1)
                End If
            Next
            If price.Substring(chiso, price.Length - chiso).Length = 4 Then
                price = price.Substring(chiso, price.Length - chiso)
                price = price.Substring(1, 3)
                ketqua &= price
            Else
                ketqua &= price.Substring(chiso, price.Length - chiso)
            End If
        Else
            ketqua = price
        End If
        ' A price that is still not numeric after normalising is stored as 0, not rejected.
        If IsNumeric(ketqua) Then
            param.Value = ketqua
        Else
            param.Value = 0
        End If
        cmd.Parameters.Add(param)

        param = New SqlParameter("@Amount", SqlDbType.Int)
        param.Value = clsConnectKH3.CheckNum(txtAmount)
        cmd.Parameters.Add(param)

        param = New SqlParameter("@Quality", SqlDbType.Int)
        param.Value = clsConnectKH3.CheckNum(txtQuality)
        cmd.Parameters.Add(param)

        param = New SqlParameter("@SalePromotion", SqlDbType.Money)
        param.Value = 0
        cmd.Parameters.Add(param)

        param = New SqlParameter("@Name", SqlDbType.NVarChar)
        param.Value = clsConnectKH3.CheckText(txtName)
        cmd.Parameters.Add(param)

        param = New SqlParameter("@Detail", SqlDbType.NText)
        ' An editor text of "n/a", in any letter case, is stored as an empty detail.
        If Not FreeTextBox1.Text.ToLower() = "n/a" Then
            param.Value = FreeTextBox1.Text
        Else
            param.Value = ""
        End If

        cmd.Parameters.Add(param)

        param = New SqlParameter("@Image", SqlDbType.NVarChar)
        param.Value = sPic
        cmd.Parameters.Add(param)

        param = New SqlParameter("@Code", SqlDbType.NVarChar)
        param.Value = clsConnectKH3.CheckText(txtCode)
        cmd.Parameters.Add(param)

        param = New SqlParameter("@UnitPrice", SqlDbType.NVarChar)
        param.Value = selMoney.Value
        cmd.Parameters.Add(param)
        param = New SqlParameter("@ImageSalePromotion", SqlDbType.NText)
        param.Value = FreeTextBox2.Text
        cmd.Parameters.Add(param)
        param = New SqlParameter("@DateCreate", SqlDbType.DateTime)
        param.Value = Date.Now
        cmd.Parameters.Add(param)
        param = New SqlParameter("@ShortDetail", SqlDbType.NText)
        If clsConnectKH3.CheckText(idShortText).ToLower = "n/a" Then
            param.Value = ""
        Else
            param.Value = clsConnectKH3.CheckText(idShortText)
        End If

        cmd.Parameters.Add(param)

        param = New SqlParameter("@level1", SqlDbType.Int)
        param.Value = clsConnectKH3.CheckNum(txtSTT)
        cmd.Parameters.Add(param)

        param = New SqlParameter("@Status", SqlDbType.Int)
        ' The selected product type's Id_status value is passed as text, and SqlClient converts it
        ' to Int when the command runs.
        param.Value = selStylePro.Value
        cmd.Parameters.Add(param)
        param = New SqlParameter("@enable", SqlDbType.Int)
        param.Value = 0
        cmd.Parameters.Add(param)

        Return cmd
    End Function
    ''' <summary>
    ''' With id 0, the method inserts a tblimage row for the highest product id, so it must run
    ''' right after the insert in btnEdit. With any other id, it updates both image columns unless
    ''' sPic is "N/A", which runs no SQL and still returns "OK". Any error returns a failure
    ''' message.
    ''' </summary>
    Function NewEditImage(ByVal id As Integer, ByVal sPic As String) As String
        Try
            Dim strSQL As String = ""
            If id = 0 Then
                strSQL = "declare @temp int "
                strSQL &= " select @temp=max(id) from tblproduct "
                strSQL &= " insert into tblimage values(@temp,@sPic,@sPic,0)"
            Else
                If Not sPic = "N/A" Then
                    strSQL = "update tblimage set images=@sPic,imagel=@sPic where id_product=" & id
                End If
            End If
            If Not strSQL = "" Then
                Dim cmd As New SqlCommand(strSQL, cConn.Conn)
                cmd.Parameters.AddWithValue("@sPic", sPic)
                cmd.Connection.Open()
                Try
                    cmd.ExecuteNonQuery()
                Finally
                    cmd.Connection.Close()
                End Try
            End If

            Return "OK"
        Catch ex As Exception
            Dim s As String = ex.Message
            Return "Cập nhật hình không hoàn tất"
        End Try
    End Function
    ''' <summary>
    ''' Returns the full path of sName only when it resolves inside sFolder, and otherwise returns
    ''' Nothing, including when GetFullPath throws. Example: "a.jpg" in C:\s\7\sanpham resolves
    ''' inside and is returned, while "..\x.jpg" resolves to C:\s\7\x.jpg and gives Nothing.
    ''' </summary>
    Private Function PathInFolder(ByVal sFolder As String, ByVal sName As String) As String
        Try
            Dim sBase As String = Path.GetFullPath(sFolder)
            ' Adding the trailing separator stops a sibling folder such as "sanpham2" from passing
            ' the StartsWith prefix check.
            If Not sBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then sBase &= Path.DirectorySeparatorChar
            Dim sFull As String = Path.GetFullPath(Path.Combine(sBase, sName))
            If sFull.StartsWith(sBase, StringComparison.OrdinalIgnoreCase) Then Return sFull
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' The main image is uploaded before any database change. UploadPic returns "ok*name" on
    ''' success, and any other result is shown as an alert and stops the save. The code treats a
    ''' name of "N/A" as meaning no new picture.
    ''' </summary>
    Protected Sub btnEdit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.ServerClick
        Try
            Dim cmd As New SqlCommand
            Dim sTemp As String
            Dim sPic() As String
            sTemp = FnKH3.UploadPic(txtFile, sFolderPic, 5, True)
            sPic = sTemp.Split("*")
            If sPic(0).Equals("ok") Then
                tdAler.InnerHtml = ""
            Else
                tdAler.InnerHtml = "<script>alert('" & sTemp & "')</script>"
                Exit Sub
            End If


            ' ViewState("New") chooses the action. "Open" inserts. An unset value equals "" under
            ' VB string comparison, so it updates. "create", which follows an earlier insert, only
            ' asks the user to reselect the category.
            If ViewState("New") = "Open" Then
                cmd = SetData(0, sPic(1))
                ' The state is changed before execution, so a second click cannot insert the same
                ' product again, even if this insert throws.
                ViewState("New") = "create"
                cmd.Connection.Open()
                Try
                    cmd.ExecuteNonQuery()
                Finally
                    cmd.Connection.Close()
                End Try

                HoldPic.Value = sPic(1)

                ' The second image is linked only after the product row exists, because
                ' NewEditImage(0) attaches it to the highest product id.
                sTemp = FnKH3.UploadPic(txtFile1, sFolderPic, 5, True)
                sPic = sTemp.Split("*")
                If sPic(0).Equals("ok") Then
                    sTemp = NewEditImage(0, sPic(1))
                Else
                    tdAler.InnerHtml = "<script>alert('" & sTemp & "')</script>"
                    Exit Sub
                End If
                If Not sTemp.Equals("OK") Then
                    tdAler.InnerHtml = "<script>alert('" & sTemp & ".')</script>"
                    Exit Sub
                End If

                btnEdit.Disabled = True
                tdAler.InnerHtml = "<script>alert('Thêm mới thông tin hoàn tất.')</script>"
            ElseIf ViewState("New") = "" Then
                ' The query id is implicitly converted to Integer. A non-numeric id throws and
                ' ends in the generic alert.
                cmd = SetData(Request("id"), sPic(1))
                cmd.Connection.Open()
                Try
                    cmd.ExecuteNonQuery()
                Finally
                    cmd.Connection.Close()
                End Try
                ' The old main image file is removed only when a new file was uploaded and a real
                ' old name is known. PathInFolder keeps the deletion inside sFolderPic.
                If Not sPic(1).Equals("N/A") And HoldPic.Value.Length > 0 And Not HoldPic.Value.Equals("N/A") Then
                    Dim sOldPic As String = PathInFolder(sFolderPic, HoldPic.Value)
                    If sOldPic IsNot Nothing AndAlso File.Exists(sOldPic) Then
                        File.Delete(sOldPic)
                    End If

                End If
                ' The hidden field takes the new name even when it is "N/A", and the next save
                ' relies on that name for deletion.
                HoldPic.Value = sPic(1)

                ' Xử lý để cập nhật hình cho ảnh sản phẩm
                sTemp = FnKH3.UploadPic(txtFile1, sFolderPic, 5, True)
                sPic = sTemp.Split("*")
                If sPic(0).Equals("ok") Then
                    ' The tblimage row is updated first, and only then is the previous
                    ' second-image file deleted under the same rules as the main image.
                    sTemp = NewEditImage(Request("id"), sPic(1))
                    If Not sPic(1).Equals("N/A") And HoldPic1.Value.Length > 0 And Not HoldPic1.Value.Equals("N/A") Then
                        Dim sOldPic1 As String = PathInFolder(sFolderPic, HoldPic1.Value)
                        If sOldPic1 IsNot Nothing AndAlso File.Exists(sOldPic1) Then
                            File.Delete(sOldPic1)
                        End If
                    End If
                Else
                    tdAler.InnerHtml = "<script>alert('" & sTemp & "')</script>"
                    Exit Sub
                End If

                If Not sTemp.Equals("OK") Then
                    tdAler.InnerHtml = "<script>alert('" & sTemp & ".')</script>"
                    Exit Sub
                End If

                tdAler.InnerHtml = "<script>alert('Chỉnh sửa thông tin hoàn tất.')</script>"

            Else
                tdAler.InnerHtml = "<script>alert('Bạn hãy chọn lại danh mục sản phẩm để cập nhật thông tin.')</script>"
            End If
        Catch ex As Exception
            ' Any exception in the save flow shows a single generic invalid-information alert.
            ' Database changes made before the exception are not undone.
            tdAler.InnerHtml = "<script>alert('thông tin không hợp lệ.')</script>"
        End Try
    End Sub
End Class
