Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Public Class norbeno_ControlA_CtrlDSBaiHat1
    Inherits System.Web.UI.UserControl

    Protected WithEvents Aler As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents gioithieuCTy As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents Title As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents File As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents storeFile As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnSave As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Alert As System.Web.UI.HtmlControls.HtmlGenericControl

    Private strSQL As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Public idData As Integer = 0
    Public iRow As Integer = 15
    Dim NumPage As Integer = 0
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared on each request, so only a message set during this request shows.
        Alert.InnerHtml = ""
        Id_Stores = CInt(Session("admin"))
        ' With no store in session, CInt turns Nothing into 0 and the control stops before loading
        ' anything; btnSave_ServerClick repeats the same check.
        If (Id_Stores = 0) Then
            Exit Sub
        End If

        If IsPostBack = False Then
            ' When FnKH3.CheckNumQ returns above 0 for the Id value, an existing tblMUSIC row is
            ' edited; otherwise the form starts blank for a new track.
            If (FnKH3.CheckNumQ(Request("Id")) > 0) Then
                LoadData()
            End If
        End If
    End Sub
    Public Sub LoadData()
        ' Request("Id") goes through CInt before it is joined to the query, so only an integer
        ' reaches the SQL text.
        Dim sSQL As String = "select * from tblMUSIC where id=" & CInt(Request("Id")).ToString
        Dim lData As DataSet
        Dim db As Connector = New Connector
        lData = db.getDataDS(sSQL, Nothing, False)
        If lData.Tables(0).Rows.Count > 0 Then
            Title.Value = lData.Tables(0).Rows(0).Item("title").ToString
            ' The stored file name is kept in the hidden storeFile, so a save without a new upload
            ' can reuse it.
            storeFile.Value = lData.Tables(0).Rows(0).Item("file").ToString
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds player.xml in the page's folder from every row of tblMUSIC (the query has no store
    ''' filter), writing an XSPF playlist with one track element per row.
    ''' </summary>
    Public Sub WriteFile()
        Dim lData As DataSet
        Dim db As Connector = New Connector
        Dim FinalPath As String

        Dim strSQL As String = "select * from tblMUSIC "

        lData = db.getDataDS(strSQL, Nothing, False)
        Dim mn As String
        mn = ""
        mn = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCr
        mn = mn & "<playlist version=""1"" xmlns=""http://xspf.org/ns/0/default.htm"">" & vbCr
        mn = mn & "<trackList>" & vbCr
        For Each dr As DataRow In lData.Tables(0).Rows
            mn = mn & "<track>" & vbCr
            mn = mn & "<title>mp3</title>" & vbCr
            ' The title goes into creator, escaped so that <, >, & and quotes can't break the XML,
            ' while each track's own title element is the fixed text mp3.
            mn = mn & ("<creator>" & System.Security.SecurityElement.Escape(dr.Item("title").ToString) & "</creator>" & vbCr)
            ' The location is the fixed base URL plus the escaped file name, so a file a.mp3 gives
            ' .../store/music/a.mp3.
            mn = mn & ("<location>" & "http://music.example/store/music/" & System.Security.SecurityElement.Escape(dr.Item("file").ToString) & "</location>" & vbCr)
            mn = mn & "<image></image>" & vbCr
            mn = mn & "</track>" & vbCr
        Next
        mn = mn & "</trackList></playlist>"
        FinalPath = Server.MapPath(".")
        FinalPath = FinalPath & "\player.xml"
        ' WriteAllText replaces the whole file on each save and writes UTF-8, which matches the
        ' encoding declared in the header.
        System.IO.File.WriteAllText(FinalPath, mn)
    End Sub

    Protected Sub btnSave_ServerClick(sender As Object, e As EventArgs) Handles btnSave.ServerClick
        If (Id_Stores = 0) Then
            Exit Sub
        End If
        Try
            ' A title is required; the upload is optional.
            If (Title.Value.Length <= 0) Then


                Alert.InnerHtml = "Chưa nhập tên."
                Exit Sub
            End If

            ' The result is split on "*": a first part of ok means success and the second part is
            ' the saved name, or N/A when nothing was uploaded; any other result is shown in an
            ' alert as the error text.
            Dim sPic As String = FnKH3.UploadPic(File, Server.MapPath(".") & "/upload/", 50, False)
            Dim sSplitC() = sPic.Split("*")
            If sSplitC(0).Equals("ok") Then
                Aler.InnerHtml = ""
                ' N/A keeps the file name already held in storeFile, so changing only the title
                ' does not lose the track's file.
                If sSplitC(1) <> "N/A" Then
                    sPic = sSplitC(1)
                Else : sPic = storeFile.Value
                End If
            Else
                Aler.InnerHtml = "<script>alert('" & sPic & "')</script>"
                Exit Sub
            End If

            ' No valid Id means an insert, so id 0 is sent to dvt_AddEditMUSIC.
            If (FnKH3.CheckNumQ(Request("Id")) <= 0) Then

                If (SaveNewXML(0, Title.Value, sPic) = "ok") Then

                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    ' After an insert the button is disabled, so a second click can't add the same
                    ' track twice; edits leave it enabled.
                    btnSave.Disabled = True
                    ' The playlist is rebuilt only after a save that succeeds.
                    WriteFile()

                    Exit Sub

                End If

            Else
                If (SaveNewXML(CInt(Request("Id")), Title.Value, sPic) = "ok") Then

                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    WriteFile()

                    Exit Sub

                End If
            End If
            ' Reached only when SaveNewXML returned something other than ok.
            Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
        Catch ex As Exception
            ' Any exception inside the Try, including one from the upload or from WriteFile, ends
            ' here.
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try
    End Sub
    ''' <summary>
    ''' Each parameter is a three-item ArrayList (name, SqlDbType, value) collected into Params; the
    ''' procedure name goes with the flag True, where the inline SQL elsewhere passes False.
    ''' Id_Stores must already be set by Page_Load, and any exception becomes "not ok", so callers
    ''' only compare strings.
    ''' </summary>
    Public Function SaveNewXML(ByVal Id As Integer, ByVal sTitle As String, ByVal sFile As String) As String
        Try


            Dim Params As New ArrayList
            Dim param As New ArrayList

            param.Add("@id")
            param.Add(SqlDbType.Int)
            param.Add(Id)
            Params.Add(param)

            param = New ArrayList

            param.Add("@id_store")
            param.Add(SqlDbType.Int)
            param.Add(Id_Stores)
            Params.Add(param)

            param = New ArrayList

            param.Add("@title")
            param.Add(SqlDbType.NVarChar)
            param.Add(sTitle)
            Params.Add(param)

            param = New ArrayList

            param.Add("@file")
            param.Add(SqlDbType.NVarChar)
            param.Add(sFile)
            Params.Add(param)



            If (New Connector).ExecuteQuery("dvt_AddEditMUSIC", Params, True) Then
                Return "ok"
            Else : Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
End Class
