Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class store_solredex1_ctrlTinTuc1KH
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Connection helper used by LoadDetailTT, while the related-news list goes through Connector
    ''' instead.
    ''' </summary>
    Dim cConn As clsConnectKH3 = New clsConnectKH3
    Dim strSQL As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    ''' <summary>
    ''' News id from the DSTT query value. It drives the detail query and is also passed to
    ''' BuildRelatedNews.
    ''' </summary>
    Dim Index As Integer
    Dim iLanguage As Integer = 0
    Dim idEng As Integer
    Dim idHoa As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("index")
        ' Layout settings load first because the language branch below reads iLanguage.
        GetDataXML(Id_Stores)
        If IsNumeric(Request.QueryString("DSTT")) Then
            Index = Request.QueryString("DSTT")
        Else
            Response.Write("Đường dẫn trang web Chi Tiết Tin Tức không hợp lệ.")
            ' Response.End stops the request, so LoadDetailTT never runs with a non-numeric DSTT.
            Response.End()
        End If

        LoadDetailTT()
        ' The translations replace exact Vietnamese fragments in the markup LoadDetailTT just
        ' produced. They must therefore run after it, and they only change text that matches these
        ' strings exactly.
        If Id_Stores = 2 Then
            CTMT.InnerHtml = "DETAIL"
            Info.InnerHtml = Info.InnerHtml.Replace("<a class='date-update'>Cập nhật ngày :", "<a class='date-update'>Update :")
            Info.InnerHtml = Info.InnerHtml.Replace("<span><b>Các tin đáng chú ý khác</b></span>", "<span><b>Other News</b></span>")
            ' Adds lng=2 to each query-only link unless the markup already contains "?lng=2" past
            ' its first character; for example, href='?DSTT=7' becomes href='?lng=2&DSTT=7'.
            If Not (Info.InnerHtml.IndexOf("?lng=2") > 0) Then Info.InnerHtml = Info.InnerHtml.Replace("href='?", "href='?lng=2&")

        ElseIf Request.QueryString("lng") = 2 Or iLanguage = 5 Then
            CTMT.InnerHtml = "詳細"
            Info.InnerHtml = Info.InnerHtml.Replace("<a class='date-update'>Cập nhật ngày :", "<a class='date-update'>更新 :")
            Info.InnerHtml = Info.InnerHtml.Replace("<span><b>Các tin đáng chú ý khác</b></span>", "<span><b>其他新聞</b></span>")

        End If
    End Sub

    ''' <summary>
    ''' Fetches the news item through the dvt_LoadChiTietTT procedure and puts its name in the
    ''' heading. It then appends the detail markup, the related-news list and a clearing div. No row
    ''' empties Info, and an exception replaces it with an error message.
    ''' </summary>
    Public Sub LoadDetailTT()
        'Lấy dữ liệu cho Chi tiết Tin Tức
        Try
            Dim sql As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("dvt_LoadChiTietTT", cConn.Conn)
            sql = cConn.AddIdParameter(sql, Index)
            Dim ds As DataSet = New DataSet
            sql.Fill(ds)
            Dim Str As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                'Tên của Tin Tức
                CTMT.InnerHtml = ds.Tables(0).Rows(0).Item("name").ToString
                'Danh sách Tin Tức
                Str += FnKH3.BuildNewsDetail(ds)
                'Danh sách Tin Tức
                Str += LoadDSTT()
                Str += "<div style='clear:both'></div>"
                Info.InnerHtml = Str
            Else
                Info.InnerHtml = ""
            End If

        Catch ex As Exception
            Info.InnerHtml = "Hiển thị chi tiết Tin Tức không hoàn tất.<br>"
        End Try
    End Sub

    ''' <summary>
    ''' Loads all news of the store through dvt_LoadTT, passing each parameter as a list of name,
    ''' SqlDbType and value. Errors return a message string instead of throwing, so the detail above
    ''' still shows.
    ''' </summary>
    Function LoadDSTT() As String
        Dim Str As String = ""
        'Load tất cả các Tin Tức của cửa hàng iStore
        Try
            Dim ds As DataSet = New DataSet
            Dim cThamSo As ArrayList = New ArrayList

            Dim paramid_store As ArrayList = New ArrayList
            paramid_store.Add("id_store")
            paramid_store.Add(SqlDbType.Int)
            paramid_store.Add(Id_Stores)
            cThamSo.Add(paramid_store)

            ds = New Connector().getDataDS("dvt_LoadTT", cThamSo, True)
            If ds.Tables(0).Rows.Count > 0 Then
                Str = FnKH3.BuildRelatedNews(ds, Id_Stores, Index)
            Else
                Str = ""
            End If
        Catch ex As Exception
            Str = "Hiển thị danh sách Tin Tức không hoàn tất.<br>"
        End Try
        Return Str
    End Function

    Sub GetDataXML(ByVal Index As Integer)
        ' Loading data from xml
        Try
            Dim dr() As Data.DataRow
            Dim ds As Data.DataSet = New Data.DataSet
            Dim dt As Data.DataTable
            Dim path As String
            path = Dir$(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            If path <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ' Unlike the other controls, a missing store layout falls back to the shared
                ' store/layout.xml. The row must still carry this store's id, or the defaults
                ' stay.
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            dt = ds.Tables("layout")
            dr = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                idEng = GetTextXML1(dr, "idEng")
                iLanguage = GetTextXML1(dr, "language")
                idHoa = GetTextXML1(dr, "idHoa")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Function GetTextXML(ByVal dr() As Data.DataRow, ByVal str As String) As String
        Try
            GetTextXML = dr(0)(str).ToString
        Catch ex As Exception
            GetTextXML = ""
        End Try
    End Function
    ''' <summary>
    ''' Column text converted to Integer; empty, non-numeric or missing values give 0, so "5" gives
    ''' 5 but "" gives 0.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As Data.DataRow, ByVal str As String) As Integer
        Try
            GetTextXML1 = dr(0)(str).ToString
        Catch ex As Exception
            GetTextXML1 = 0
        End Try
    End Function
End Class
