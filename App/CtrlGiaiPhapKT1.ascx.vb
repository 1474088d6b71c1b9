' Shows a form for adding or editing one tblOthers record, whose title holds an uploaded file name
' and whose content comes from a rich text editor. Page_Load wires the back and new buttons,
' points the editor's image gallery at the session's folder, loads the existing record on first
' display when an Id is given, and sets the upload folder. btnSave_ServerClick uploads the file
' first. It then passes id 0 for a new record, or the request Id, to SaveNewXML, which sends all
' fields to the dvt_AddEditOthers1 stored procedure.
Imports System.IO

Partial Class jallevio_ControlA_CtrlGiaiPhapKT1
    Inherits System.Web.UI.UserControl
    Public idData As Integer = 0  '-- Id table khi xoa bo
    Public iRow As Integer = 15 '-- So dong hien thi trong IE
    Dim strSQL As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Dim NumPage As Integer = 0
    Dim iStatus As Integer = 0
    Dim sFolderPic As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""

        Id_Stores = Session("admin")
        ' Status 4 is fixed here and sent as @status on every save.
        iStatus = 4

        btnBack.Attributes.Add("onclick", "Loadform('?L=GPKT')")
        btnNew.Attributes.Add("onclick", "Loadform('?L=GPKT1')")

        ' Session("PathFolder") must hold an ArrayList with at least two entries, and the second
        ' entry is used as the gallery base.
        Dim path As ArrayList = Session("PathFolder")
        FreeTextBox1.ImageGalleryPath = path(1).ToString & "/gioithieu"

        ' Loading only on the first request keeps a postback from overwriting what the user typed.
        If IsPostBack = False Then
            If FnKH3.CheckNumQ(Request("Id")) > 0 Then
                LoadData()
            End If
        End If
        ' This is set on every load, including postbacks, because Load runs before
        ' btnSave_ServerClick, which uploads into this folder.
        sFolderPic = Server.MapPath(".") & "/" & Id_Stores & "/sanpham/"
    End Sub

    Public Sub LoadData()
        'Load du lieu sua bai viet
        Dim ds As DataSet
        Dim strSQL As String
        Dim iId As Integer
        ' A bad Id parses to 0, and when no row matches, the form fields stay as they are.
        Integer.TryParse(Request("Id"), iId)
        strSQL = "select * from tblOthers where id=" & iId.ToString
        ds = New Connector().getDataDS(strSQL, Nothing, False)
        If ds.Tables(0).Rows.Count > 0 Then
            File1.Value = ds.Tables(0).Rows(0)("title").ToString()
            FreeTextBox1.Text = ds.Tables(0).Rows(0)("content").ToString()
        End If
    End Sub
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick

        Try
            ' The upload result is split on '*'. For example, "ok*pic.jpg" puts pic.jpg into
            ' File1, "ok*N/A" keeps the current title, and any first part other than "ok" ends the
            ' save.
            Dim sImageURL As String = FnKH3.UploadPic(File, sFolderPic, 5, True)
            Dim ImgL1() As String = sImageURL.Split("*"c)
            If ImgL1(0).Equals("ok") Then
                If (ImgL1(1) <> "N/A") Then
                    File1.Value = ImgL1(1)
                End If
            Else
                Alert.InnerHtml = "Upload tập tin không hoàn tất!"
                Exit Sub
            End If

            ' A missing or non-positive Id creates a record with @id 0, and the save button is
            ' then disabled so a second click cannot add it again.
            If FnKH3.CheckNumQ(Request("Id")) <= 0 Then
                Dim k As String = SaveNewXML(0, File1.Value, FreeTextBox1.Text, iStatus)
                If k = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    btnSave.Disabled = True
                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            Else
                ' Request("Id") is converted to Integer implicitly, and a conversion error falls
                ' to the (HT) message below.
                Dim k As String = SaveNewXML(Request("Id"), File1.Value, FreeTextBox1.Text, iStatus)
                If k = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            End If
        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try

    End Sub

    Public Function SaveNewXML(ByVal Id As Integer, ByVal sTitle As String, ByVal sContent As String, ByVal iStatus As Integer) As String
        Dim arrList As New ArrayList
        Dim arrListChild As ArrayList
        Try
            arrListChild = New ArrayList
            arrListChild.Add("@id")
            arrListChild.Add(SqlDbType.Int)
            arrListChild.Add(Id)
            arrList.Add(arrListChild)

            arrListChild = New ArrayList
            arrListChild.Add("@id_store")
            arrListChild.Add(SqlDbType.Int)
            arrListChild.Add(Id_Stores)
            arrList.Add(arrListChild)

            arrListChild = New ArrayList
            arrListChild.Add("@title")
            arrListChild.Add(SqlDbType.NText)
            arrListChild.Add(sTitle)
            arrList.Add(arrListChild)

            arrListChild = New ArrayList
            arrListChild.Add("@content")
            arrListChild.Add(SqlDbType.NText)
            arrListChild.Add(sContent)
            arrList.Add(arrListChild)

            arrListChild = New ArrayList
            arrListChild.Add("@status")
            arrListChild.Add(SqlDbType.Int)
            arrListChild.Add(iStatus)
            arrList.Add(arrListChild)

            arrListChild = New ArrayList
            arrListChild.Add("@position")
            arrListChild.Add(SqlDbType.Int)
            arrListChild.Add(0)
            arrList.Add(arrListChild)

            Dim iCheck As Boolean = New Connector().ExecuteQuery("dvt_AddEditOthers1", arrList, True)

            If iCheck = True Then
                SaveNewXML = "ok"
            Else
                SaveNewXML = "not ok"
            End If
        Catch ex As Exception
            SaveNewXML = "not ok"
        End Try
    End Function

End Class
