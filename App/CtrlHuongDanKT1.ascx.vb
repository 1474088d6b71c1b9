Imports System
Imports System.Collections
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports FreeTextBoxControls

Partial Class KH_ControlA_CtrlHuongDanKT1
    Inherits System.Web.UI.UserControl

    Dim strSQL As String
    Dim Id_Stores, Id_Parents, Id_Global As Integer
    Public idData As Integer = 0, iRow As Integer = 15
    Dim NumPage As Integer = 0, iStatus As Integer = 0
    ''' <summary>
    ''' On a postback this runs before btnSave_ServerClick, so iStatus is already set when the save
    ''' reads it: 5 when L=HDKT1, otherwise 0.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        ' If the session value is missing, implicit conversion turns it into 0.
        Id_Stores = Session("admin")
        ' PathFolder must hold an ArrayList with at least two entries, because the second entry is
        ' the base folder for the editor's image gallery.
        Dim vt As ArrayList = Session("PathFolder")
        FreeTextBox1.ImageGalleryPath = vt(1).ToString & "/" & "gioithieu"
        ' Existing content loads only on the first request, and only when CheckNumQ gives a
        ' positive value for Id. On postbacks the posted title and editor text are kept instead of
        ' being overwritten.
        If Not IsPostBack Then If FnKH3.CheckNumQ(Request("Id")) > 0 Then LoadData()
        FnKH3.GetDataXML(Id_Stores)
        If Request("L") = "HDKT1" Then
            iStatus = 5
            ' Uses a fixed heading when FnKH3.sDaily is empty after the GetDataXML call above.
            If FnKH3.sDaily = "" Then TITLE1.InnerHtml = "Đại lý" Else TITLE1.InnerHtml = FnKH3.sDaily
            ' Both buttons navigate on the client through Loadform: back to the HDKT view, or to a
            ' blank HDKT1 form that has no Id.
            btnBack.Attributes.Add("onclick", "Loadform('?L=HDKT')")
            btnNew.Attributes.Add("onclick", "Loadform('?L=HDKT1')")
        End If
    End Sub
    ''' <summary>
    ''' TryParse leaves idValue at 0 for a non-numeric Id, so Id=abc queries id=0. The query also
    ''' filters on id_store, so an id from another store returns no rows and the fields stay empty.
    ''' </summary>
    Sub LoadData()
        Dim ds As DataSet
        Dim idValue As Integer = 0
        Integer.TryParse(Request("Id"), idValue)
        Dim sqlQuery As String = "select * from tblOthers where id=" & idValue.ToString & " and id_store=" & Id_Stores.ToString
        Dim cls As Connector = New Connector()
        ds = cls.getDataDS(sqlQuery, Nothing, False)
        If ds.Tables(0).Rows.Count > 0 Then
            Title.Value = ds.Tables(0).Rows(0).Item("title").ToString
            FreeTextBox1.Text = ds.Tables(0).Rows(0).Item("content").ToString
        End If
    End Sub
    ''' <summary>
    ''' Picks insert or update from Id. Without a positive Id the record is saved with id 0;
    ''' otherwise it must first pass BelongsToStore.
    ''' </summary>
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Try
            If FnKH3.CheckNumQ(Request("Id")) <= 0 Then
                If SaveNewXML(0, Title.Value, FreeTextBox1.Text, iStatus) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    ' The button is disabled after an insert because Id is still absent on the
                    ' next postback. Another click would take this branch again and send id 0 once
                    ' more.
                    btnSave.Disabled = True
                Else
                    ' Failures are wrapped in a script tag so the browser shows an alert, while
                    ' success is shown as plain text.
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            Else
                Dim idValue As Integer = 0
                Integer.TryParse(Request("Id"), idValue)
                ' AndAlso short-circuits, so SaveNewXML is never called for an id that
                ' BelongsToStore does not find for this store.
                If BelongsToStore(idValue) AndAlso SaveNewXML(Request("Id"), Title.Value, FreeTextBox1.Text, iStatus) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one from the ownership query, ends here as a message and
            ' does not leave the handler.
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when a tblOthers row with this id also carries the current session's
    ''' id_store.
    ''' </summary>
    Private Function BelongsToStore(ByVal id As Integer) As Boolean
        Dim cls As Connector = New Connector()
        Dim ds As DataSet = cls.getDataDS("select id from tblOthers where id=" & id.ToString & " and id_store=" & Id_Stores.ToString, Nothing, False)
        Return ds.Tables(0).Rows.Count > 0
    End Function
    ''' <summary>
    ''' Builds the procedure arguments as three-item lists of name, SqlDbType and value, and passes
    ''' them to Connector.ExecuteQuery with dvt_AddEditOthers1. Returns "ok" only when ExecuteQuery
    ''' reports True; a False result or an exception gives "not ok".
    ''' </summary>
    Function SaveNewXML(ByVal Id As Integer, ByVal sTitle As String, ByVal sContent As String, ByVal iStatus As Integer) As String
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
            arrtemp1.Add(SqlDbType.NText)
            arrtemp1.Add(sTitle)
            arrPara.Add(arrtemp1)

            arrtemp1 = New ArrayList()
            arrtemp1.Add("@content")
            arrtemp1.Add(SqlDbType.NText)
            arrtemp1.Add(sContent)
            arrPara.Add(arrtemp1)

            arrtemp1 = New ArrayList()
            arrtemp1.Add("@status")
            arrtemp1.Add(SqlDbType.Int)
            arrtemp1.Add(iStatus)
            arrPara.Add(arrtemp1)

            arrtemp1 = New ArrayList()
            ' Position is always sent as 0 from this control.
            arrtemp1.Add("@position")
            arrtemp1.Add(SqlDbType.Int)
            arrtemp1.Add(0)
            arrPara.Add(arrtemp1)

            Dim cls As Connector = New Connector()
            If cls.ExecuteQuery("dvt_AddEditOthers1", arrPara, True) = True Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
End Class
