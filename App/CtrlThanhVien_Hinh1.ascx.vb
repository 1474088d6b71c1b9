Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Text

Partial Class sybenex_ControlA_CtrlThanhVien_Hinh1
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' This field is hidden by the local strSQL variables in LoadData and WriteFile.
    ''' </summary>
    Dim strSQL As String
    Dim Id_Stores As Int32
    Dim Id_Parents As Int32 'Là Id của gian hàng cha khi người dùng đăng nhập vào gian hàng con
    Dim Id_Global As Int32 'Là Id của gian hàng mà người dùng đang đăng nhập vào. Nếu đăng nhập vào ở gian hàng cha thì Id này sẽ là Id của gian hàng cha. Còn đăng nhập vào gian hàng con thì Id này sẽ là Id của gian hàng con.
    Public idData As Integer = 0 ' giá trị Id, = 0 nếu thêm mới, > 0 nếu thay đổi
    Public iRow As Integer = 15 ' số lượng sản phẩm trên 1 trang, có thể thay đổi được
    Dim NumPage As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        ' Id_Stores is set to 1 here, so the check on the next line lets the load continue.
        Id_Stores = 1
        If Id_Stores = 0 Then Exit Sub
        ' Data is loaded only on the first request. A postback keeps whatever storeFile already
        ' holds for btnSave to use.
        If Not IsPostBack Then
            If FnKH3.CheckNumQ(Request.Item("Id")) > 0 Then
                Call LoadData()
            End If
        End If
    End Sub

    Sub LoadData()
        Dim ds As DataSet
        Dim strSQL As String
        Dim iId As Integer
        ' A non-numeric Id leaves storeFile untouched.
        If Not Integer.TryParse(Request("Id"), iId) Then Exit Sub
        strSQL = "select * from tblothers_images where id=" & iId.ToString
        Dim clsCon As New Connector
        ds = clsCon.getDataDS(strSQL, Nothing, False)
        If ds.Tables(0).Rows.Count > 0 Then
            ' The stored image name is kept in storeFile so that a save without a new upload
            ' reuses it.
            storeFile.Value = ds.Tables(0).Rows(0)("images").ToString
        End If
    End Sub

    ''' <summary>
    ''' Builds a playlist document with one track per row of tblothers_images, taking the creator
    ''' from the title column and the location from the file column. It writes the result to
    ''' player.xml in the current page's folder.
    ''' </summary>
    Sub WriteFile()
        Dim ds As DataSet
        Dim strSQL As String = "select * from tblothers_images "
        Dim clsCon As New Connector
        ds = clsCon.getDataDS(strSQL, Nothing, False)
        Dim contents As String = ""
        Dim dr As DataRow

        contents = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCr
        contents += "<playlist version=""1"" xmlns=""http://xspf.org/ns/0/default.htm"">" & vbCr
        contents += "<trackList>" & vbCr

        For Each dr In ds.Tables(0).Rows
            contents += "<track>" & vbCr
            contents += "<title>mp3</title>" & vbCr
            contents += "<creator>" & dr("title") & "</creator>" & vbCr
            contents += "<location>http://www.store-host.example/store/music/" & dr("file") & "</location>" & vbCr
            contents += "<image></image>" & vbCr
            contents += "</track>" & vbCr
        Next

        contents += "</trackList></playlist>"

        Dim str As String = Server.MapPath(".")
        str = str

        ' WriteAllText replaces any existing player.xml with the new contents.
        System.IO.File.WriteAllText(str & "\player.xml", contents)
    End Sub

    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Try

            Dim tmp_filename, arr(), mapIMG As String
            ' UploadPic returns a string split on "*". The first part must be "ok", and the second
            ' part is either the stored file name or "N/A". For example, "ok*N/A" keeps the name
            ' already in storeFile.
            tmp_filename = FnKH3.UploadPic(File, Server.MapPath(".") + "/upload/", 50, True)
            arr = tmp_filename.Split("*"c)
            If arr(0).Equals("ok") Then
                Aler.InnerHtml = ""
                If arr(1) <> "N/A" Then
                    mapIMG = arr(1)
                Else
                    mapIMG = storeFile.Value
                End If
            Else
                ' On failure the whole returned string is shown in the alert, and nothing is
                ' saved.
                Aler.InnerHtml = "<script>alert('" & tmp_filename & "')</script>"
                Exit Sub
            End If
            ' A missing or non-positive Id means insert, sending 0 as @id. Any other value updates
            ' that row.
            If FnKH3.CheckNumQ(Request("Id")) <= 0 Then
                If SaveNewXML(0, Title.Value, mapIMG) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    ' The save button is disabled after an insert, so a second click cannot add
                    ' the same image again.
                    btnSave.Disabled = True
                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            Else
                'update
                If SaveNewXML(CInt(Request("Id")), Title.Value, mapIMG) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            End If

        Catch ex As Exception
            ' Exceptions from the upload, the CInt conversion or the save all end here.
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try

    End Sub

    ''' <summary>
    ''' Sends the row to the stored procedure dvt_AddEditImageCustomer. Each parameter is an
    ''' ArrayList holding its name, its SqlDbType and its value. The caller only tests for the exact
    ''' string "ok".
    ''' </summary>
    Function SaveNewXML(ByVal Id As Integer, ByVal sTitle As String, ByVal sFile As String) As String
        Try
            Dim coll, ccoll As ArrayList
            coll = New ArrayList()
            ccoll = New ArrayList()
            ccoll.Add("@id")
            ccoll.Add(SqlDbType.Int)
            ccoll.Add(Id)
            coll.Add(ccoll)
            ccoll = New ArrayList()
            ccoll.Add("@id_others")
            ccoll.Add(SqlDbType.Int)
            ' The @id_others value is taken unchanged from the idTV query value.
            ccoll.Add(Request("idTV"))
            coll.Add(ccoll)
            ccoll = New ArrayList()
            ccoll.Add("@title")
            ccoll.Add(SqlDbType.NVarChar)
            ccoll.Add(sTitle)
            coll.Add(ccoll)
            ccoll = New ArrayList()
            ccoll.Add("@images")
            ccoll.Add(SqlDbType.NVarChar)
            ccoll.Add(sFile)
            coll.Add(ccoll)

            Dim clsC As New Connector
            ' kiểm tra thực hiện yêu cầu
            If clsC.ExecuteQuery("dvt_AddEditImageCustomer", coll, True) Then
                Return "ok"
            Else
                ' there is error during insert
                Return "not ok"

            End If

        Catch ex As Exception

            ' really badbad
            Return "not ok"

        End Try
    End Function
End Class
