Imports System.Data.SqlClient
Imports Connector
Imports System.Collections

Partial Class store_Admin_ctrlGioiThieuKHadmin
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' View1 declares its own local cConn, so this field is not the connection used there.
    ''' </summary>
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Public Id_Stores As Integer
    ''' <summary>
    ''' These fields are filled only by GetDataXML. They stay 0 or empty when layout.xml or its
    ''' matching row is missing.
    ''' </summary>
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iHoa As Integer = 0
    Dim sgioithieuCTy As String = ""
    Dim sgioithieuCTy1 As String = ""
    Dim sgioithieuCTy2 As String = ""

    ''' <summary>
    ''' Returns the session key under which the current store id is kept. CtrlDSTT reads the same
    ''' "admin" key.
    ''' </summary>
    Function GetNameHost() As String
        Return "admin"
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aler.InnerHtml = ""
        Id_Stores = Session(GetNameHost())
        Dim pathFolder As ArrayList
        ' PathFolder must hold an ArrayList with at least two elements. Its second element is the
        ' base folder for the editor's image gallery.
        pathFolder = Session("PathFolder")
        FreeTextBox1.ImageGalleryPath = pathFolder(1).ToString & "/gioithieu"

        ' Loading only on the first request keeps the text posted back by the editor, so btnEdit
        ' saves the user's edits rather than the stored text.
        If Not IsPostBack Then
            Call View1()
        End If
    End Sub

    Sub View1()
        Try
            Dim cConn As New clsConnectKH3
            Dim str As String = "select * from tblstores where id=" & Id_Stores
            Dim da As New SqlClient.SqlDataAdapter(str, cConn.Conn)
            Dim ds As New DataSet
            da.Fill(ds)
            Dim sRecordset As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                ' A NULL introduce value fails the string assignment, and the catch message is
                ' shown instead.
                FreeTextBox1.Text = ds.Tables(0).Rows(0)("introduce")

            Else
                FreeTextBox1.Text = "Không có Giới Thiệu."
            End If
        Catch ex As Exception
            FreeTextBox1.Text = "Hiển thị thông tin Giới Thiệu không hoàn tất.<br>"
        End Try
    End Sub

    ''' <summary>
    ''' Reads store/{Index}/layout.xml under the current folder. Dir returns an empty string when
    ''' the file is absent, so the method exits without touching the fields.
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                Exit Sub
            End If
            Dim dt As DataTable = ds.Tables("layout")
            Dim dr1() As System.Data.DataRow
            ' The filter compares as text. For example, Index 7 builds the expression id='7'.
            dr1 = dt.Select("id='" & Index & "'")
            If dr1.GetLength(0) > 0 Then

                iLanguage = GetTextXML1(dr1, "language")
                idEng = GetTextXML1(dr1, "idEng")
                iHoa = GetTextXML1(dr1, "idHoa")

                sgioithieuCTy = GetTextXML(dr1, "gioithieuCTy")
                sgioithieuCTy1 = GetTextXML(dr1, "gioithieuCTy1")
                sgioithieuCTy2 = GetTextXML(dr1, "gioithieuCTy2")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the named column of the first matching row as text, or "" when the column is
    ''' missing.
    ''' </summary>
    Function GetTextXML(ByVal dr() As System.Data.DataRow, ByVal str As String) As String
        Try
            Return dr(0)(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Like GetTextXML but as an integer. Missing columns or text such as "abc" give 0.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As System.Data.DataRow, ByVal str As String) As Integer
        Try
            Return CInt(dr(0)(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Saves the editor text for the current store through dvt_UpdateIntroduce. The parameters are
    ''' built in the same name, type, value form used in CtrlThanhVien_Hinh1, with the text sent as
    ''' NText.
    ''' </summary>
    Protected Sub btnEdit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.ServerClick
        Dim coll, ccoll As ArrayList
        coll = New ArrayList()
        ccoll = New ArrayList()
        ccoll.Add("@Id")
        ccoll.Add(SqlDbType.Int)
        ccoll.Add(Id_Stores)
        coll.Add(ccoll)

        ccoll = New ArrayList()
        ccoll.Add("@Introduce")
        ccoll.Add(SqlDbType.NText)
        ccoll.Add(FreeTextBox1.Text)
        coll.Add(ccoll)
        Dim strResult As Boolean
        Dim clsCon As New Connector()
        strResult = clsCon.ExecuteQuery("dvt_UpdateIntroduce", coll, True)
        ' Success or failure is reported as a browser alert through Aler.
        If strResult Then
            Aler.InnerHtml = "<script>alert('Cập nhật thông tin hoàn tất!')</script>"
        Else
            Aler.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất!')</script>"
        End If
    End Sub
End Class
