' Builds the admin page header. Page_Load shows both language cells and highlights the one that
' matches the session admin id. It then forces the store id to 1 and asks FnKH3.GetDataXML to load
' the configuration for store 1. SetLanguage swaps the default menu labels in nav for FnKH3's
' configured strings. LoadMenuNews builds links for the top-level news categories, and because of
' the reset in Page_Load it reads store 1 when called after load.
Imports System.Data.SqlClient

Partial Class store_Admin_ctrlHeaderKHadmin
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    Dim cConn As New clsConnectKH3
    Dim sL = "None"
    Dim Id_Stores As Integer

    Public Function GetNameHost() As String
        GetNameHost = "admin"
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Xu ly hien thi tieng viet va tieng anh neu ong ba muon
        Id_Stores = Session("admin")
        tdLng1.Visible = True
        tdLng2.Visible = True

        ' The current language label is wrapped in bold yellow; if the label text is not in the
        ' cell, Replace leaves it unchanged.
        If Id_Stores = 1 Then
            tdLng1.InnerHtml = tdLng1.InnerHtml.Replace("Tiếng việt", "<b style='color:#FFFF00'>Tiếng việt</b>")
        Else
            tdLng2.InnerHtml = tdLng2.InnerHtml.Replace("English", "<b style='color:#FFFF00'>English</b>")
        End If
        ' The id is reset after highlighting, so the configuration load and LoadMenuNews use store
        ' 1 whatever the session holds.
        Id_Stores = 1

        '----------------Lay thong tin cau hinh static---------------------
        FnKH3.GetDataXML(Id_Stores)
    End Sub

    Public Sub SetLanguage()   '----------------Change Langgue--------------------

        ' Each label is replaced only when its configured string is non-empty, so an empty setting
        ' keeps the default label.
        If FnKH3.sTrangchu <> "" Then
            nav.InnerHtml = nav.InnerHtml.Replace("Trang Chủ", FnKH3.sTrangchu)

        End If

        If FnKH3.sGioithieu <> "" Then
            nav.InnerHtml = nav.InnerHtml.Replace("Giới thiệu", FnKH3.sGioithieu)

        End If

        If FnKH3.sKhuyenmai <> "" Then
            nav.InnerHtml = nav.InnerHtml.Replace("Khuyến mãi", FnKH3.sKhuyenmai)
        End If

        If FnKH3.sDichVu <> "" Then
            nav.InnerHtml = nav.InnerHtml.Replace("Dịch vụ", FnKH3.sDichVu)
        End If

        If FnKH3.sDaily <> "" Then
            nav.InnerHtml = nav.InnerHtml.Replace("Đại lý", FnKH3.sDaily)
        End If

        If FnKH3.sTintuc <> "" Then
            nav.InnerHtml = nav.InnerHtml.Replace("Tin tức", FnKH3.sTintuc)
        End If

        If FnKH3.sLienHe <> "" Then
            nav.InnerHtml = nav.InnerHtml.Replace("Liên hệ", FnKH3.sLienHe)
        End If

    End Sub
    Public Function LoadMenuNews() As String
        Dim kh3 As String = ""
        Try
            Dim dsnew As DataSet

            ' id_parents=0 selects only top-level categories.
            dsnew = New Connector().getDataDS("select * from tblglobalnew where id_parents=0 and id_store=" & Id_Stores, Nothing, False)
            If dsnew.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In dsnew.Tables(0).Rows
                    ' Each category becomes a link of the form ?L=DSTT&DSTT=<id> with catetitle as
                    ' its text, and no rows gives an empty string.
                    kh3 &= "<a class='sample_attach' href='?L=DSTT&DSTT=" & dr("id").ToString & "'>" & dr("catetitle") & "</a>"
                Next
            End If
            Return kh3
        Catch ex As Exception
            ' On any failure, the literal text "error" is returned in place of the markup.
            Return "error"
        End Try
    End Function

    Private Function AddStoreIdParameter(ByVal Cmd As SqlClient.SqlDataAdapter, ByVal ID_Store As Integer) As SqlClient.SqlDataAdapter
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure
        Cmd.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Id_Stores", SqlDbType.Int, 4))
        Cmd.SelectCommand.Parameters("@Id_Stores").Value = ID_Store
        Return Cmd
    End Function

End Class
