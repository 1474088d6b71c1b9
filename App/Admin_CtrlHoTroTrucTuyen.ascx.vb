Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.Hosting
Imports System.Web.Mail.MailMessage
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class store_Admin_CtrlHoTroTrucTuyen
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    Public Id_Stores As Integer

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The message is cleared at each load, so text set by an earlier save does not linger
        ' after a later postback.
        Alert.InnerHtml = ""
        ' The store is fixed at 1, and btnSave sends the same value as @id, so loading and saving
        ' target the same tblstores row.
        Id_Stores = 1

        FreeTextBox1.Height = Unit.Pixel(200)
        ' View1 runs only on the first request. On postback, the posted values of Ten and
        ' FreeTextBox1 therefore survive to btnSave instead of being overwritten from the
        ' database.
        If IsPostBack = False Then
            View1()
        End If
    End Sub
    Sub View1()

        Try
            Dim DS As New DataSet
            DS = New Connector().getDataDS("select * from tblstores where id=" & Id_Stores, Nothing, False)
            Dim Newdate As String = ""
            If DS.Tables(0).Rows.Count > 0 Then
                ' A null email or email1 cannot be assigned as text and throws, which lands in the
                ' catch and shows the error message.
                Ten.Value = DS.Tables(0).Rows(0).Item("email")
                FreeTextBox1.Text = DS.Tables(0).Rows(0).Item("email1")
            End If


        Catch ex As Exception
            Alert.InnerHtml = "Hiển thị thông tin không hoàn tất.<br>"
        End Try
    End Sub


    Protected Sub btnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Try
            Dim Params As New ArrayList()
            Dim param As New ArrayList
            param.Add("@id") : param.Add(SqlDbType.Int) : param.Add(Id_Stores) : Params.Add(param)

            param = New ArrayList
            param.Add("@email") : param.Add(SqlDbType.NText) : param.Add(Ten.Value) : Params.Add(param)

            param = New ArrayList
            param.Add("@email1") : param.Add(SqlDbType.NText) : param.Add(FreeTextBox1.Text) : Params.Add(param)

            ' True is passed with a procedure name. On success the handler returns with the
            ' message left empty. A false result and an exception set different texts, and the
            ' "(HT)" suffix marks the exception path.
            If New Connector().ExecuteQuery("dvt_UpdateOnline", Params, True) Then
                Return
            Else
                Alert.InnerHtml = "Cập nhật thông tin không hoàn tất."
            End If
        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try
    End Sub

End Class
