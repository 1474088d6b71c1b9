Imports System.Data.SqlClient
Imports FreeTextBoxControls
Imports System.IO

''' <summary>
''' An admin page for one record of the tblnew table, which it loads into form controls, clears for
''' a new entry, and saves together with an uploaded picture. Page_Load works out the store id and
''' the picture folder, and on the first request either loads the record named by the query-string
''' id or clears the form. The save button uploads the picture first, then inserts or updates
''' through SetData. ViewState("New") decides which: "Open" means insert, and unset means update.
''' After an insert the state becomes "create", which blocks further saves on this page instance.
''' </summary>
Public Class store_Admin_ctrlCTTTPage
    Inherits System.Web.UI.Page
#Region " khai bao bien trong code"
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Dim ID_Products
    Dim ID_DMSP
    Public Id_Global, Id_Stores
    Dim idEng As Integer = 0
    Dim iLanguage As Integer = 0
    Dim iSp2Cot As Integer = 0
    Dim iNumRec As Integer = 0
    Dim iKH As Integer = 0
    Private sFolderPic As String

#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tdAler.InnerHtml = ""
        If Session("admin") Is Nothing Then
            Id_Stores = 1
        Else
            ' With no admin session the store id falls back to 1, so pictures and saved records go
            ' to store 1.
            Id_Stores = Session("admin")
        End If
        sFolderPic = Server.MapPath(".") & "/" & Id_Stores & "/TinTucSuKien/"

        ' Removes the separator-plus-"controlA" segment so the folder sits beside it rather than
        ' inside it, e.g. "...\site\controlA/1/TinTucSuKien/" becomes "...\site/1/TinTucSuKien/".
        sFolderPic = sFolderPic.Replace(Path.DirectorySeparatorChar & "controlA", "")

        Dim arr As New ArrayList
        ' Session("PathFolder") must hold a list with at least two items, because item 1 is the
        ' base of the editor's image gallery.
        arr = Session("PathFolder")
        FreeTextBox1.ImageGalleryPath = arr(1) & "/TinTucSuKien"

        If Request("id") <> "" Then
            Dim sIndex As String = Request("id")
            If Not Page.IsPostBack Then
                If Not IsNumeric(sIndex) And Not Request("T") = "new" Then
                    Response.Write("Đường dẫn trang web Chi Tiết không hợp lệ.")
                    Response.End()
                End If
                If Not Request("T") = "new" Then DataList_Select(CInt(sIndex))
                ' An id of 0 clears the form and sets ViewState("New") to "Open", so the next save
                ' inserts a record.
                If CInt(sIndex) = 0 Then CreateNewData()
            End If
            tdAler.InnerHtml = ""
        End If
    End Sub


    Sub DataList_Select(ByVal Index As Integer)
        Dim cConn As New clsConnectKH3
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        Dim strcode As String
        Dim ID_Products As String = Index
        Try
            strcode = ""
            ' If no row matches, Rows(0) throws and the catch disables the save button, so a
            ' missing record cannot be saved over.
            da = New SqlDataAdapter("select * from tblnew where id=" & Index, cConn.Conn)
            da.Fill(ds)
            '' Fill textbox
            txtName.Value = ds.Tables(0).Rows(0).Item("Name")

            ''fill dropdown list
            selStylePro.Value = ds.Tables(0).Rows(0).Item("Status")
            txtSTT.Value = ds.Tables(0).Rows(0).Item("level")
            idShortText.Value = ds.Tables(0).Rows(0).Item("shortdetail")
            FreeTextBox1.Text = ds.Tables(0).Rows(0).Item("Detail")
            ' HoldPic keeps the current picture name across postbacks so an update can delete the
            ' file it replaces.
            HoldPic.Value = ds.Tables(0).Rows(0).Item("image")
        Catch ex As Exception
            btnEdit.Disabled = True
        End Try
    End Sub
    Sub CreateNewData()
        txtName.Value = ""
        selLanguage.Value = "0"
        selStylePro.SelectedIndex = 0
        idShortText.Value = ""
        FreeTextBox1.Text = ""
        ' Marks the next save as an insert. btnEdit_ServerClick checks for this exact value.
        ViewState("New") = "Open"
        btnEdit.Disabled = False
    End Sub
    Protected Sub btnNew_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.ServerClick
        CreateNewData()
    End Sub

    Protected Sub btnEdit_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.ServerClick
        Try
            Dim cmmTmp As New SqlClient.SqlCommand
            Dim sPic() As String
            Dim sFileName As String = FnKH3.UploadPic(txtFile, sFolderPic, 5, True)
            ' The upload result is read as "status*filename": part 0 must be "ok", and part 1 is
            ' the name stored in the record. Any other result is shown to the user as the alert
            ' text.
            sPic = sFileName.Split("*"c)
            If sPic(0).Equals("ok") Then
                tdAler.InnerHtml = ""
            Else
                tdAler.InnerHtml = "<script>alert('" & sFileName & "')</script>"
                Exit Sub
            End If
            If ViewState("New") = "Open" Then
                cmmTmp = SetData(0, sPic(1)) 'Commane insert 
                ' Set before the insert runs, so any later click on this page falls to the final
                ' else branch instead of inserting again.
                ViewState("New") = "create"
                cmmTmp.Connection.Open()
                Try
                    cmmTmp.ExecuteNonQuery()
                Finally
                    cmmTmp.Connection.Close()
                End Try
                HoldPic.Value = sPic(1)
                btnEdit.Disabled = True

                tdAler.InnerHtml = "<script>alert('Thêm mới thông tin hoàn tất.')</script>"
            ElseIf ViewState("New") = "" Then
                cmmTmp = SetData(CInt(Request("id")), sPic(1)) 'Commen update 
                cmmTmp.Connection.Open()
                Try
                    cmmTmp.ExecuteNonQuery()
                Finally
                    cmmTmp.Connection.Close()
                End Try
                ' The old file is removed only when a real new name arrived and the held name is
                ' neither empty nor "N/A".
                If Not sPic(1).Equals("N/A") And HoldPic.Value.Length > 0 And Not HoldPic.Value.Equals("N/A") Then
                    ' IsInPicFolder keeps deletion to names that resolve inside the store's
                    ' picture folder.
                    If IsInPicFolder(HoldPic.Value) AndAlso IO.File.Exists(sFolderPic & HoldPic.Value) Then IO.File.Delete(sFolderPic & HoldPic.Value)
                End If
                HoldPic.Value = sPic(1)
                tdAler.InnerHtml = "<script>alert('Chỉnh sửa thông tin hoàn tất.')</script>"
            Else
                tdAler.InnerHtml = "<script>alert('Bạn hãy chọn lại danh mục sản phẩm để cập nhật thông tin.')</script>"
            End If
        Catch ex As Exception
            tdAler.InnerHtml = "<script>alert('thông tin không hợp lệ.')</script>"
        End Try
    End Sub

    ''' <summary>
    ''' Resolves sName against the normalized folder, which ends with a separator. For example,
    ''' "a.jpg" stays inside and returns True, while "..\a.jpg" escapes and returns False. An empty
    ''' name resolves to the folder itself, fails the length test and returns False. Invalid path
    ''' characters throw and also return False.
    ''' </summary>
    Private Function IsInPicFolder(ByVal sName As String) As Boolean
        Try
            Dim sBase As String = Path.GetFullPath(sFolderPic)
            If Not sBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then sBase &= Path.DirectorySeparatorChar
            Dim sFull As String = Path.GetFullPath(Path.Combine(sBase, sName))
            Return sFull.StartsWith(sBase, StringComparison.OrdinalIgnoreCase) AndAlso sFull.Length > sBase.Length
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds, but does not open, the stored-procedure command. Callers pass 0 for an insert or the
    ''' record id for an update, then open and close the connection themselves.
    ''' </summary>
    Function SetData(ByVal id As Integer, ByVal sPic As String) As System.Data.SqlClient.SqlCommand
        Dim cmmTmp As New SqlCommand("obvodex_AddEditNew", cConn.Conn)
        Dim pram As SqlParameter

        cmmTmp.CommandType = CommandType.StoredProcedure

        pram = New SqlParameter("@id", SqlDbType.Int)
        pram.Value = id
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@id_store", SqlDbType.Int)
        pram.Value = Id_Stores
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@Name", SqlDbType.NVarChar)
        pram.Value = clsConnectKH3.CheckText(txtName)
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@Detail", SqlDbType.NText)
        ' A detail of "n/a" in any letter case is stored as an empty string. The short text below
        ' follows the same rule.
        If FreeTextBox1.Text.ToLower <> "n/a" Then
            pram.Value = FreeTextBox1.Text
        Else
            pram.Value = ""
        End If
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@Image", SqlDbType.NVarChar)
        pram.Value = sPic
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@DateCreate", SqlDbType.DateTime)
        ' The current time is sent on every save, updates included.
        pram.Value = Date.Now
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@ShortDetail", SqlDbType.NText)
        If clsConnectKH3.CheckText(idShortText).ToLower = "n/a" Then
            pram.Value = ""
        Else
            pram.Value = clsConnectKH3.CheckText(idShortText)
        End If
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@level", SqlDbType.Int)
        pram.Value = clsConnectKH3.CheckNum(txtSTT)
        cmmTmp.Parameters.Add(pram)

        pram = New SqlParameter("@Status", SqlDbType.Int)
        pram.Value = selStylePro.Value
        cmmTmp.Parameters.Add(pram)


        Return cmmTmp

    End Function
End Class
