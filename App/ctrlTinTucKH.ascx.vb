' Renders a paged news list for the store whose index is in the session. On load, it first reads
' the store's layout settings from an XML file. It then fetches that store's news rows through a
' stored procedure and builds a "page n / total" pager and the HTML for one screen of records.
' Finally it rewrites fixed Vietnamese labels in that HTML for store indexes 2 and 3, so this step
' must run after the list is built. A separate method sets the news heading from a category title
' looked up by the DMTT request value.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Collections

Partial Class store_solredex1_ctrlTinTucKH
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Used by LoadTitleTT for its SQL connection and by LoadKM2 to build the pager links.
    ''' </summary>
    Dim cConn As New clsConnectKH3()
    Dim strSQL As String
    Const MODE_DEFAULT As Short = 1
    Const MODE_RESULTS As Short = 2
    Const RECORDS_PER_PAGE As Short = 10

    Dim nMode As Short
    Dim Script_Name As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim sNameStore As String = ""
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0

    ''' <summary>
    ''' Filled by GetDataXML; they keep these defaults when the layout file, table or store row is
    ''' missing.
    ''' </summary>
    Dim sTintuc As String = ""
    Dim sTintuc1 As String = ""
    Dim sTintuc2 As String = ""
    Dim iHoa As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0, which matches neither language branch below.
        Id_Stores = Session("index")
        GetDataXML(Id_Stores)
        LoadKM2()
        If (Id_Stores = 2) Then
            aNews.InnerHtml = "Information"
            ' Swaps the Vietnamese date label and detail link text produced by LoadKM2 for
            ' English; it only works if the markup matches these exact strings.
            TinTuc.InnerHtml = TinTuc.InnerHtml.Replace("<a class='date-update'>Cập nhật ngày :", "<a class='date-update'>Update :")
            TinTuc.InnerHtml = TinTuc.InnerHtml.Replace(">xem chi tiết</a>", ">detail...</a>")
            ' Adds lng=2 to the query string of every link in the list unless the HTML already contains
            ' "?lng=2", so the English version's links keep the language.
            If (TinTuc.InnerHtml.IndexOf("?lng=2") <= 0) Then
                TinTuc.InnerHtml = TinTuc.InnerHtml.Replace("href='?", "href='?lng=2&")
            End If

        ElseIf (Id_Stores = 3) Then
            aNews.InnerHtml = "新聞"
            TinTuc.InnerHtml = TinTuc.InnerHtml.Replace("<a class='date-update'>Cập nhật ngày :", "<a class='date-update'>更新 :")
            TinTuc.InnerHtml = TinTuc.InnerHtml.Replace(">xem chi tiết</a>", ">詳細...</a>")
        End If
    End Sub

    Public Sub LoadTitleTT()
        Try
            Dim da As SqlDataAdapter = New SqlDataAdapter("select * from tblglobalnew where id=@id", cConn.Conn)
            ' A missing DMTT value is sent as an empty string, so the query finds no row and the
            ' heading is cleared.
            da.SelectCommand.Parameters.AddWithValue("@id", If(Request("DMTT"), ""))
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            Dim str As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                aNews.InnerHtml = ds.Tables(0).Rows(0).Item("catetitle").ToString
            Else
                aNews.InnerHtml = ""
            End If
        Catch ex As Exception
            aNews.InnerHtml = "Hiển thị chi tiết Tin Tức không hoàn tất."
        End Try
    End Sub

    Private Function LoadKM2() As Integer
        Dim n As Integer = 0
        ' TryParse leaves n at 0 for a missing or non-numeric Page value, and the range check
        ' below turns that into page 1.
        Integer.TryParse(Request.QueryString("Page"), n)
        Dim ds As DataSet
        Dim dt As DataTable
        Dim iCount As Integer
        Try
            Dim lstPara As New ArrayList
            Dim lst As New ArrayList
            ' Connector takes each parameter as a list of name, SQL type and value, collected in
            ' lstPara.
            lst.Add("@Id_store")
            lst.Add(SqlDbType.Int)
            lst.Add(Id_Stores)
            lstPara.Add(lst)
            Dim objConn As New Connector
            ds = objConn.getDataDS("dvt_LoadNew", lstPara, True)
            dt = ds.Tables(0)
            iCount = dt.Rows.Count
        Catch ex As Exception
            ' On a failed fetch the list shows an error text and the pager is left as it was.
            iCount = 0
            TinTuc.InnerHtml = ("Hiển thị Tin Tức không hoàn tất.<br>")
            Return 0
        End Try
        If iCount > 0 Then
            ' Rounds up: 23 rows gives Fix(2.3) = 2, plus one for the remainder of 3, so there are
            ' 3 pages.
            Dim Number_of_Pages As Integer = Fix(iCount / 10)
            If (iCount Mod 10) > 0 Then
                Number_of_Pages += 1
            End If
            If n < 1 Or n > Number_of_Pages Then
                n = 1
            End If
            DIV4.InnerHtml = "Trang " & n.ToString() & " / " & Number_of_Pages.ToString & "&nbsp;&nbsp;&nbsp;"
            Dim i1 As Integer = Number_of_Pages
            ' With a single page, both the pager and the page label set above are cleared.
            If Number_of_Pages > 1 Then
                DIV4.InnerHtml = DIV4.InnerHtml & cConn.BuildPagerSimple("TT", n, Id_Stores, Script_Name, MODE_RESULTS, Number_of_Pages, i1)
            Else
                DIV4.InnerHtml = ""
            End If
            Dim x As Integer
            Dim i2 As Integer  ' ending record number on this page.

            'The current screen of records in the database begin with this row
            x = (RECORDS_PER_PAGE * (n - 1))

            'The screen will display up to this record number for this page.
            i2 = (x + RECORDS_PER_PAGE) - 1

            'Current screen should end with last record encountered
            If i2 > iCount - 1 Then
                i2 = iCount - 1
            End If

            Dim sText As String = ""
            ' With 23 rows on page 3, x is 20 and i2 is clamped from 29 to 22, so rows 20 to 22
            ' are rendered.
            sText = FnKH3.DisplayRecord2(x, i2, dt, Id_Stores)

            sText = sText.Replace(vbCrLf, "<br>")
            TinTuc.InnerHtml = sText
        Else
            TinTuc.InnerHtml = ""
            DIV4.InnerHtml = ""
        End If
    End Function

    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet

            Dim sPath As String

            ' Dir returns an empty string when the file is absent, so a store without its own
            ' layout.xml falls back to the shared one.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                sPath = Server.MapPath(".") & "/store/" & Index & "/layout.xml"
                ds.ReadXml(sPath)
            Else
                sPath = Server.MapPath(".") & "/store/layout.xml"
                ds.ReadXml(sPath)
            End If
            Dim dt As DataTable = ds.Tables("layout")
            ' Selects the row for this store index; when none matches, the settings fields keep
            ' their defaults.
            Dim row As DataRow() = dt.Select("id='" & Index & "'")
            If row.GetLength(0) > 0 Then
                iLanguage = GetTextXML1(row, "language")

                sTintuc = GetTextXML(row, "Tintuc")
                sTintuc1 = GetTextXML(row, "Tintuc1")
                sTintuc2 = GetTextXML(row, "Tintuc2")
                idEng = GetTextXML1(row, "idEng")
                iHoa = GetTextXML1(row, "idHoa")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads a column from the first matched row; an absent column yields an empty string instead
    ''' of an error.
    ''' </summary>
    Function GetTextXML(ByVal dr As DataRow(), ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Like GetTextXML, but it converts the text to Integer, so an absent column or non-numeric
    ''' text yields 0.
    ''' </summary>
    Function GetTextXML1(ByVal dr As DataRow(), ByVal str As String) As Integer
        Try
            Return dr(0).Item(str).ToString()
        Catch ex As Exception
            Return 0
        End Try
    End Function


End Class
