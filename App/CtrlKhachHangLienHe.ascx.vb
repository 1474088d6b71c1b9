' Lists the tblBDS records whose status equals the numeric KH query value, newest first, in a
' DataList that is paged in memory. It also handles editing and deleting those records. Page_Load
' binds page 1 on the first request. Each later event (page change, edit, cancel, update, delete)
' rebinds through GetDanhSachKH, which refills the DataList and rebuilds the page dropdown via
' AddCountPage. Id_Stores is read from Session on every load, so it is set before any event
' handler runs.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Util
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FnKH3

Partial Public Class ControlA_CtrlKhachHangLienHe
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Shared connection wrapper used only by ExcuteSQL and GetData; the other data calls go
    ''' through a new Connector each time.
    ''' </summary>
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Public idData As Integer = 0
    ''' <summary>
    ''' Page size used by every rebind; 15 records per DataList page.
    ''' </summary>
    Public iRow As Integer = 15
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears any message left from the previous postback before handlers may write a new one.
        Alert.InnerHtml = ""
        Id_Stores = Session("admin")
        ' Later requests do not rebind here; each event handler rebinds itself after changing
        ' state.
        If Not IsPostBack Then
            GetDanhSachKH(Id_Stores, 1, iRow)
            ' A KH value outside 1 to 4 leaves the title text as it is in the markup.
            If CheckNumQ(Request("KH")) = 1 Then
                ltrTitle.Text = "Gửi bán"
            ElseIf CheckNumQ(Request("KH")) = 2 Then
                ltrTitle.Text = "Tìm mua"
            ElseIf CheckNumQ(Request("KH")) = 3 Then
                ltrTitle.Text = "Cần thuê"
            ElseIf CheckNumQ(Request("KH")) = 4 Then
                ltrTitle.Text = "Cho thuê"
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns strTr1, which stays empty on success; failures are reported only through Alert and
    ''' an empty return.
    ''' </summary>
    Function GetDanhSachKH(ByVal Index As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer) As String
        Try

            Dim ds As DataSet = New DataSet
            Dim strSQL As String = "select * from tblBDS where status="
            ' The KH value both selects the rows and chooses the labels used for each row's detail
            ' text below.
            strSQL = strSQL & CheckNumQ(Request("KH")).ToString & " order by id desc"
            Dim strLink As String
            ds = New Connector().getDataDS(strSQL, Nothing, False)
            Dim dt As DataTable = ds.Tables(0)
            div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count
            Dim count As Integer = 0
            Dim strTr1 As String = ""
            Dim iCount As Integer = 0
            div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count
            ' Flattened copy of the current page only; txt5 to txt9 are merged into the single
            ' txt56789 HTML column.
            Dim dtTemp As New DataTable
            dtTemp.Columns.Add(New DataColumn("id", GetType(String)))
            dtTemp.Columns.Add(New DataColumn("txt1", GetType(String)))
            dtTemp.Columns.Add(New DataColumn("txt2", GetType(String)))
            dtTemp.Columns.Add(New DataColumn("txt3", GetType(String)))
            dtTemp.Columns.Add(New DataColumn("txt4", GetType(String)))
            dtTemp.Columns.Add(New DataColumn("txt56789", GetType(String)))
            dtTemp.Columns.Add(New DataColumn("datecreate", GetType(String)))

            ' Declared outside the loop, so it stays empty for a KH value outside 1 to 4.
            Dim strEn As String = ""
            For Each r As DataRow In dt.Rows
                'Start lấy số dòng 
                Dim iMin As Integer = iSelect * iPagesize
                ' Keeps zero-based positions from iMin minus iPagesize up to but not including
                ' iMin; with iSelect 2 and size 15 that is positions 15 to 29.
                If count >= iMin - iPagesize And count < iMin Then


                    Dim rNew As DataRow = dtTemp.NewRow
                    rNew(0) = r("id")
                    rNew(1) = r("txt1")
                    rNew(2) = r("txt2")
                    rNew(3) = r("txt3")
                    rNew(4) = r("txt4")
                    If CheckNumQ(Request("KH")) = 1 Then
                        strEn = "<b>Muốn gửi bán:</b> " & HttpUtility.HtmlEncode(r("txt5").ToString) & "<br>"
                        strEn = strEn & "<b>Địa chỉ BĐS:</b> " & HttpUtility.HtmlEncode(r("txt6").ToString) & "<br>"
                        strEn = strEn & "<b>Diện tích:</b> " & HttpUtility.HtmlEncode(r("txt7").ToString) & "<br>"
                        strEn = strEn & "<b>Giá bán:</b> " & HttpUtility.HtmlEncode(r("txt8").ToString) & "<br>"
                        ' Encoding runs before the carriage returns become <br>, so the inserted
                        ' tags survive while user text stays escaped.
                        strEn = strEn & "<b>Ghi chú:</b> " & HttpUtility.HtmlEncode(r("txt9").ToString).Replace(vbCr, "<br>")
                    ElseIf CheckNumQ(Request("KH")) = 2 Then
                        strEn = "<b>Cần tìm mua:</b> " & HttpUtility.HtmlEncode(r("txt5").ToString) & "<br>"
                        strEn = strEn & "<b>Địa chỉ BĐS:</b> " & HttpUtility.HtmlEncode(r("txt6").ToString) & "<br>"
                        strEn = strEn & "<b>Diện tích:</b> " & HttpUtility.HtmlEncode(r("txt7").ToString) & "<br>"
                        strEn = strEn & "<b>Tổng giá trị:</b> " & HttpUtility.HtmlEncode(r("txt8").ToString) & "<br>"
                        strEn = strEn & "<b>Ghi chú:</b> " & HttpUtility.HtmlEncode(r("txt9").ToString).Replace(vbCr, "<br>")
                    ElseIf CheckNumQ(Request("KH")) = 3 Then
                        strEn = "<b>Cần thuê:</b> " & HttpUtility.HtmlEncode(r("txt5").ToString) & "<br>"
                        strEn = strEn & "<b>Địa chỉ BĐS:</b> " & HttpUtility.HtmlEncode(r("txt6").ToString) & "<br>"
                        strEn = strEn & "<b>Diện tích:</b> " & HttpUtility.HtmlEncode(r("txt7").ToString) & "<br>"
                        strEn = strEn & "<b>Giá thuê:</b> " & HttpUtility.HtmlEncode(r("txt8").ToString) & "<br>"
                        strEn = strEn & "<b>Ghi chú:</b> " & HttpUtility.HtmlEncode(r("txt9").ToString).Replace(vbCr, "<br>")
                    ElseIf CheckNumQ(Request("KH")) = 4 Then
                        strEn = "<b>Muốn gửi cho thuê:</b> " & HttpUtility.HtmlEncode(r("txt5").ToString) & "<br>"
                        strEn = strEn & "<b>Địa chỉ BĐS:</b> " & HttpUtility.HtmlEncode(r("txt6").ToString) & "<br>"
                        strEn = strEn & "<b>Diện tích:</b> " & HttpUtility.HtmlEncode(r("txt7").ToString) & "<br>"
                        strEn = strEn & "<b>Giá cho thuê:</b> " & HttpUtility.HtmlEncode(r("txt8").ToString) & "<br>"
                        strEn = strEn & "<b>Ghi chú:</b> " & HttpUtility.HtmlEncode(r("txt9").ToString).Replace(vbCr, "<br>")
                    End If
                    rNew(5) = strEn
                    rNew(6) = r("datecreate")
                    dtTemp.Rows.Add(rNew)
                End If
                count = count + 1
            Next
            Dim myDataView As ICollection
            myDataView = New DataView(dtTemp)
            DataList1.DataSource = myDataView
            DataList1.DataBind()
            ' iSelect is 1-based, while the dropdown index is 0-based, hence the minus one.
            AddCountPage(dt.Rows.Count, iSelect - 1, iPagesize)
            Return strTr1
        Catch ex As Exception
            Alert.InnerHtml = "Tải danh sách không hoàn tất."
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The selected item's text is the 1-based page number.
    ''' </summary>
    Protected Sub select2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles select2.SelectedIndexChanged
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub
    ''' <summary>
    ''' Rebuilds the page dropdown from the total row count. With zero rows the list stays empty and
    ''' no selection is made.
    ''' </summary>
    Sub AddCountPage(ByVal iCount As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer)
        select2.Items.Clear()
        If iCount > 0 Then
            If iCount <= iPagesize Then
                select2.Items.Add(1)
            Else
                ' Rounds up: 31 rows at 15 per page gives 31 \ 15 + 1 = 3 pages, while 30 rows
                ' gives exactly 2.
                If iCount Mod iPagesize > 0 Then
                    iCount = iCount \ iPagesize + 1
                Else
                    iCount = iCount \ iPagesize
                End If
                For i As Integer = 0 To iCount - 1
                    select2.Items.Add((i + 1).ToString)
                Next

            End If
            select2.SelectedIndex = iSelect
        End If
    End Sub
    ''' <summary>
    ''' The new EditItemIndex only takes effect when the list is bound again, so each command
    ''' handler rebinds the current page.
    ''' </summary>
    Sub Edit_Command(sender As Object, e As DataListCommandEventArgs)
        DataList1.EditItemIndex = e.Item.ItemIndex
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub
    Sub Cancel_Command(sender As Object, e As DataListCommandEventArgs)
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub
    Sub Update_Command(sender As Object, e As DataListCommandEventArgs)
        Dim id As String
        ' The DataKeys value is an Object; it is held as String here and converted to Integer when
        ' passed to EditTextXML.
        id = DataList1.DataKeys(e.Item.ItemIndex)
        Dim txt As TextBox = CType(e.Item.FindControl("stt"), TextBox)
        Dim sSTT As String = txt.Text
        ' Validation stops at the first failure, and the list stays in edit mode so the user can
        ' correct the input.
        If Not IsNumeric(sSTT) Then
            Alert.InnerHtml = "Chưa nhập STT để sắp xếp ."
            Exit Sub
        End If

        txt = CType(e.Item.FindControl("name"), TextBox)
        Dim sName As String = txt.Text
        If sName.Length <= 0 Then
            Alert.InnerHtml = "<script>alert('Chưa nhập tên.')</script>"
            Exit Sub
        End If
        ' Callers compare against the exact lowercase "ok"; any other return counts as a failure.
        If EditTextXML(id, sName, sSTT) <> "ok" Then
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."
            Exit Sub
        End If
        ' Leaves edit mode only after a successful save, before rebinding.
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub

    Sub Delete_Command(sender As Object, e As DataListCommandEventArgs)
        Try
            Dim id As String
            id = DataList1.DataKeys(e.Item.ItemIndex)
            If DeleteTextXML(id) = "ok" Then
                ' Rebinds the page shown in the dropdown after the row is gone.
                GetDanhSachKH(Id_Stores, CheckNumQ(select2.Text), iRow)
            Else
                Alert.InnerHtml = "Xóa thông tin không hoàn tất."
            End If
        Catch ex As Exception
            Alert.InnerHtml = "Xóa thông tin không hoàn tất.HT"
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Packs each stored-procedure parameter as an ArrayList of name, SqlDbType and value. It
    ''' passes the list to Connector with True, whereas the raw SQL calls in this class pass Nothing
    ''' and False. Returns "ok" or "not ok", and any exception becomes "not ok".
    ''' </summary>
    Function EditTextXML(ByVal Index As Integer, ByVal sName As String, ByVal sSTT As String) As String
        Try
            Dim arrPrams As New ArrayList
            Dim iPrams As New ArrayList
            iPrams.Add("@id")
            iPrams.Add(SqlDbType.Int)
            iPrams.Add(Index)
            arrPrams.Add(iPrams)

            iPrams = New ArrayList
            iPrams.Add("@catetitle")
            iPrams.Add(SqlDbType.NVarChar)
            iPrams.Add(sName)
            arrPrams.Add(iPrams)

            iPrams = New ArrayList
            iPrams.Add("@cateposition")
            iPrams.Add(SqlDbType.Int)
            ' The sort number stays a string here, although it is declared as Int; Update_Command
            ' has already checked it with IsNumeric.
            iPrams.Add(sSTT)
            arrPrams.Add(iPrams)

            iPrams = New ArrayList
            iPrams.Add("@status")
            iPrams.Add(SqlDbType.Int)
            ' Status is always sent as 0; the store id comes from the session value read in
            ' Page_Load.
            iPrams.Add(0)
            arrPrams.Add(iPrams)

            iPrams = New ArrayList
            iPrams.Add("@id_store")
            iPrams.Add(SqlDbType.Int)
            iPrams.Add(Id_Stores)
            arrPrams.Add(iPrams)

            Dim o As New Connector
            If o.ExecuteQuery("dvt_danhmucTT", arrPrams, True) Then
                Return "ok"
            Else
                Return "not ok"
            End If

        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
    ''' <summary>
    ''' Removes the single tblBDS row with the given id; a false result or an exception both yield
    ''' "not ok".
    ''' </summary>
    Function DeleteTextXML(ByVal Index As Integer) As String
        Try
            Dim o As New Connector
            If o.ExecuteQuery("delete tblBDS where id=" & Index, Nothing, False) Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
    ''' <summary>
    ''' True when the first result table holds at least one row.
    ''' </summary>
    Function CheckExist(ByVal sSQL As String) As Boolean
        Dim ds As New DataSet

        ds = GetData(sSQL)
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns "OK" or "NOTOK" in uppercase, unlike the lowercase "ok" used by EditTextXML and
    ''' DeleteTextXML.
    ''' </summary>
    Function ExcuteSQL(ByVal strSQL As String) As String
        Try
            Using cmUpdate As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cConn.Conn)
                Try
                    ' Opens the shared cConn connection explicitly; the Finally block closes it
                    ' again even when the command throws.
                    cmUpdate.Connection.Open()
                    cmUpdate.ExecuteNonQuery()
                Finally
                    cmUpdate.Connection.Close()
                End Try
            End Using
            Return "OK"
        Catch ex As Exception
            Return "NOTOK"
        End Try
    End Function

    ''' <summary>
    ''' SqlDataAdapter.Fill opens and closes the connection itself when it is closed, so no explicit
    ''' Open is needed here.
    ''' </summary>
    Function GetData(ByVal strSQL As String) As DataSet
        Dim dAdap As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(strSQL, cConn.Conn)
        Dim dtsThongTin As New DataSet

        Try
            dAdap.Fill(dtsThongTin)
            Return dtsThongTin
        Catch ex As Exception
            ' On failure the DataSet is returned as far as it was filled, possibly with no tables.
            Return dtsThongTin
        End Try
    End Function
End Class
