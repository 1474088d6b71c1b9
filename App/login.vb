Public Class Login
    Inherits System.Web.UI.Page
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Luu tru folder knh
        Dim alPath As New ArrayList
        alPath.Add(0)
        alPath.Add("/" & "solvevio" & "/" & 2)
        Session("PathFolder") = alPath

        ' CheckAdmin may already have written a captcha alert before returning False, so that
        ' response then carries two alert scripts.
        If CheckAdmin() = False Then
            Response.Write("<script>alert('Thông tin đăng nhập không hợp lệ. Vui lòng kiểm tra lại thông tin đăng nhập!'); window.location.href='dangnhap.htm'</script>")
        Else
            Response.Redirect("admin.aspx")
        End If
    End Sub

    Public Function CheckAdmin() As Boolean
        Try
            ' With no captcha text in the session, the login is rejected before the database is
            ' queried.
            If Not Session("CaptchaImageText") Is Nothing Then
                Dim captchaText As String = Session("CaptchaImageText").ToString()
                Session.Remove("CaptchaImageText")
                If Request.Form("txtCode") <> captchaText Then
                    Response.Write("<script>alert('Mã kiểm tra không hợp lệ. Vui lòng kiểm tra lại thông tin đăng nhập!'); window.location.href='dangnhap.htm'</script>")
                    Return False
                End If
            Else
                Response.Write("<script>alert('Mã kiểm tra không hợp lệ. Vui lòng kiểm tra lại thông tin đăng nhập!'); window.location.href='dangnhap.htm'</script>")
                Return False
            End If
            'Declare params
            Dim param As New ArrayList

            Dim alp As New ArrayList

            ' Each parameter is a three-item list of name, SQL type and value, and @id is always
            ' sent as -1.
            alp.Add("@id")
            alp.Add(SqlDbType.Int)
            alp.Add(-1)
            param.Add(alp)

            alp = New ArrayList
            alp.Add("@name")
            alp.Add(SqlDbType.NVarChar)
            alp.Add(Request.Form("tbuser"))
            param.Add(alp)

            alp = New ArrayList
            alp.Add("@password")
            alp.Add(SqlDbType.NVarChar)
            alp.Add(Request.Form("tbpass"))
            param.Add(alp)

            Dim ds As DataSet = New Connector().getDataDS("dvt_Login", param, True)
            If ds.Tables(0).Rows.Count > 0 Then ' kiem tra dang nhap thanh cong     
                Dim cnn As New Connector
                Dim qRet As Boolean
                ' The session id stored here is how KH_Admin finds the logged-in admin, so a later
                ' login for the same row replaces it and turns the earlier session away. The
                ' language is reset to 1 on each login.
                qRet = cnn.ExecuteQuery("update tbllogin set session='" & Session.SessionID & "' , language=1" & " where id=" & ds.Tables(0).Rows(0).Item("id"), Nothing, False)
                Session("IdAdmin") = ds.Tables(0).Rows(0).Item("id")
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Any exception, such as a result set with no tables, counts as a failed login.
            Return False
        End Try
    End Function
End Class
