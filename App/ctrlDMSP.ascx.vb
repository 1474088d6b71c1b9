Imports System
Imports System.Collections
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

' Top-level product categories (tblglobal rows whose id_parents is 0) of the admin's store: Admin.aspx?L=DM.
Public Class store_Admin_ctrlDMSP
    Inherits System.Web.UI.UserControl

#Region "Controls"
    Protected WithEvents STT As HtmlInputText
    Protected WithEvents Ten As HtmlInputText
    Protected WithEvents btnSave As HtmlInputButton
    Protected WithEvents Alert As HtmlGenericControl
    Protected WithEvents div1 As HtmlGenericControl
    ''' <summary>
    ''' Page picker whose text is the 1-based page number.
    ''' </summary>
    Protected WithEvents select2 As DropDownList
    Protected WithEvents DataList1 As DataList
#End Region

#Region "Declare"
    Dim Id_Stores As Integer
    ''' <summary>
    ''' Rows per page.
    ''' </summary>
    Public iRow As Integer = 50
    Dim iPage As Integer = 0
#End Region

#Region "Event"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        Id_Stores = Session("admin")
        ' iPage comes from the picker's posted text, so edit, update and delete commands redraw
        ' the page the admin is on; empty text falls back to page 1.
        If select2.Text = "" Or select2.Text Is Nothing Then
            iPage = 1
        Else
            iPage = select2.Text
        End If

        If Not IsPostBack Then
            ' The first view always shows page 1; other pages come through
            ' select2_SelectedIndexChanged.
            Call GetDanhSach(1, iRow)
        End If
    End Sub

    Public Sub GetDanhSach(ByVal iSelect As Integer, ByVal iPagesize As Integer)
        ' Reads only this store's top-level rows, with the highest cateposition first.
        Dim dt As DataTable = New Connector().getData("select * from tblglobal where id_parents=0 and id_store=@id_store order by cateposition desc", Para("@id_store", SqlDbType.Int, Id_Stores), False)
        div1.InnerHtml = "Tổng số mẫu tin: " & dt.Rows.Count

        Dim dtMain As DataTable = dt.Clone()
        ' Copies just the requested page's slice: page 2 at 50 per page with 73 rows copies
        ' indices 50 to 72, and a page past the end copies nothing.
        For i As Integer = (iSelect - 1) * iPagesize To Math.Min(iSelect * iPagesize, dt.Rows.Count) - 1
            dtMain.ImportRow(dt.Rows(i))
        Next
        DataList1.DataSource = New DataView(dtMain)
        DataList1.DataBind()
        ' The page is passed zero-based to match the picker's SelectedIndex.
        AddCountPage(dt.Rows.Count, iSelect - 1, iPagesize)
    End Sub

    Protected Sub select2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles select2.SelectedIndexChanged
        ' select2.Text is converted to Integer implicitly.
        Call GetDanhSach(select2.Text, iRow)
    End Sub

    Public Sub AddCountPage(ByVal iCount As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer)
        select2.Items.Clear()
        ' Ceiling division: 73 rows at 50 per page give (73 + 49) \ 50 = 2 pages; with no rows no
        ' items are added and no selection is set.
        For i As Integer = 1 To (iCount + iPagesize - 1) \ iPagesize
            select2.Items.Add(i.ToString)
        Next
        If select2.Items.Count > 0 Then select2.SelectedIndex = iSelect
    End Sub

    Public Sub Edit_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        ' Shows the edit template for the clicked row, then rebinds the current page so the change
        ' is drawn.
        DataList1.EditItemIndex = CInt(e.Item.ItemIndex)
        GetDanhSach(iPage, iRow)
    End Sub

    Public Sub Cancel_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        DataList1.EditItemIndex = -1
        GetDanhSach(iPage, iRow)
    End Sub

    Public Sub Update_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        ' The row id comes from DataKeys, by the item's position on the bound page.
        Dim sID As String = DataList1.DataKeys(CInt(e.Item.ItemIndex))
        Dim sStt As String = CType(e.Item.FindControl("stt"), TextBox).Text
        ' The order number must be numeric and the name non-empty before anything is saved.
        If Not IsNumeric(sStt) Then
            Alert.InnerHtml = "Chưa nhập STT để sắp xếp."
            Exit Sub
        End If
        Dim sName As String = CType(e.Item.FindControl("name"), TextBox).Text
        If sName.Length <= 0 Then
            Alert.InnerHtml = "<script>alert('Chưa nhập tên.')</script>"
            Exit Sub
        End If
        ' On failure the handler returns before leaving edit mode, so the typed values can be
        ' tried again.
        If SaveDanhMuc(sID, sName, sStt) <> "ok" Then
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."
            Exit Sub
        End If
        DataList1.EditItemIndex = -1
        GetDanhSach(iPage, iRow)
    End Sub

    Public Sub Delete_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        Dim ID As Integer = Me.DataList1.DataKeys(CInt(e.Item.ItemIndex))
        Dim c As New Connector()
        ' A category that still has child categories or products is not deleted; those have to be
        ' removed first.
        If c.getData("select id from tblglobal where id_parents=@id", Para("@id", SqlDbType.Int, ID), False).Rows.Count > 0 Then
            Alert.InnerHtml = "Chưa xóa thông tin bên trong mục chọn."
            Exit Sub
        End If
        If c.getData("select id from tblproduct where id_global=@id", Para("@id", SqlDbType.Int, ID), False).Rows.Count > 0 Then
            Alert.InnerHtml = "Chưa xóa sản phẩm bên trong mục chọn."
            Exit Sub
        End If
        ' The delete runs only after both checks pass, and the list is read again afterwards.
        If Not c.ExecuteQuery("delete tblglobal where id=@id", Para("@id", SqlDbType.Int, ID), False) Then
            Alert.InnerHtml = "Xóa thông tin không hoàn tất."
            Exit Sub
        End If
        GetDanhSach(iPage, iRow)
    End Sub

    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.ServerClick
        ' Adds a new top-level category; Index 0 makes dvt_danhmuc insert.
        If Not IsNumeric(STT.Value) Then
            Alert.InnerHtml = "Chưa nhập STT để sắp xếp ."
            Exit Sub
        End If
        If Ten.Value.Length <= 0 Then
            Alert.InnerHtml = "Chưa nhập tên."
            Exit Sub
        End If
        If SaveDanhMuc(0, Ten.Value, STT.Value) <> "ok" Then
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất."
            Exit Sub
        End If
        ' Reloads the current page; the new row is placed by its cateposition, so it may show on
        ' another page.
        GetDanhSach(iPage, iRow)
    End Sub

    ' dvt_danhmuc adds a top-level category (id_parents 0) when Index is 0, else renames and reorders the category Index.
    Public Function SaveDanhMuc(ByVal Index As Integer, ByVal sName As String, ByVal sSTT As String) As String
        ' Status is always 0 and the store comes from Id_Stores; sSTT goes in as a string for an
        ' Int parameter, and both callers have already checked it with IsNumeric.
        Dim arrPara As ArrayList = Para("@id", SqlDbType.Int, Index)
        arrPara.AddRange(Para("@catetitle", SqlDbType.NVarChar, sName))
        arrPara.AddRange(Para("@cateposition", SqlDbType.Int, sSTT))
        arrPara.AddRange(Para("@status", SqlDbType.Int, 0))
        arrPara.AddRange(Para("@id_store", SqlDbType.Int, Id_Stores))
        If New Connector().ExecuteQuery("dvt_danhmuc", arrPara, True) Then
            Return "ok"
        End If
        Return "not ok"
    End Function

    ''' <summary>
    ''' Wraps one parameter in a new list, so it can be passed alone or appended with AddRange.
    ''' </summary>
    Function Para(ByVal sName As String, ByVal type As SqlDbType, ByVal value As Object) As ArrayList
        Dim arrPara As New ArrayList
        arrPara.Add(New Connector().array(sName, type, value))
        Return arrPara
    End Function
#End Region
End Class
