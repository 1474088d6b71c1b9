' Lists the rows of the contact table in a paged DataList and lets an admin edit or delete them.
' Page_Load stores the session's admin id and binds page one on the first request. Every later
' action re-reads the table through GetDanhSachKH and rebinds the page chosen in the select2
' dropdown, which AddCountPage rebuilds on each bind. Edits go through a parameterised procedure
' call and deletes through a built SQL string, both via Connector. The helpers at the end run raw
' SQL on the connection held by cConn.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Public Class store_Admin_ctrlLienhe
    Inherits System.Web.UI.UserControl
    Protected WithEvents Aler As HtmlGenericControl
    Protected WithEvents gioithieuCTy As HtmlAnchor
    Protected WithEvents Alert As HtmlGenericControl
    Protected WithEvents div1 As HtmlGenericControl
    Protected WithEvents select2 As DropDownList
    Protected WithEvents DataList1 As DataList
    Protected WithEvents divKH As HtmlGenericControl
    Dim cConn As New clsConnectKH3
   
    Dim strSQL As String
    ''' <summary>
    ''' Id_Stores is refilled from the session on every load, because event handlers run after
    ''' Page_Load and read it there.
    ''' </summary>
    Dim Id_Stores, Id_Parents, Id_Global As Integer
    Public idData As Integer = 0
    ''' <summary>
    ''' Page size used by every bind and page count.
    ''' </summary>
    Public iRow As Integer = 15
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears the message at the start of each request, before any handler may set a new one.
        Alert.InnerHtml = ""
        ' The session value is converted implicitly to Integer, so a missing entry gives 0.
        Id_Stores = Session("admin")
        
        ' Only the first request binds here; on postbacks each command handler rebinds after doing
        ' its work.
        If Not IsPostBack Then
            GetDanhSachKH(Id_Stores, 1, iRow)
        End If

    End Sub
    Public Function GetDanhSachKH(ByVal Index As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer) As String
        Try
            Dim oDS As New DataSet

            ' The whole table is fetched on every bind, and paging is done in memory below.
            Dim strSql As String = ("select * from tblcontact order by id desc")
            oDS = New Connector().getDataDS(strSql, Nothing, False)
            Dim dt, dtAd As DataTable
            Dim i As Int32
            dt = oDS.Tables(0)
            div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count

            Dim icount As Integer = 0
            Dim s As String = ""
            i = 0

            div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count

            ' Every column is copied as a string into this table, and only this copy is bound to
            ' the list.
            dtAd = New DataTable()
            dtAd.Columns.Add(New DataColumn("id", GetType(String)))
            dtAd.Columns.Add(New DataColumn("name", GetType(String)))
            dtAd.Columns.Add(New DataColumn("address", GetType(String)))
            dtAd.Columns.Add(New DataColumn("tel", GetType(String)))
            dtAd.Columns.Add(New DataColumn("cellphone", GetType(String)))
            dtAd.Columns.Add(New DataColumn("fax", GetType(String)))
            dtAd.Columns.Add(New DataColumn("mail", GetType(String)))
            dtAd.Columns.Add(New DataColumn("message", GetType(String)))
            dtAd.Columns.Add(New DataColumn("datecreate", GetType(String)))

            Dim j As Integer

            Dim newRowAd As DataRow

            ' Copies only the rows whose running position j lies in the window for page iSelect.
            ' For example, iSelect 2 with size 15 gives i = 30, so rows 15 to 29 are kept.
            For Each ro As DataRow In dt.Rows
                ' Lưu dữ liệu vào table mới dã tạo
                i = iSelect * iPagesize
                If j >= i - iPagesize And j < i Then
                    newRowAd = dtAd.NewRow()
                    newRowAd(0) = ro.Item("id")
                    newRowAd(1) = ro.Item("name")
                    newRowAd(2) = ro.Item("address")
                    newRowAd(3) = ro.Item("tel")
                    newRowAd(4) = ro.Item("cellphone")
                    newRowAd(5) = ro.Item("fax")
                    newRowAd(6) = ro.Item("mail")
                    newRowAd(7) = ro.Item("message")
                    newRowAd(8) = ro.Item("datecreate")
                    dtAd.Rows.Add(newRowAd)

                End If
                ' j counts every row read, not just the copied ones, so the window lines up with
                ' the full ordered result.
                j = j + 1
            Next


            Dim mydataview As DataView
            mydataview = New DataView(dtAd)

            DataList1.DataSource = mydataview
            DataList1.DataBind()

            ' Passes the page as a zero-based index, because AddCountPage assigns it directly to
            ' SelectedIndex.
            AddCountPage(dt.Rows.Count, iSelect - 1, iPagesize)

            ' s is never assigned after its declaration, so both this path and the catch return an
            ' empty string.
            Return s
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Protected Sub select2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles select2.SelectedIndexChanged
        If FnKH3.CheckNumQ(Me.select2.Text) > 0 Then
            ' The dropdown text is converted implicitly to the Integer page number.
            GetDanhSachKH(Id_Stores, select2.Text, iRow)
        Else
            GetDanhSachKH(Id_Stores, 1, iRow)
        End If
    End Sub
    Public Sub AddCountPage(ByVal iCount As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer)
        Me.select2.Items.Clear()
        ' With no rows the dropdown stays empty and no selection is set.
        If iCount <= 0 Then
            Exit Sub
        End If
        If iCount <= iPagesize Then
            Me.select2.Items.Add(1)
        Else
            ' Rounds the page count up. For example, 31 rows at 15 per page gives 31 \ 15 + 1 = 3
            ' pages, while 30 rows gives exactly 2.
            If iCount Mod iPagesize > 0 Then
                iCount = (iCount \ iPagesize) + 1
            Else
                iCount = iCount \ iPagesize
            End If


            For i As Integer = 0 To iCount - 1
                Me.select2.Items.Add((i + 1).ToString())
            Next i
        End If
        ' Re-selects the current page, since Clear dropped the earlier selection.
        Me.select2.SelectedIndex = iSelect
    End Sub
    Public Sub Edit_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        'Set the  EditItemIndex property to the index item clicked in 
        'the DataList control to enable the edit controls for that item.

        DataList1.EditItemIndex = e.Item.ItemIndex
        'Rebind the list to refresh the DataList control.
        If FnKH3.CheckNumQ(Me.select2.Text) > 0 Then
            GetDanhSachKH(Id_Stores, select2.Text, iRow)
        Else
            GetDanhSachKH(Id_Stores, 1, iRow)
        End If

    End Sub

    Public Sub Cancel_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        'Set the EditItemIndex property to " -1 " to remove the edit controls.
        DataList1.EditItemIndex = -1

        'Rebind the list to refresh the DataList control.
        If FnKH3.CheckNumQ(Me.select2.Text) > 0 Then
            GetDanhSachKH(Id_Stores, FnKH3.CheckNumQ(Me.select2.Text), iRow)
        Else
            GetDanhSachKH(Id_Stores, 1, iRow)
        End If
    End Sub
    Public Sub Update_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        ' The key of the clicked item comes back as a String and is converted to Integer when
        ' passed to EditTextXML.
        Dim index As String = DataList1.DataKeys(e.Item.ItemIndex)
        Dim txtName, txtSTT As String
        Dim txtEditSTT As TextBox = CType(e.Item.FindControl("stt"), TextBox)
        txtSTT = txtEditSTT.Text
        If IsNumeric(txtSTT) = False Then
            ' Returns before any name check or save, so only one message shows at a time.
            Alert.InnerHtml = "Chưa nhập STT để sắp xếp ."
            Exit Sub
        End If

        Dim txtEditName As TextBox = CType(e.Item.FindControl("name"), TextBox)
        txtName = txtEditName.Text
        If txtName.Length <= 0 Then
            ' Wraps the text in a script block so the browser shows it as an alert box rather than
            ' inline text.
            Alert.InnerHtml = "<script>alert('Chưa nhập tên.')</script>"

            Return
        End If
        'Edit the record and check the return value to test if it succedded.
        If EditTextXML(index, txtName, txtSTT) = "ok" Then

            ' set EditItemIndex = -1 (not editable item) and return to the default view 
            DataList1.EditItemIndex = -1
            ' Rebinds the page currently selected in the dropdown, or page one if CheckNumQ does
            ' not give a positive value.
            If FnKH3.CheckNumQ(Me.select2.Text) > 0 Then
                GetDanhSachKH(Id_Stores, FnKH3.CheckNumQ(Me.select2.Text), iRow)
            Else
                GetDanhSachKH(Id_Stores, 1, iRow)
            End If


        Else
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."
        End If
    End Sub
    Public Sub Delete_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)

        Try
            ' If this key is not numeric, converting it for DeleteTextXML's Integer parameter
            ' throws and is caught below.
            Dim index As String = DataList1.DataKeys(e.Item.ItemIndex)

            If DeleteTextXML(index) = "ok" Then
                If FnKH3.CheckNumQ(Me.select2.Text) > 0 Then
                    GetDanhSachKH(Id_Stores, FnKH3.CheckNumQ(Me.select2.Text), iRow)
                Else
                    GetDanhSachKH(Id_Stores, 1, iRow)
                End If
            Else
                Alert.InnerHtml = "Xóa thông tin không hoàn tất."
            End If
        Catch ex As Exception
            ' The trailing "HT" separates an exception from a plain "not ok" result.
            Alert.InnerHtml = "Xóa thông tin không hoàn tất.HT"

        End Try

    End Sub
    Public Function EditTextXML(ByVal Index As Integer, ByVal sName As String, ByVal sSTT As String) As String
        Try
            ' Each parameter is a three-item list of name, SqlDbType and value, collected into
            ' Paras for Connector.
            Dim Paras As New ArrayList
            Dim Lst As ArrayList
            Lst = New ArrayList()
            Lst.Add("@id")
            Lst.Add(SqlDbType.Int)
            Lst.Add(Index)
            Paras.Add(Lst)

            Lst = New ArrayList()
            Lst.Add("@catetitle")
            Lst.Add(SqlDbType.NVarChar)
            Lst.Add(sName)
            Paras.Add(Lst)

            Lst = New ArrayList()
            Lst.Add("@cateposition")
            Lst.Add(SqlDbType.Int)
            ' The sort number stays the text from the form but is declared as Int.
            Lst.Add(sSTT)
            Paras.Add(Lst)

            Lst = New ArrayList()
            Lst.Add("@status")
            Lst.Add(SqlDbType.Int)
            ' Status is always sent as 0.
            Lst.Add(0)
            Paras.Add(Lst)

            Lst = New ArrayList()
            Lst.Add("@id_store")
            Lst.Add(SqlDbType.Int)
            ' The store id comes from the session value read in Page_Load.
            Lst.Add(Id_Stores)
            Paras.Add(Lst)
            If New Connector().ExecuteQuery("dvt_danhmucTT", Paras, True) = True Then

                Return "ok"

            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try

    End Function
    Public Function DeleteTextXML(ByVal Index As Integer) As String
        Try

            ' The id is an Integer, so only a number can be concatenated into this statement.
            If New Connector().ExecuteQuery("delete tblcontact where id=" & Index, Nothing, False) = True Then

                Return "ok"

            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try

    End Function
    ''' <summary>
    ''' Returns True when the query's first table has at least one row. If GetData's fill failed,
    ''' the returned DataSet has no tables and Tables(0) throws to the caller.
    ''' </summary>
    Public Function CheckExist(ByVal sSQL As String) As Boolean

        Dim oDS As New DataSet
        oDS = GetData(sSQL)
        If oDS.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns "OK" or "NOTOK" instead of raising, using the shared connection object from cConn.
    ''' </summary>
    Public Function ExcuteSQL(ByVal strSQL As String) As String
        Dim oCMD As SqlCommand
        Try
            oCMD = New SqlCommand(strSQL, cConn.Conn)
            oCMD.Connection.Open()
            oCMD.ExecuteNonQuery()
            oCMD.Connection.Close()
            Return "OK"
        Catch ex As Exception
            Return "NOTOK"
        Finally
            ' oCMD is Nothing if the SqlCommand constructor itself threw. Closing an already
            ' closed SqlConnection does nothing, so the second close after success is harmless.
            If oCMD IsNot Nothing AndAlso oCMD.Connection IsNot Nothing Then
                oCMD.Connection.Close()
            End If
        End Try
    End Function
    Public Function GetData(ByVal strSQL As String) As DataSet
        Dim Da As New SqlDataAdapter(strSQL, cConn.Conn)
        Dim ds As New DataSet
        Try
            ' Fill opens and closes a closed connection by itself. On failure the DataSet returned
            ' holds whatever was filled before the error, possibly no tables.
            Da.Fill(ds)
            Return ds
        Catch ex As Exception
            Return ds
        End Try
        
    End Function

End Class
