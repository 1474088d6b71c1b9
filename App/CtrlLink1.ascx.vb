Imports System.Data.SqlClient

Partial Class ControlA_CtrlLink1
    Inherits System.Web.UI.UserControl

    Dim strSQL As String
    Dim Id_Stores, Id_Parents, Id_Global As Integer
    Public idData As Integer = 0
    Public iRow As Integer = 15
    Dim NumPage As Integer = 0
    Dim iStatus As Integer = 0
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        ' Every link read or written here belongs to store 1.
        Id_Stores = 1
        ' Any L other than "LINK1", including none, takes the web-link branch.
        If Request("L") = "LINK1" Then
            iStatus = 0
            TITLE1.InnerHtml = "Sản phẩm khác"
            ' The buttons only run a client-side Loadform call that reloads the list or a blank
            ' form for the current kind.
            btnBack.Attributes.Add("onclick", "Loadform('?L=LINK')")
            btnNew.Attributes.Add("onclick", "Loadform('?L=LINK1')")
        Else
            iStatus = 1
            TITLE1.InnerHtml = "Liên kết web"
            btnBack.Attributes.Add("onclick", "Loadform('?L=LK')")
            btnNew.Attributes.Add("onclick", "Loadform('?L=LK1')")
        End If

        ' Fields are filled only on first load so values the user typed are not replaced on
        ' postback.
        If Not IsPostBack Then
            If FnKH3.CheckNumQ(Request("Id")) > 0 Then
                LoadData()
            End If
        End If
    End Sub
    Sub LoadData()
        Dim dsData As DataSet
        ' Val keeps the leading number, so "12abc" reads row 12 and "abc" reads id 0.
        Dim strSQL As String = "select * from tblLink where id=" & Val(Request("Id").ToString)
        dsData = New Connector().getDataDS(strSQL, Nothing, False)
        If dsData.Tables(0).Rows.Count > 0 Then
            Title.Value = dsData.Tables(0).Rows(0)("name").ToString
            Url.Value = dsData.Tables(0).Rows(0)("url").ToString
            ddlTypeLink.SelectedValue = dsData.Tables(0).Rows(0)("typelink")
        End If
    End Sub
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Try
            If Title.Value.Length <= 0 Then
                Alert.InnerHtml = "Chưa nhập tên."
                Exit Sub
            End If
            If Url.Value.Length <= 0 Then
                Alert.InnerHtml = "Chưa nhập địa chỉ web."
                Exit Sub
            End If
            ' When CheckNumQ gives zero or less the record is new and Id 0 is sent; Save is then
            ' disabled so the same form cannot post a second insert.
            If FnKH3.CheckNumQ(Request("Id")) <= 0 Then
                If SaveNewXML(0, Title.Value, Url.Value, iStatus, ddlTypeLink.SelectedValue) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    btnSave.Disabled = True
                    Exit Sub
                End If
            Else
                ' Request("Id") and the selected type are converted to Integer implicitly; a
                ' non-numeric value throws and reaches the catch below.
                If SaveNewXML(Request("Id"), Title.Value, Url.Value, iStatus, ddlTypeLink.SelectedValue) = "ok" Then
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    Exit Sub
                End If
            End If
            ' Reached only when SaveNewXML did not return "ok".
            Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try
    End Sub
    ''' <summary>
    ''' Builds one entry per procedure parameter, each an ArrayList of name, SqlDbType and value, in
    ''' the form Connector.ExecuteQuery takes; image is always "N/A" and position 0.
    ''' </summary>
    Function SaveNewXML(ByVal Id As Integer, ByVal sTitle As String, ByVal sUrl As String, ByVal iStatus As Integer, ByVal iTypeLink As Integer) As String
        Try
            Dim arrParams As New ArrayList
            Dim arrParam As New ArrayList
            arrParam.Add("@id")
            arrParam.Add(SqlDbType.Int)
            arrParam.Add(Id)
            arrParams.Add(arrParam)
            arrParam = New ArrayList
            arrParam.Add("@id_store")
            arrParam.Add(SqlDbType.Int)
            arrParam.Add(Id_Stores)
            arrParams.Add(arrParam)
            arrParam = New ArrayList
            arrParam.Add("@name")
            arrParam.Add(SqlDbType.NVarChar)
            arrParam.Add(sTitle)
            arrParams.Add(arrParam)
            arrParam = New ArrayList
            arrParam.Add("@url")
            arrParam.Add(SqlDbType.NVarChar)
            arrParam.Add(sUrl)
            arrParams.Add(arrParam)
            arrParam = New ArrayList
            arrParam.Add("@image")
            arrParam.Add(SqlDbType.NVarChar)
            arrParam.Add("N/A")
            arrParams.Add(arrParam)
            arrParam = New ArrayList
            arrParam.Add("@status")
            arrParam.Add(SqlDbType.NVarChar)
            arrParam.Add(iStatus)
            arrParams.Add(arrParam)
            arrParam = New ArrayList
            arrParam.Add("@typelink")
            arrParam.Add(SqlDbType.NVarChar)
            arrParam.Add(iTypeLink)
            arrParams.Add(arrParam)
            arrParam = New ArrayList
            arrParam.Add("@position")
            arrParam.Add(SqlDbType.NVarChar)
            arrParam.Add(0)
            arrParams.Add(arrParam)
            ' The True flag goes with a procedure name here, while the other calls pass False with
            ' plain SQL text; any exception also yields "not ok".
            If New Connector().ExecuteQuery("dvt_AddEditLink", arrParams, True) Then
                Return "ok"
            End If
            Return "not ok"
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
End Class
