Imports System.Data.SqlClient
Imports System.Data

Partial Class store_Admin_ctrlQuangcao
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Connection holder used only by ExcuteSQL and GetData; listing, saving and deleting go
    ''' through Connector instead.
    ''' </summary>
    Dim cConn As New clsConnectKH3()
    Dim strSQL As String
    ''' <summary>
    ''' Filled from the admin session value on every load and passed to GetDanhSachKH as Index,
    ''' which the listing query itself does not use.
    ''' </summary>
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Public idData As Integer = 0
    ''' <summary>
    ''' Page size for the ad list; every reload passes it, so each page shows up to 15 rows.
    ''' </summary>
    Public iRow As Integer = 15


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared on every request so a message from an earlier postback does not stay on screen.
        Alert.InnerHtml = ""

        Id_Stores = CInt(Session("admin"))
        ' Page 1 is bound only on the first load; on postbacks the event handlers rebind, using
        ' the page number currently chosen in select2.
        If Not IsPostBack Then
            GetDanhSachKH(Id_Stores, 1, iRow)
        End If
    End Sub
    ''' <summary>
    ''' Reads every tblqc row, copies only the rows of the requested one-based page into a new
    ''' id/url/image table, binds that table to DataList1 and then rebuilds the pager; it returns an
    ''' empty string on success and on failure.
    ''' </summary>
    Public Function GetDanhSachKH(ByVal Index As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer) As String
        Try
            Dim dsKH As New DataSet                 ' dataset chứa danh sách kh
            Dim rFKH As DataRow
            Dim dtNewKH_temp As DataTable           ' table lưu lại danh sách kh


            Dim k As String
            k = "select * from tblqc "


            Dim objConn As New Connector
            ' The whole table is loaded, and paging is then done in memory by counting rows.
            dsKH = objConn.getDataDS(k, Nothing, False)

            Dim dtKH As DataTable
            dtKH = dsKH.Tables(0)

            ' Shows the total number of rows in tblqc, not the number of rows on the current page.
            div1.InnerHtml = "Tổng số mẫu tin: " & CStr(dtKH.Rows.Count)

            Dim r As DataRow
            Dim i As New Integer
            Dim j As Integer = 0
            Dim tmp_str As String = ""

            div1.InnerHtml = "Tổng số mẫu tin: " & CStr(dtKH.Rows.Count)
            ' tạo một table mới
            dtNewKH_temp = New System.Data.DataTable
            dtNewKH_temp.Columns.Add(New DataColumn("id", GetType(System.String)))
            dtNewKH_temp.Columns.Add(New DataColumn("url", GetType(System.String)))
            dtNewKH_temp.Columns.Add(New DataColumn("image", GetType(System.String)))
            For Each r In dtKH.Rows
                ' Upper bound of the page: with iSelect 2 and iPagesize 15, i is 30, so only rows
                ' with j from 15 to 29 (the 16th to 30th rows) are copied.
                i = iSelect * iPagesize
                If (j >= (i - iPagesize) And (j < i)) Then
                    rFKH = dtNewKH_temp.NewRow
                    ' tblqc must provide id, url and image columns; a missing column raises an
                    ' error, which lands in the Catch below.
                    rFKH(0) = r("id")
                    rFKH(1) = r("url")
                    rFKH(2) = r("image")
                    dtNewKH_temp.Rows.Add(rFKH)
                End If
                j = j + 1
            Next
            Dim dv As New DataView(dtNewKH_temp)
            DataList1.DataSource = dv
            DataList1.DataBind()
            'Cập nhật số page
            AddCountPage(dtKH.Rows.Count, iSelect - 1, iPagesize)
            Return tmp_str
        Catch ex As Exception
            ' On any failure the list keeps its previous binding and only this message changes.
            Alert.InnerHtml = "Tải danh sách không hoàn tất."
            Return ""
        End Try
    End Function
    Protected Sub select2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles select2.SelectedIndexChanged
        ' select2.Text holds the chosen page number as text; the current EditItemIndex is kept
        ' through the rebind.
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub

    ''' <summary>
    ''' Fills select2 with one entry per page, ceiling(iCount / iPagesize); for example, 31 rows at
    ''' 15 per page gives 31 \ 15 = 2 plus 1 for the remainder, so 3 pages, while 30 rows gives
    ''' exactly 2.
    ''' </summary>
    Public Sub AddCountPage(ByVal iCount As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer)
        select2.Items.Clear()
        ' With no rows a single "1" is added and no selection is set; otherwise iSelect must be a
        ' valid zero-based index into the entries just added.
        If (iCount <= 0) Then
            select2.Items.Add(CStr(1))
        Else
            If (iCount <= iPagesize) Then
                select2.Items.Add(CStr(1))
            Else
                If ((iCount Mod iPagesize) > 0) Then
                    iCount = (iCount \ iPagesize) + 1
                Else
                    iCount = (iCount \ iPagesize)
                End If
                For i As Integer = 0 To iCount - 1
                    select2.Items.Add((i + 1).ToString)
                Next
            End If
            select2.SelectedIndex = iSelect
        End If
    End Sub


    ''' <summary>
    ''' EditItemIndex only takes effect on the next DataBind, so the current page is reloaded right
    ''' after it is set.
    ''' </summary>
    Public Sub Edit_Command(ByVal sender As Object, _
        ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        ' Set the EditItemIndex property to the index of the
        ' DataListItem that is selected for editing. This determines
        ' as which DataListItem to use the templates for.
        DataList1.EditItemIndex = e.Item.ItemIndex

        ' Reload the DataList control
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub 'Edit_Command

    ''' <summary>
    ''' Leaves edit mode and rebinds the same page so that item shows its normal template again.
    ''' </summary>
    Public Sub Cancel_Command(ByVal sender As Object, _
     ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        'Sets the EditItemIndex property to -1, all items are
        ' restored to their original state.
        DataList1.EditItemIndex = -1

        ' Reload the DataList control
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub 'Cancel_Command

    ' Click event handler for the Update LinkButton child control.
    ' It updates the ad row through the dvt_quangcao procedure
    Public Sub Update_Command(ByVal sender As Object, _
     ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)

        ' Retrieve the content Id by means of DataKeys.
        ' The ContentID is stored in a DataList DataKey
        Dim idData As String
        Dim fHinh As System.Web.UI.HtmlControls.HtmlInputFile
        ' The clicked item's key is read from DataKeys by item index and later converted with CInt
        ' before saving.
        idData = DataList1.DataKeys(CInt(e.Item.ItemIndex))

        ' Retrieve the name by accessing the 
        ' TextBox (name) child control
        ' from the EditItem object.
        Dim titleCtrl As System.Web.UI.WebControls.TextBox

        ' Both the file input and the name box are looked up inside the edit template of the
        ' clicked item by their IDs.
        fHinh = CType(e.Item.FindControl("fHinh"), System.Web.UI.HtmlControls.HtmlInputFile)
        titleCtrl = CType(e.Item.FindControl("name"), System.Web.UI.WebControls.TextBox)

        Dim sName As String
        sName = titleCtrl.Text
        ' An empty name stops the update before any upload, and the message is shown as a browser
        ' alert through an injected script.
        If sName.Length <= 0 Then
            Alert.InnerHtml = "<script>alert('Chưa nhập tên.')</script>"
            Exit Sub
        End If
        Dim sResult As String
        ' EditTextXML returns "ok" only when the upload step and the procedure call both succeed;
        ' with "not ok" the item stays in edit mode.
        sResult = EditTextXML(CInt(idData), sName, fHinh)
        If sResult <> "ok" Then
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."
            Exit Sub
        End If
        ' Turn off EditMode (edit item index to -1).
        DataList1.EditItemIndex = -1

        ' All is ready for update. Reload DataList 
        GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
    End Sub 'Update_Command

    ' Click event handler for the Delete LinkButton child control.
    ' It deletes the ad from the tblqc table
    Public Sub Delete_Command(ByVal sender As Object, _
        ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        Try
            Dim idData As String
            idData = DataList1.DataKeys(CInt(e.Item.ItemIndex))

            ' The list is reloaded only after a successful delete; on "not ok" the current binding
            ' stays as it was.
            If DeleteTextXML(CInt(idData)) = "ok" Then
                GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
            Else
                Alert.InnerHtml = "Xóa thông tin không hoàn tất."
            End If
        Catch ex As Exception
            Alert.InnerHtml = "Xóa thông tin không hoàn tất.HT"
            Exit Sub
        End Try

    End Sub 'Delete_Command
    Function EditTextXML(ByVal Index As Integer, ByVal sName As String, ByVal fFile As System.Web.UI.HtmlControls.HtmlInputFile) As String
        Try
            Dim sResultUpload As String
            sResultUpload = UploadPic(fFile)
            Dim arrResult() As String
            arrResult = sResultUpload.Split("#"c)
            ' UploadPic's error messages contain no '#', so element 0 is then the whole message,
            ' it never equals "ok", and no database call is made.
            If arrResult(0).Equals("ok") Then

            Else
                Return "not ok"
            End If

            Dim con11 As New Connector
            Dim par11 As ArrayList
            Dim f11 As ArrayList
            par11 = New ArrayList
            f11 = New ArrayList
            ' Each parameter is a three-item ArrayList of name, SqlDbType and value, and all of
            ' them are collected in par11 for ExecuteQuery.
            f11.Add("@id")
            f11.Add(SqlDbType.Int)
            f11.Add(Index)
            par11.Add(f11)
            f11 = New ArrayList
            f11.Add("@url")
            f11.Add(SqlDbType.NVarChar)
            f11.Add(sName)
            par11.Add(f11)
            f11 = New ArrayList
            f11.Add("@image")
            f11.Add(SqlDbType.NVarChar)
            ' Element 1 is the saved file name, or "N/A" when no file was chosen.
            f11.Add(arrResult(1))
            par11.Add(f11)

            Dim ret2 As Boolean
            ret2 = con11.ExecuteQuery("dvt_quangcao", par11, True)
            If ret2 Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try

    End Function
    ''' <summary>
    ''' Builds a delete statement from the Integer id and reports "ok" only when ExecuteQuery
    ''' returns True; exceptions become "not ok".
    ''' </summary>
    Function DeleteTextXML(ByVal Index As Integer) As String
        Try
            Dim con11 As New Connector
            Dim ret2 As Boolean
            ret2 = con11.ExecuteQuery("delete tblqc where id=" & CStr(Index), Nothing, False)
            If ret2 Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function

    ''' <summary>
    ''' True when the first table returned by GetData has at least one row.
    ''' </summary>
    Public Function CheckExist(ByVal sSQL As String) As Boolean
        Dim ds As New DataSet
        ds = GetData(sSQL)
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Opens cConn's connection for this single command and closes it on both paths; it reports
    ''' "OK" or "NOTOK" in upper case, unlike the lower-case "ok" of the other helpers.
    ''' </summary>
    Public Function ExcuteSQL(ByVal strSQL As String) As String
        Dim cmd As SqlCommand = Nothing
        Try
            cmd = New SqlCommand(strSQL, cConn.Conn)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
            ExcuteSQL = "OK"
        Catch ex As Exception
            If cmd IsNot Nothing AndAlso cmd.Connection IsNot Nothing Then cmd.Connection.Close()
            ExcuteSQL = "NOTOK"
        End Try
    End Function

    ''' <summary>
    ''' Fill opens and closes the connection itself; on an exception the DataSet is returned as far
    ''' as it was filled, possibly with no tables.
    ''' </summary>
    Public Function GetData(ByVal strSQL As String) As DataSet
        Dim da As New SqlDataAdapter(strSQL, cConn.Conn)
        Dim ds As New DataSet
        Try
            da.Fill(ds)
            GetData = ds
        Catch ex As Exception
            GetData = ds
        End Try
    End Function


    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.ServerClick
        Try
            ' Ten must hold a web address; the picture is optional and is checked later in
            ' UploadPic.
            If Ten.Value.Length <= 0 Then
                Alert.InnerHtml = "Chưa nhập địa chỉ web."
                Exit Sub
            End If

            ' A successful save reloads the page currently selected in select2, so a row added
            ' beyond it is not shown until that page is chosen.
            If SaveNewXML(Ten.Value) = "ok" Then
                GetDanhSachKH(Id_Stores, CInt(select2.Text), iRow)
            Else
                Alert.InnerHtml = "Cập nhật thông tin không hoàn tất."
            End If
        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as EditTextXML, but it takes the picture from the fHinhQC input on the add form.
    ''' </summary>
    Function SaveNewXML(ByVal sName As String) As String
        Try
            Dim sResultUpload As String
            sResultUpload = UploadPic(fHinhQC)
            Dim arrResult() As String
            arrResult = sResultUpload.Split("#"c)
            If arrResult(0).Equals("ok") Then

            Else
                Return "not ok"
            End If

            Dim con11 As New Connector
            Dim par11 As ArrayList
            Dim f11 As ArrayList
            par11 = New ArrayList
            f11 = New ArrayList
            f11.Add("@id")
            f11.Add(SqlDbType.Int)
            ' Id 0 is passed where EditTextXML passes the existing row's key.
            f11.Add(0)
            par11.Add(f11)
            f11 = New ArrayList
            f11.Add("@url")
            f11.Add(SqlDbType.NVarChar)
            f11.Add(sName)
            par11.Add(f11)
            f11 = New ArrayList
            f11.Add("@image")
            f11.Add(SqlDbType.NVarChar)
            f11.Add(arrResult(1))
            par11.Add(f11)

            Dim ret2 As Boolean
            ret2 = con11.ExecuteQuery("dvt_quangcao", par11, True)
            If ret2 Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function

    ''' <summary>
    ''' Set again on each UploadPic call before it is used.
    ''' </summary>
    Dim sFolderPic As String = ""

    ''' <summary>
    ''' Returns "ok#" plus the saved file name, "ok#N/A" when no file was chosen, or a message
    ''' without '#' when the file is rejected or the save fails.
    ''' </summary>
    Function UploadPic(ByVal objFile As System.Web.UI.HtmlControls.HtmlInputFile) As String
        Dim sPic As String
        ' Pictures go to store\quangcao under the mapped folder of the current request.
        sFolderPic = Server.MapPath(".") & "\store\quangcao\"

        ' An empty file field is not an error, so callers can save text-only changes.
        If objFile.Value.Length <= 0 Then
            Return "ok#N/A"
        End If
        sPic = Date.Now.ToString
        sPic = sPic.Replace(" ", "")
        sPic = sPic.Replace("/", "")
        sPic = sPic.Replace("AM", "")
        sPic = sPic.Replace("PM", "")
        Try
            ' The content type sent by the client must be one of the four listed image types, and
            ' the extension check below must also pass.
            If Not objFile.PostedFile.ContentType.Equals("image/gif") And Not objFile.PostedFile.ContentType.Equals("image/pjpeg") And Not objFile.PostedFile.ContentType.Equals("image/jpeg") And Not objFile.PostedFile.ContentType.Equals("image/bmp") Then
                Return "Hình upload không hợp lệ. "
            End If
            Dim sExt As String = System.IO.Path.GetExtension(objFile.PostedFile.FileName)
            ' The extension is lowercased before the lookup, so ".JPG" is accepted too.
            If Array.IndexOf(New String() {".gif", ".jpg", ".jpeg", ".jpe", ".jfif", ".bmp"}, sExt.ToLowerInvariant()) < 0 Then
                Return "Hình upload không hợp lệ. "
            End If
            sPic = sPic.Replace(":", "") & sExt
            Dim sPicPath As String
            sPicPath = sFolderPic & sPic
            ' On a name clash a single "a" prefix is added; the prefixed name is not checked again
            ' before SaveAs.
            If System.IO.File.Exists(sPicPath) Then
                objFile.PostedFile.SaveAs(sFolderPic & "a" & sPic)
                Return "ok#a" & sPic
            End If
            objFile.PostedFile.SaveAs(sFolderPic & sPic)
            Return "ok#" & sPic
        Catch ex As Exception
            ' Any exception during checking or saving ends here, and this message has no '#', so
            ' callers treat it as a failure.
            Return "Upload hình không hoàn tất."
        End Try

    End Function
End Class
