Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web

Public Class store_Admin_ctrlGiohang1
    Inherits System.Web.UI.UserControl

    Protected WithEvents Aler As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents gioithieuCTy As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents tdNgay As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdAddress As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdTel As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdCel As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdMail As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdMessage As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents Alert As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents select2 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DataList1 As System.Web.UI.WebControls.DataList
    Protected WithEvents divKH As System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Connection holder for ExcuteSQL and GetData.
    ''' </summary>
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Dim Id_Stores As Int32, Id_Global As Int32
    Public idData As Integer = 0, iRow As Integer = 15
    ''' <summary>
    ''' Contact id taken from the idKH query value; its details and cart lines are what this control
    ''' shows.
    ''' </summary>
    Dim Id_KH As Integer
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        Id_Stores = Session("admin")
        ' The request value converts implicitly to Integer and is read on every request, because
        ' the postback handlers rebind by Id_KH.
        Id_KH = Request("idKH")
        If Not IsPostBack Then
            ' Details first, then page 1 of the cart lines; both run only on the first view.
            LoadInfoKH()
            GetDanhSachKH(Id_Stores, 1, iRow)
        End If
    End Sub
    ''' <summary>
    ''' Fills the detail cells from the tblcontactshoppingcard row for Id_KH, each value
    ''' HTML-encoded. message uses Convert.ToString, so a null gives empty text, while CStr on a
    ''' null field throws and "error" is shown in the date cell.
    ''' </summary>
    Public Sub LoadInfoKH()
        Try
            Dim Dads As New Data.DataSet
            Dim sSQL As String = "select * from tblcontactshoppingcard where id=" & Id_KH
            Dim data As New Connector
            Dads = data.getDataDS(sSQL, Nothing, False)
            If Dads.Tables(0).Rows.Count > 0 Then
                tdNgay.InnerHtml = Server.HtmlEncode(CStr(Dads.Tables(0).Rows(0).Item("datecard")))
                tdName.InnerHtml = Server.HtmlEncode(CStr(Dads.Tables(0).Rows(0).Item("name")))
                tdAddress.InnerHtml = Server.HtmlEncode(CStr(Dads.Tables(0).Rows(0).Item("address")))
                tdTel.InnerHtml = Server.HtmlEncode(CStr(Dads.Tables(0).Rows(0).Item("tel")))
                tdCel.InnerHtml = Server.HtmlEncode(CStr(Dads.Tables(0).Rows(0).Item("cellphone")))
                tdMail.InnerHtml = Server.HtmlEncode(CStr(Dads.Tables(0).Rows(0).Item("mail")))
                ' pre keeps the message's line breaks and spacing.
                tdMessage.InnerHtml = "<pre>" & Server.HtmlEncode(Convert.ToString(Dads.Tables(0).Rows(0).Item("message"))) & "</pre>"
            End If
        Catch ex As Exception
            tdNgay.InnerHtml = "error"
        End Try
    End Sub
    ''' <summary>
    ''' Copies the requested page of this contact's cart lines into a four-column string table (id,
    ''' name, count, totalmoney) for DataList1, then rebuilds the picker. The returned sList is
    ''' always empty, and an error returns empty with no alert.
    ''' </summary>
    Public Function GetDanhSachKH(ByVal Index As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer) As String
        Try
            Dim i As Integer
            Dim dr As DataRow, drNew As DataRow
            Dim ds As New DataSet
            Dim sSQL As String = "select * from tblshoppingcard where id_contact=" & Id_KH
            Dim data As New Connector
            ds = data.getDataDS(sSQL, Nothing, False)
            Dim dt As DataTable, dtList As DataTable
            dt = ds.Tables(0)
            div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count
            Dim iCountPage As Integer
            Dim iCount As Integer = 0
            Dim sList As String = ""
            Dim iSmall As Integer = 0
            div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count
            dtList = New DataTable
            dtList.Columns.Add(New DataColumn("id", GetType(String)))
            dtList.Columns.Add(New DataColumn("name", GetType(String)))
            dtList.Columns.Add(New DataColumn("count", GetType(String)))
            dtList.Columns.Add(New DataColumn("totalmoney", GetType(String)))
            For Each dr In dt.Rows
                iCountPage = iSelect * iPagesize
                ' Row k is kept when (page-1)*size ≤ k < page*size, so page 3 at 15 per page keeps
                ' k from 30 to 44.
                If iSmall >= iCountPage - iPagesize And iSmall < iCountPage Then
                    drNew = dtList.NewRow()
                    drNew(0) = dr("id")
                    drNew(1) = dr("name")
                    drNew(2) = dr("count")
                    drNew(3) = dr("totalmoney")
                    dtList.Rows.Add(drNew)
                End If
                iSmall += 1
            Next
            Dim objView As Object = New DataView(dtList)
            DataList1.DataSource = objView
            DataList1.DataBind()
            AddCountPage(dt.Rows.Count, iSelect - 1, iPagesize)
            Return sList
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Protected Sub select2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles select2.SelectedIndexChanged
        ' select2.Text converts implicitly to the Integer page.
        GetDanhSachKH(Id_Stores, select2.Text, iRow)
    End Sub
    Public Sub AddCountPage(ByVal iCount As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer)
        Dim i As Integer
        select2.Items.Clear()
        If iCount <= 0 Then Exit Sub
        If iCount <= iPagesize Then
            select2.Items.Add(1)
        Else
            ' A remainder is detected from the invariant-culture text of the quotient: 31/15 =
            ' 2.066… contains a dot, giving 3 pages, while 30/15 = 2 has none, giving 2 pages.
            Dim iLeft As Double = iCount / iPagesize
            Dim dBinary As Double = iLeft.ToString(System.Globalization.CultureInfo.InvariantCulture).IndexOf(".")
            If dBinary > 0 Then
                iCount = iCount \ iPagesize + 1
            Else
                iCount = iCount \ iPagesize
            End If
            For i = 0 To iCount - 1
                select2.Items.Add((i + 1).ToString())
            Next
        End If
        ' Zero-based page index.
        select2.SelectedIndex = iSelect
    End Sub
    Public Sub Edit_Command(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        DataList1.EditItemIndex = CType(e.Item.ItemIndex, Integer)
        GetDanhSachKH(Id_Stores, select2.Text, iRow)
    End Sub
    Public Sub Cancel_Command(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, select2.Text, iRow)
    End Sub
    Public Sub Update_Command(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        ' Key of the clicked row, by its position on the current page.
        Dim index As String = CStr(DataList1.DataKeys(CInt(e.Item.ItemIndex)))
        Dim tbBox As TextBox = CType(e.Item.FindControl("stt"), TextBox)
        Dim sSTT As String = tbBox.Text
        If Not IsNumeric(sSTT) Then
            Alert.InnerHtml = "Chưa nhập STT để sắp xếp ."
            Exit Sub
        End If
        tbBox = CType(e.Item.FindControl("name"), TextBox)
        Dim sName As String = tbBox.Text
        If sName.Length <= 0 Then
            Alert.InnerHtml = "<script>alert('Chưa nhập tên.')</script>"
            Exit Sub
        End If
        ' index converts to Integer for EditTextXML; on failure the row stays in edit mode.
        If EditTextXML(index, sName, sSTT) <> "ok" Then
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."
            Exit Sub
        Else
            DataList1.EditItemIndex = -1
            GetDanhSachKH(Id_Stores, select2.Text, iRow)
        End If
    End Sub
    Public Sub Delete_Command(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        Try
            Dim index As String = CStr(DataList1.DataKeys(CInt(e.Item.ItemIndex)))
            ' Deletion is refused while any tblglobal row names this key as Id_Parents; CInt keeps
            ' the SQL text numeric.
            If CheckExist("select id from tblglobal where Id_Parents=" & CInt(index)) Then
                Alert.InnerHtml = "Chưa xóa thông tin bên trong mục chọn."
                Exit Sub
            Else
                ' Success rebinds the current page, and failure shows an alert.
                If DeleteTextXML(index) = "ok" Then GetDanhSachKH(Id_Stores, select2.Text, iRow) Else Alert.InnerHtml = "Xóa thông tin không hoàn tất."
            End If
        Catch ex As Exception
            Alert.InnerHtml = "Xóa thông tin không hoàn tất.HT"
        End Try
    End Sub
    ''' <summary>
    ''' Same parameter layout sent to dvt_danhmucTT: id, title, position, status 0 and the store.
    ''' </summary>
    Public Function EditTextXML(ByVal Index As Integer, ByVal sName As String, ByVal sSTT As String) As String
        Try
            Dim Params As New ArrayList
            Dim Param As ArrayList
            Param = New ArrayList
            Param.Add("@id") : Param.Add(SqlDbType.Int) : Param.Add(Index)
            Params.Add(Param)
            Param = New ArrayList
            Param.Add("@catetitle") : Param.Add(SqlDbType.NVarChar) : Param.Add(sName)
            Params.Add(Param)
            Param = New ArrayList
            Param.Add("@cateposition") : Param.Add(SqlDbType.Int) : Param.Add(sSTT)
            Params.Add(Param)
            Param = New ArrayList
            Param.Add("@status") : Param.Add(SqlDbType.Int) : Param.Add(0)
            Params.Add(Param)
            Param = New ArrayList
            Param.Add("@id_store") : Param.Add(SqlDbType.Int) : Param.Add(Id_Stores)
            Params.Add(Param)
            Dim data As New Connector
            If data.ExecuteQuery("dvt_danhmucTT", Params, True) Then Return "ok" Else Return "not ok"
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
    ''' <summary>
    ''' Removes a single cart line by its id through a parameter.
    ''' </summary>
    Public Function DeleteTextXML(ByVal Index As Integer) As String
        Try
            Dim data As New Connector
            Dim Params As New ArrayList
            Dim Param As New ArrayList
            Param.Add("@id") : Param.Add(SqlDbType.Int) : Param.Add(Index)
            Params.Add(Param)
            If data.ExecuteQuery("delete tblshoppingcard where id=@id", Params, False) Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
    ''' <summary>
    ''' True when the query returns at least one row.
    ''' </summary>
    Public Function CheckExist(ByVal sSQL As String) As Boolean
        Dim DS1 As DataSet = New DataSet
        DS1 = GetData(sSQL)
        If DS1.Tables(0).Rows.Count > 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns OK once the command has run, and NOTOK on any exception.
    ''' </summary>
    Public Function ExcuteSQL(ByVal strSQL As String) As String
        Try
            Dim aCmd As New SqlCommand(strSQL, cConn.Conn)
            aCmd.Connection.Open()
            aCmd.ExecuteNonQuery()
            aCmd.Connection.Close()
            Return "OK"
        Catch ex As Exception
            Return "NOTOK"
        End Try
    End Function
    ''' <summary>
    ''' On failure the DataSet comes back as it stands, possibly with no tables.
    ''' </summary>
    Public Function GetData(ByVal strSQL As String) As DataSet
        Dim daData As SqlDataAdapter = New SqlDataAdapter(strSQL, cConn.Conn)
        Dim dsData As DataSet = New DataSet
        Try
            daData.Fill(dsData)
            Return dsData
        Catch ex As Exception
            Return dsData
        End Try
    End Function
End Class
