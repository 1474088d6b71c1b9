Imports System
Imports System.Collections
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

''' <summary>
''' User control that lists the child categories of the top-level category chosen in selDM. It shows
''' them one page at a time in DataList1, uses select2 to pick the page, and adds, edits or deletes
''' rows in tblglobal.
''' </summary>
Public Class store_Admin_ctrlDMSP1
    Inherits System.Web.UI.UserControl

#Region "Controls"
    Protected WithEvents Aler As HtmlGenericControl
    Protected WithEvents gioithieuCTy As HtmlAnchor
    Protected WithEvents selDM As DropDownList
    Protected WithEvents STT As HtmlInputText
    Protected WithEvents Ten As HtmlInputText
    Protected WithEvents btnSave As HtmlInputButton
    Protected WithEvents Alert As HtmlGenericControl
    Protected WithEvents div1 As HtmlGenericControl
    Protected WithEvents select2 As DropDownList
    Protected WithEvents DataList1 As DataList
    Protected WithEvents divKH As HtmlGenericControl
#End Region

#Region "Declare"
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Dim Id_Stores, Id_Parents, Id_Global As Integer
    Public idData As Integer = 0
    ''' <summary>
    ''' iRow is the page size (rows per page) passed to every GetDanhSachKH call.
    ''' </summary>
    Public iRow As Integer = 50
    ''' <summary>
    ''' iPage is recomputed from select2 on every load, so the edit, cancel, update, delete and save
    ''' handlers redraw the page the user was on.
    ''' </summary>
    Dim iPage As Integer = 0
    Public sMenu As String = ""
#End Region

