Imports System
Imports System.IO
Imports System.Collections
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls

Partial Class store_Admin_CtrlDownload1
    Inherits System.Web.UI.UserControl

    Dim strSQL As String
    ''' <summary>
    ''' Id_Stores comes from the admin session; a missing value becomes 0.
    ''' </summary>
    Dim Id_Stores, Id_Parents, Id_Global As Integer
    Public idData As Integer = 0, iRow As Integer = 15
    Dim NumPage As Integer = 0
    ''' <summary>
    ''' When Id_Stores is 0 nothing is loaded. Otherwise an existing download is loaded only on the
    ''' first request, and only when CheckNumQ gives a positive value for Id.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        Id_Stores = Session("admin")
        If Id_Stores = 0 Then

        Else

            If Not IsPostBack Then If FnKH3.CheckNumQ(Request("Id")) > 0 Then LoadData()
        End If
    End Sub
    ''' <summary>
    ''' Reads the record only if it belongs to the current store; a non-numeric Id becomes 0 through
    ''' TryParse. The stored file name goes into storeFile, so a later save without a new upload can
    ''' keep it.
    ''' </summary>
    Sub LoadData()
        Dim ds As DataSet
        Dim idValue As Integer = 0
        Integer.TryParse(Request("Id"), idValue)
        Dim sqlQuery As String = "select * from tblDownload where id=" & idValue.ToString & " and id_store=" & Id_Stores.ToString
        Dim cls As Connector = New Connector()
        ds = cls.getDataDS(sqlQuery, Nothing, False)
        If ds.Tables(0).Rows.Count > 0 Then
            Title.Value = ds.Tables(0).Rows(0).Item("title").ToString
            storeFile.Value = ds.Tables(0).Rows(0).Item("file").ToString

        End If
    End Sub
    ''' <summary>
    ''' Checks the title, uploads the file, then inserts or updates. The title check runs first, so
    ''' nothing is uploaded for an unnamed entry.
    ''' </summary>
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Try
            If Title.Value.Length <= 0 Then
                Alert.InnerHtml = "Chưa nhập tên."
                Exit Sub
            End If
            Dim check As String
            ' The result is split on '*'. A first part of "ok" counts as success, and a second
            ' part of "N/A" keeps the stored file name: "ok*N/A" saves storeFile.Value, while
            ' "ok*a.pdf" saves a.pdf.
            Dim s As String = FnKH3.UploadPic(File, Server.MapPath(".") & "/upload/", 50, False)
            Dim temp As String() = s.Split("*"c)
            If temp(0).Equals("ok") Then
                Aler.InnerHtml = ""
                ' An "ok" result with no '*' has no second part, so temp(1) throws and the outer
                ' Catch shows the (HT) message.
                If temp(1) <> "N/A" Then check = temp(1) Else check = storeFile.Value
            Else
                ' Any other result is shown word for word in an alert, and nothing is saved.
                Aler.InnerHtml = "<script>alert('" & s & "')</script>"
                Exit Sub

            End If
            ' Without a positive Id the entry is inserted with id 0. Otherwise BelongsToStore must
            ' confirm the id first, and AndAlso skips the save when it does not.
            If FnKH3.CheckNumQ(Request("Id")) <= 0 Then
                If SaveNewXML(0, Title.Value, check) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    ' The button is disabled after an insert because Id stays absent on the next
                    ' postback, so another click would insert again.
                    btnSave.Disabled = True
                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            Else
                Dim idValue As Integer = 0
                Integer.TryParse(Request("Id"), idValue)
                If BelongsToStore(idValue) AndAlso SaveNewXML(Request("Id"), Title.Value, check) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            End If
        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when a tblDownload row with this id carries the session's id_store.
    ''' </summary>
    Private Function BelongsToStore(ByVal id As Integer) As Boolean
        Dim cls As Connector = New Connector()
        Dim ds As DataSet = cls.getDataDS("select id from tblDownload where id=" & id.ToString & " and id_store=" & Id_Stores.ToString, Nothing, False)
        Return ds.Tables(0).Rows.Count > 0
    End Function
    ''' <summary>
    ''' Sends id, id_store, title and file as name, SqlDbType and value triples to
    ''' dvt_AddEditDownload; the caller passes id 0 for a new entry. Returns "ok" only when
    ''' ExecuteQuery reports True; an exception gives "not ok".
    ''' </summary>
    Function SaveNewXML(ByVal Id As Integer, ByVal sTitle As String, ByVal sFile As String) As String
        Try
            Dim arrPara As New ArrayList
            Dim arrtemp1 As New ArrayList

            arrtemp1 = New ArrayList()
            arrtemp1.Add("@id")
            arrtemp1.Add(SqlDbType.Int)
            arrtemp1.Add(Id)
            arrPara.Add(arrtemp1)

            arrtemp1 = New ArrayList()
            arrtemp1.Add("@id_store")
            arrtemp1.Add(SqlDbType.Int)
            arrtemp1.Add(Id_Stores)
            arrPara.Add(arrtemp1)

            arrtemp1 = New ArrayList()
            arrtemp1.Add("@title")
            ' Text values are sent as NVarChar here, while the tblOthers saves use NText.
            arrtemp1.Add(SqlDbType.NVarChar)
            arrtemp1.Add(sTitle)
            arrPara.Add(arrtemp1)

            arrtemp1 = New ArrayList()
            arrtemp1.Add("@file")
            arrtemp1.Add(SqlDbType.NVarChar)
            arrtemp1.Add(sFile)
            arrPara.Add(arrtemp1)

            Dim cls As Connector = New Connector()
            If cls.ExecuteQuery("dvt_AddEditDownload", arrPara, True) = True Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
End Class
