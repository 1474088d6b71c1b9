Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Public Class store_Admin_ctrlGiohang
    Inherits System.Web.UI.UserControl

    Protected WithEvents Aler As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents gioithieuCTy As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents Alert As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents select2 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DataList1 As System.Web.UI.WebControls.DataList
    Protected WithEvents divKH As System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Connection holder used by ExcuteSQL and GetData, which build their own SqlCommand and
    ''' SqlDataAdapter on it.
    ''' </summary>
    Private cConn As New clsConnectKH3
    Private strSQL As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Public idData As Integer = 0
    ''' <summary>
    ''' Rows per page.
    ''' </summary>
    Public iRow As Integer = 15
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        ' The store id from the session is passed to GetDanhSachKH and sent as @id_store by
        ' EditTextXML.
        Id_Stores = CInt(Session("admin"))

        If IsPostBack = False Then
            GetDanhSachKH(Id_Stores, 1, iRow)
        End If
    End Sub
    ''' <summary>
    ''' Lists tblcontactshoppingcard rows, newest id first, copying the requested page into a
    ''' four-column string table (id, name, mail, datecard) bound to DataList1, then rebuilds the
    ''' page picker. It always returns an empty string; failures are reported in Alert.
    ''' </summary>
    Public Function GetDanhSachKH(ByVal Index As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer) As String
        Try
            Dim drCurrent As DataRow, drNewRow As DataRow
            Dim dsData As New DataSet
            Dim sSQL As String = "select * from tblcontactshoppingcard order by id desc"
            Dim db As New Connector

            dsData = db.getDataDS(sSQL, Nothing, False)
            Dim dtSource As DataTable = dsData.Tables(0)
            div1.InnerHtml = "Tổng số mẫu tin: " & dtSource.Rows.Count
            Dim i As Integer = 0
            Dim sTemplate As String = ""
            Dim index2 As Integer = 0
            Dim j As Integer = 0
            div1.InnerHtml = "Tổng số mẫu tin: " & dtSource.Rows.Count
            Dim dtResult As DataTable = New DataTable()
            dtResult.Columns.Add(New System.Data.DataColumn("id", GetType(String)))
            dtResult.Columns.Add(New System.Data.DataColumn("name", GetType(String)))
            dtResult.Columns.Add(New System.Data.DataColumn("mail", GetType(String)))
            dtResult.Columns.Add(New System.Data.DataColumn("datecard", GetType(String)))
            For Each drCurrent In dtSource.Rows
                i = iSelect * (iPagesize)
                ' Row k is kept when page*size - size ≤ k < page*size, so page 2 at 15 per page
                ' keeps k from 15 to 29.
                If (index2 >= (i - iPagesize)) And (index2 < i) Then
                    drNewRow = dtResult.NewRow()
                    drNewRow(0) = drCurrent("id")
                    drNewRow(1) = drCurrent("name")
                    drNewRow(2) = drCurrent("mail")
                    drNewRow(3) = drCurrent("datecard")
                    dtResult.Rows.Add(drNewRow)
                End If
                index2 = index2 + 1
            Next
            Dim dvKH As DataView = New DataView(dtResult)

            DataList1.DataSource = dvKH
            DataList1.DataBind()
            ' The page is passed zero-based for the picker's SelectedIndex.
            AddCountPage(dtSource.Rows.Count, iSelect - 1, iPagesize)
            Return sTemplate
        Catch ex As Exception
            Alert.InnerHtml = "Tải danh sách không hoàn tất."
            Return ""
        End Try
    End Function

    Protected Sub select2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles select2.SelectedIndexChanged
        ' CInt of the picker text gives the 1-based page.
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub

    Public Sub AddCountPage(ByVal iCount As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer)
        select2.Items.Clear()
        ' No rows leaves the picker empty, and no selection is set.
        If iCount <= 0 Then
            Exit Sub
        End If
        If iCount <= iPagesize Then
            select2.Items.Add(1)
        Else
            ' Ceiling of rows over page size: 31 rows at 15 per page give 31 \ 15 + 1 = 3 pages,
            ' while 30 rows give exactly 2.
            If (iCount Mod iPagesize) > 0 Then
                iCount = (iCount \ iPagesize) + 1
            Else
                iCount = (iCount \ iPagesize)
            End If
            For i As Integer = 0 To (iCount - 1)
                select2.Items.Add((i + 1).ToString)
            Next
        End If
        ' iSelect is zero-based and has to fall within the items just added.
        select2.SelectedIndex = iSelect
    End Sub

    Public Sub Edit_Command(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        DataList1.EditItemIndex = e.Item.ItemIndex
        ' The current page comes from the picker, which keeps its value across the postback.
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub

    Public Sub Cancel_Command(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub

    Public Sub Update_Command(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        ' Key of the clicked row, by its position on the current page.
        Dim strSubCate As String = DataList1.DataKeys(e.Item.ItemIndex)

        Dim state As TextBox = CType(e.Item.FindControl("stt"), TextBox)
        Dim sSTT As String = state.Text

        If (IsNumeric(sSTT) = False) Then
            Alert.InnerHtml = "Chưa nhập STT để sắp xếp ."
            Exit Sub
        End If
        Dim txtName As TextBox = CType(e.Item.FindControl("name"), TextBox)
        Dim sName As String = txtName.Text
        If (sName.Length <= 0) Then


            Alert.InnerHtml = "<script>alert('Chưa nhập tên.')</script>"
            Exit Sub
        End If
        ' The key string is converted to Integer implicitly for EditTextXML.
        Dim ok As String = EditTextXML(strSubCate, sName, sSTT)
        If ok <> "ok" Then
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."
            Exit Sub
        End If
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)

    End Sub

    Public Sub Delete_Command(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        Try
            Dim strSubCate As String = DataList1.DataKeys(e.Item.ItemIndex)

            ' DeleteTextXML removes the contact's cart lines before the contact itself.
            If DeleteTextXML((strSubCate)) <> "ok" Then
                Alert.InnerHtml = "Xóa thông tin không hoàn tất."
                Exit Sub
            End If
            GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
        Catch ex As Exception
            Alert.InnerHtml = "Xóa thông tin không hoàn tất.HT"
        End Try
    End Sub

    ''' <summary>
    ''' Sends id, title, position, status 0 and the store id to dvt_danhmucTT, each as a three-item
    ''' list (name, type, value); any exception returns not ok.
    ''' </summary>
    Public Function EditTextXML(ByVal Index As Integer, ByVal sName As String, ByVal sSTT As String) As String
        Try

            Dim Params As New ArrayList
            Dim param As New ArrayList

            param.Add("@id")
            param.Add(SqlDbType.Int)
            param.Add(Index)
            Params.Add(param)

            param = New ArrayList

            param.Add("@catetitle")
            param.Add(SqlDbType.NVarChar)
            param.Add(sName)
            Params.Add(param)

            param = New ArrayList

            param.Add("@cateposition")
            param.Add(SqlDbType.Int)
            param.Add(sSTT)
            Params.Add(param)

            param = New ArrayList

            param.Add("@status")
            param.Add(SqlDbType.Int)
            param.Add(0)
            Params.Add(param)

            param = New ArrayList
            param.Add("@id_store")
            param.Add(SqlDbType.Int)
            param.Add(Id_Stores)
            Params.Add(param)
            If (New Connector).ExecuteQuery("dvt_danhmucTT", Params, True) Then
                Return "ok"
            Else : Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try

    End Function
    Public Function DeleteTextXML(ByVal Index As Integer) As String
        Try

            ' Cart rows linked by id_contact are deleted first, and the contact row only if that
            ' succeeds, so a failure there leaves the contact in place. Index is an Integer, so
            ' only digits reach the SQL text.
            If (New Connector).ExecuteQuery("delete tblshoppingcard where id_contact=" & (Index), Nothing, False) Then
                If (New Connector).ExecuteQuery("delete tblcontactshoppingcard where id=" & (Index), Nothing, False) Then
                    Return "ok"
                End If
                Return "not ok"
            End If
            Return "not ok"
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function

    ''' <summary>
    ''' True when the query returns at least one row.
    ''' </summary>
    Public Function CheckExist(ByVal sSQL As String) As Boolean
        Dim ds As New DataSet
        ds = GetData(sSQL)
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The connection is closed in Finally, so it is closed even when the command throws; the
    ''' result is "OK" or "NOTOK".
    ''' </summary>
    Public Function ExcuteSQL(ByVal strSQL As String) As String
        Try
            Dim sqlCmd As New SqlCommand(strSQL, cConn.Conn)


            Try
                sqlCmd.Connection.Open()
                sqlCmd.ExecuteNonQuery()
            Finally
                sqlCmd.Connection.Close()
            End Try
            Return "OK"
        Catch ex As Exception
            Return "NOTOK"
        End Try
    End Function

    ''' <summary>
    ''' Exceptions are swallowed: the caller gets the DataSet as it stands, possibly with no tables.
    ''' </summary>
    Public Function GetData(ByVal strSQL As String) As DataSet
        Dim da As New SqlDataAdapter(strSQL, cConn.Conn)
        Dim ds As New DataSet
        Try
            da.Fill(ds)
            Return ds
        Catch ex As Exception
            Return ds
        End Try


    End Function

End Class