#Region "Event"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The alert is cleared at the start of each request so a message shows only for the
        ' request that set it.
        Alert.InnerHtml = ""
        ' Id_Stores limits the top-level category query and is sent as @id_store when saving.
        Id_Stores = Session("admin")
        ' select2 has no items until a list has been bound or when the category is empty; its Text
        ' is then empty and page 1 is used; otherwise the text is converted implicitly to an
        ' Integer.
        If select2.Text = "" Or select2.Text Is Nothing Then
            iPage = 1
        Else
            iPage = select2.Text
        End If

        ' Only the first request fills selDM and binds page 1; on postbacks the event handlers
        ' rebind the list themselves.
        If Not IsPostBack Then
            Call LoadMenuMain()
            Call GetDanhSachKH(Id_Stores, 1, iRow)
        End If
    End Sub

    Public Sub LoadMenuMain()
        selDM.Items.Clear()
        Dim r As DataRow
        ' Only top-level rows (id_parents=0) of this store go into the category dropdown, with
        ' catetitle as the text and id as the value.
        Dim ds As DataSet = New Connector().getDataDS("select * from tblglobal where id_parents=0 and id_store=" & Id_Stores, Nothing, False)
        For Each r In ds.Tables(0).Rows
            selDM.Items.Add(New ListItem(r("catetitle").ToString, r("id").ToString))
        Next
    End Sub

    ''' <summary>
    ''' Lists all children of the category selected in selDM and copies only the rows of page
    ''' iSelect into a new table bound to DataList1. It writes the total row count to div1 and
    ''' rebuilds select2 through AddCountPage. The returned str always stays empty. Any exception,
    ''' such as Integer.Parse failing when selDM is empty, returns "" without binding.
    ''' </summary>
    Public Function GetDanhSachKH(ByVal Index As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer) As String
        Try
            Dim row, newRow As DataRow
            Dim ds As New DataSet()
            Dim dt, dtMain As DataTable
            Dim i, SoTrang, bd As Integer, dv As DataView, str As String
            ' Integer.Parse makes sure the selected value is numeric before it is put into the
            ' SQL. Rows with the highest cateposition come first.
            Dim strSQL As String = "select a.* from tblglobal as a where a.id_parents=" & Integer.Parse(selDM.Text).ToString() & " order by a.cateposition desc"
            ds = New Connector().getDataDS(strSQL, Nothing, False)
            dt = ds.Tables(0)
            div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count

            SoTrang = 0
            str = ""
            i = 0
            dtMain = New DataTable
            dtMain.Columns.Add(New DataColumn("id", GetType(String)))
            dtMain.Columns.Add(New DataColumn("catetitle", GetType(String)))
            dtMain.Columns.Add(New DataColumn("cateposition", GetType(String)))

            For Each row In dt.Rows
                ' SoTrang is the exclusive end index of the page. For example, iSelect 2 and
                ' iPagesize 50 give SoTrang 100, so rows with i from 50 to 99 are copied.
                SoTrang = iSelect * iPagesize
                If i >= SoTrang - iPagesize And i < SoTrang Then
                    newRow = dtMain.NewRow
                    newRow(0) = row("id")
                    newRow(1) = row("catetitle")
                    newRow(2) = row("cateposition")
                    dtMain.Rows.Add(newRow)
                End If
                i += 1
            Next

            dv = New DataView(dtMain)
            DataList1.DataSource = dv
            DataList1.DataBind()
            ' select2.SelectedIndex is zero-based, so the one-based page number is passed minus
            ' one.
            AddCountPage(dt.Rows.Count, iSelect - 1, iPagesize)
            Return str
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Protected Sub select2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles select2.SelectedIndexChanged
        ' The selected page text is converted implicitly to the Integer page number.
        Call GetDanhSachKH(Id_Stores, select2.Text, iRow)
    End Sub

    ''' <summary>
    ''' Rebuilds the page dropdown using ceiling division. For example, 120 rows at 50 per page
    ''' gives 120 \ 50 = 2 with a remainder of 20, so 3 pages. A count of zero leaves the dropdown
    ''' empty.
    ''' </summary>
    Public Sub AddCountPage(ByVal iCount As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer)
        Dim i As Integer
        select2.Items.Clear()
        If iCount <= 0 Then
            Exit Sub
        Else
            If iCount <= iPagesize Then
                select2.Items.Add(1)
            Else
                If iCount Mod iPagesize > 0 Then
                    iCount = (iCount \ iPagesize) + 1
                Else
                    iCount = iCount \ iPagesize
                End If
                For i = 0 To iCount - 1
                    select2.Items.Add((i + 1).ToString)
                Next
            End If
            select2.SelectedIndex = iSelect
        End If
    End Sub

    Public Sub Edit_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        ' Setting EditItemIndex before rebinding makes that row render with its edit template.
        DataList1.EditItemIndex = CInt(e.Item.ItemIndex)
        GetDanhSachKH(Id_Stores, iPage, iRow)
    End Sub

    Public Sub Cancel_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, iPage, iRow)
    End Sub

    Public Sub Update_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        ' The row's data key identifies the tblglobal record. It is later converted implicitly to
        ' the Integer parameter of EditTextXML.
        Dim sID As String = DataList1.DataKeys(CInt(e.Item.ItemIndex))
        Dim txtbox As TextBox = e.Item.FindControl("stt")
        Dim sStt, sName As String
        sStt = txtbox.Text
        ' On invalid input the handler stops with a message and the row stays in edit mode.
        If Not IsNumeric(sStt) Then
            Alert.InnerHtml = "Chưa nhập STT để sắp xếp."
            Exit Sub
        End If
        txtbox = e.Item.FindControl("name")
        sName = txtbox.Text
        If sName.Length <= 0 Then
            Alert.InnerHtml = "<script>alert('Chưa nhập tên.')</script>"
            Exit Sub
        End If

        ' Edit mode is closed and the list rebound only when the procedure call reports "ok".
        If EditTextXML(sID, sName, sStt) <> "ok" Then
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."
            Exit Sub
        End If
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, iPage, iRow)
    End Sub

    Public Sub Delete_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        Try
            Dim ID As String = Me.DataList1.DataKeys(CInt(e.Item.ItemIndex))
            ' A category cannot be deleted while child categories or products still point to its
            ' id. Both checks run before DeleteTextXML.
            If CheckExist("select id from tblglobal where Id_Parents=" & ID) Then
                Alert.InnerHtml = "Chưa xóa thông tin bên trong mục chọn."
                Exit Sub
            End If
            If CheckExist("select id from tblproduct where Id_Global=" & ID) Then
                Alert.InnerHtml = "Chưa xóa sản phẩm bên trong mục chọn."
                Exit Sub
            End If
            If DeleteTextXML(ID) <> "ok" Then
                Alert.InnerHtml = "Xóa thông tin không hoàn tất."
                Exit Sub
            End If
            GetDanhSachKH(Id_Stores, iPage, iRow)
        Catch ex As Exception
            ' Any exception, including a failed lookup in CheckExist, ends with this message and
            ' no rebind.
            Alert.InnerHtml = "Xóa thông tin không hoàn tất.HT"
        End Try
    End Sub

    ''' <summary>
    ''' Sends parameters to the stored procedure dvt_danhmuc as a list of [name, SqlDbType, value]
    ''' triples. Status is always 0. Callers compare the result with the string "ok".
    ''' </summary>
    Public Function EditTextXML(ByVal Index As Integer, ByVal sName As String, ByVal sSTT As String) As String
        Try
            Dim arrPara As New ArrayList
            Dim items As New ArrayList

            items.Add("@id") : items.Add(SqlDbType.Int) : items.Add(Index)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@catetitle") : items.Add(SqlDbType.NVarChar) : items.Add(sName)
            arrPara.Add(items)
            items = New ArrayList
            ' The order value is still a string here; both callers check it with IsNumeric first.
            items.Add("@cateposition") : items.Add(SqlDbType.Int) : items.Add(sSTT)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@status") : items.Add(SqlDbType.Int) : items.Add(0)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@id_store") : items.Add(SqlDbType.Int) : items.Add(Id_Stores)
            arrPara.Add(items)

            If New Connector().ExecuteQuery("dvt_danhmuc", arrPara, True) Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function

    ''' <summary>
    ''' Deletes one tblglobal row by id. Delete_Command checks for dependent rows before calling it.
    ''' </summary>
    Public Function DeleteTextXML(ByVal Index As Integer) As String
        Try
            If New Connector().ExecuteQuery("delete tblglobal where id=" & Index, Nothing, False) Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function

    ''' <summary>
    ''' If the query fails, GetData returns a DataSet with no tables, so Tables(0) throws to the
    ''' caller.
    ''' </summary>
    Public Function CheckExist(ByVal sSQL As String) As Boolean
        Dim cnn As New DataSet
        cnn = GetData(sSQL)
        If cnn.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ExcuteSQL(ByVal strSQL As String) As String
        Try
            Dim cmd As SqlClient.SqlCommand
            ' Each call opens the shared cConn connection, runs the statement and closes it. Any
            ' exception returns "NOTOK".
            cmd = New SqlClient.SqlCommand(strSQL, cConn.Conn)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
            Return "OK"
        Catch ex As Exception
            Return "NOTOK"
        End Try
    End Function

    Function GetData(ByVal strSQL As String) As DataSet
        ' Fill opens and closes the connection itself. On an exception the DataSet is returned as
        ' it stands.
        Dim da As New SqlClient.SqlDataAdapter(strSQL, cConn.Conn)
        Dim ds As New DataSet
        Try
            da.Fill(ds)
            Return ds
        Catch ex As Exception
            Return ds
        End Try
    End Function
    ''' <summary>
    ''' Adds a new child under the category selected in selDM, using the same checks as
    ''' Update_Command, then redraws the current page.
    ''' </summary>
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.ServerClick
        Try
            If Not IsNumeric(STT.Value) Then
                Alert.InnerHtml = "Chưa nhập STT để sắp xếp ."
                Exit Sub
            End If
            If Ten.Value.Length <= 0 Then
                Alert.InnerHtml = "Chưa nhập tên."
                Exit Sub
            End If
            If SaveNewXML(STT.Value, Ten.Value) <> "ok" Then
                Alert.InnerHtml = "Cập nhật thông tin không hoàn tất."
                Exit Sub
            End If
            GetDanhSachKH(Id_Stores, iPage, iRow)
        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try
    End Sub

    ''' <summary>
    ''' Id 0 and the parent taken from selDM's selected value are sent to dvt_danhmuccon. Status is
    ''' always 0, and the result is reported as "ok" or "not ok".
    ''' </summary>
    Public Function SaveNewXML(ByVal sSTT As String, ByVal sName As String) As String
        Try
            Dim arrPara As New ArrayList
            Dim items As New ArrayList
            items.Add("@id") : items.Add(SqlDbType.Int) : items.Add(0)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@id_parents") : items.Add(SqlDbType.Int) : items.Add(selDM.Text)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@catetitle") : items.Add(SqlDbType.NVarChar) : items.Add(sName)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@cateposition") : items.Add(SqlDbType.Int) : items.Add(sSTT)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@status") : items.Add(SqlDbType.Int) : items.Add(0)
            arrPara.Add(items)
            items = New ArrayList
            items.Add("@id_store") : items.Add(SqlDbType.Int) : items.Add(Id_Stores)
            arrPara.Add(items)

            If New Connector().ExecuteQuery("dvt_danhmuccon", arrPara, True) Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function

    Protected Sub selDM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles selDM.SelectedIndexChanged
        ' Changing the category always goes back to page 1.
        Call GetDanhSachKH(Id_Stores, 1, iRow)
    End Sub

#End Region
End Class
