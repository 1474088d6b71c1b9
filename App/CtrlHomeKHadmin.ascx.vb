Imports System.IO
Imports System.Data.SqlClient

Partial Class store_Admin_CtrlHomeKHadmin
    Inherits System.Web.UI.UserControl
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    ''' <summary>
    ''' Store id for the whole control, read from the session in Page_Load and used both in the
    ''' picture folder path and in the WHERE clause of each banner update.
    ''' </summary>
    Public Id_Stores As Integer
    ''' <summary>
    ''' Defaults to the store's trangchu folder in Page_Load; btnIntro and btnMap replace it for
    ''' their own request with the site folder and its images subfolder.
    ''' </summary>
    Dim sFolderPic As String = ""
    ''' <summary>
    ''' These layout values and the three intro texts are filled only by GetDataXML and keep their 0
    ''' or empty defaults when the layout file or matching row is absent.
    ''' </summary>
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iHoa As Integer = 0
    Dim sgioithieuCTy As String = "", sgioithieuCTy1 As String = "", sgioithieuCTy2 As String = ""

    Function GetNameHost() As String
        Return "admin"
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AlertOK.InnerHtml = ""
        AlertError.InnerHtml = ""
        ' CInt turns a missing session entry into 0, so the folder and updates then target store
        ' 0.
        Id_Stores = CInt(Session(GetNameHost()))
        ' For store 12 this gives "<control folder>/12/trangchu/".
        sFolderPic = Server.MapPath(".") & "/" & Id_Stores & "/trangchu/"
    End Sub
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As DataSet = New DataSet
            ' Dir returns an empty string when the file does not exist, so the method leaves every
            ' field at its default.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                Exit Sub
            End If
            Dim dt As DataTable = ds.Tables("layout")
            Dim dr() As DataRow
            ' Only rows whose id column equals Index are kept, and only the first is read.
            dr = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                iLanguage = GetTextXML1(dr, "language")
                idEng = GetTextXML1(dr, "idEng")
                iHoa = GetTextXML1(dr, "idHoa")

                sgioithieuCTy = GetTextXML(dr, "gioithieuCTy")
                sgioithieuCTy1 = GetTextXML(dr, "gioithieuCTy1")
                sgioithieuCTy2 = GetTextXML(dr, "gioithieuCTy2")
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Gives the first row's column as text, or "" when the column is missing or the array is
    ''' empty.
    ''' </summary>
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same lookup converted with CInt; "abc" or a missing column gives 0.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return CInt(dr(0).Item(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Protected Sub Button1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.ServerClick
        Dim s As String
        Dim sArr() As String
        s = FnKH3.UploadPic(File1, sFolderPic, 5, False)
        ' The upload result is split on "*": "ok" in the first part means success and the second
        ' part is the stored file name, otherwise the first part is the message shown.
        sArr = s.Split("*"c)
        If sArr(0).Equals("ok") Then
        Else
            AlertError.InnerHtml = sArr(0)
            Exit Sub
        End If
        Dim cls As New Connector
        ' Quotes in the file name are doubled so the name fits inside the SQL string literal.
        If cls.ExecuteQuery("update tblstores set TopBanner='" & sArr(1).Replace("'", "''") & "' where id=" & Id_Stores, Nothing, False) Then
            AlertOK.InnerHtml = "Cập nhật thông tin hoàn tất!"
        Else
            AlertError.InnerHtml = "Cập nhật thông tin không hoàn tất!"
        End If
    End Sub
    Protected Sub Button2_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.ServerClick
        Dim s As String
        Dim sArr() As String
        s = FnKH3.UploadPic(File2, sFolderPic, 150, False)
        sArr = s.Split("*"c)
        If sArr(0).Equals("ok") Then
        Else
            AlertError.InnerHtml = sArr(0)
            Exit Sub
        End If
        Dim cls As New Connector
        If cls.ExecuteQuery("update tblstores set MiddleBanner='" & sArr(1).Replace("'", "''") & "' where id=" & Id_Stores, Nothing, False) Then
            AlertOK.InnerHtml = "Cập nhật thông tin hoàn tất!"
        Else
            AlertError.InnerHtml = "Cập nhật thông tin không hoàn tất!"
        End If
    End Sub
    Protected Sub Button3_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.ServerClick
        Dim s As String
        Dim sArr() As String
        s = FnKH3.UploadPic(File3, sFolderPic, 5, False)
        sArr = s.Split("*"c)
        If sArr(0).Equals("ok") Then
        Else
            AlertError.InnerHtml = sArr(0)
            Exit Sub
        End If
        Dim cls As New Connector
        If cls.ExecuteQuery("update tblstores set Footer='" & sArr(1).Replace("'", "''") & "' where id=" & Id_Stores, Nothing, False) Then
            AlertOK.InnerHtml = "Cập nhật thông tin hoàn tất!"
        Else
            AlertError.InnerHtml = "Cập nhật thông tin không hoàn tất!"
        End If
    End Sub
    Protected Sub btnIntro_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIntro.ServerClick
        ' The intro file goes to the control's own folder rather than the store folder, and no
        ' database column is updated.
        sFolderPic = Server.MapPath(".") & "/"
        Dim sPicFile As String = File4.PostedFile.FileName
        ' "intro.HTML" gives "HTML", which the lower-cased comparison below accepts.
        sPicFile = Path.GetExtension(sPicFile).TrimStart("."c)
        If sPicFile.ToLower = "swf" Or sPicFile.ToLower = "htm" Or sPicFile.ToLower = "html" Then
        Else
            AlertError.InnerHtml = "Tập tin không hợp lệ!"
            Exit Sub
        End If
        Dim s As String
        Dim sArr() As String
        s = FnKH3.UploadPic(File4, sFolderPic, 5, False)
        sArr = s.Split("*"c)
        If sArr(0).Equals("ok") Then
            AlertOK.InnerHtml = "Upload tập tin hoàn tất!"
        Else
            AlertError.InnerHtml = sArr(0)
        End If
    End Sub
    Protected Sub btnMap_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMap.ServerClick
        sFolderPic = Server.MapPath(".") & "/images/"
        Dim s As String, sPicFile As String = File5.PostedFile.FileName

        ' Only the presence of the text is checked, case-insensitively, so a client path such as
        ' "C:\pics\Bando.JPG" passes.
        If sPicFile.ToLower.LastIndexOf("bando.jpg") < 0 Then
            AlertError.InnerHtml = "Tập tin phải có tên bando.jpg!"
            Exit Sub
        End If

        Dim sArr() As String
        s = FnKH3.UploadPic(File5, sFolderPic, 5, False)
        sArr = s.Split("*"c)
        If sArr(0).Equals("ok") Then
            AlertOK.InnerHtml = "Upload tập tin hoàn tất!"
        Else
            AlertError.InnerHtml = sArr(0)
        End If
    End Sub
End Class
