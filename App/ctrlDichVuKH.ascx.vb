' Shows a store's content block and heading on the first request. Page_Load reads the store index
' from session. ListView then puts the content of the first active tblothers row for that store
' into DichVu. Page_Load then sets the aDV heading text for stores 2 and 3. GetDataXML fills the
' layout fields from a per-store layout.xml, falling back to a shared one, and uses GetTextXML and
' GetTextXML1 to read single values. BuildServiceContent turns a set of SerContent rows into HTML
' blocks.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI.WebControls

Partial Class store_solredex1_ctrlDichVuKH
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    Dim Id_Stores As Integer
    Dim sNameStore As String = ""
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iMenuL As Integer = 0
    Dim iMenuTop As Integer = 0
    Dim iMenuBottom As Integer = 0
    Dim iUrl As Integer = 0
    Dim sDichVu As String = ""
    Dim sDichVu1 As String = ""
    Dim iStyleLanguage As String = ""
    Dim iHoa As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A postback skips the query and the heading code entirely.
        If IsPostBack = False Then

            ' This local hides the class field of the same name. A missing session entry converts
            ' to 0, which matches no heading case below.
            Dim Id_Stores As Integer = Session("index")

            ListView(Id_Stores)
            ' Only stores 2 and 3 get a replaced heading; any other index leaves aDV untouched.
            If Id_Stores = 2 Then
                aDV.InnerHtml = "Recruitment"
            ElseIf Id_Stores = 3 Then
                aDV.InnerHtml = "服務"
            End If

        End If
    End Sub
    Sub ListView(ByVal Id_Stores As Integer)
        ' Only SqlException is caught; any other failure propagates to the page.
        Try
            Dim strSQL As String = "select * from tblothers where id_store=" & Id_Stores & " and status=" & 1
            Dim cnn1 As Connector = New Connector
            Dim ds As DataSet = cnn1.getDataDS(strSQL, Nothing, False)
            ' Only the first matching row is shown, even when the store has several rows with
            ' status 1; no rows gives an empty element.
            If ds.Tables(0).Rows.Count > 0 Then
                DichVu.InnerHtml = ds.Tables(0).Rows(0)("content").ToString
            Else
                DichVu.InnerHtml = ""
            End If
        Catch ex As SqlException
            ' Only a general notice is shown; the exception details are not written to the page.
            DichVu.InnerHtml = "Hiển thị thông tin Dịch Vụ không hoàn tất.<br>"
        End Try
    End Sub
    ''' <summary>
    ''' Wraps each row's SerContent in a main div followed by a border div. Two rows give main,
    ''' border, main, border, and an empty table returns an empty string.
    ''' </summary>
    Function BuildServiceContent(ByVal DS As DataSet) As String
        Dim col As String = ""
        Dim i As Integer = 0
        For i = 0 To DS.Tables(0).Rows.Count - 1
            col += "<div class='ed-cont-main'>"
            col += DS.Tables(0).Rows(i)("SerContent").ToString
            col += "</div>"
            col += "<div class='ed-cont-border'></div>"
        Next
        Return col
    End Function
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            ' Dir returns an empty string when the file is absent, so a store without its own
            ' layout.xml falls back to store/layout.xml. Paths are relative to the current
            ' request's folder.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable = ds.Tables("layout")
            ' Rows are matched by id as text, and the first match feeds the fields below. Any
            ' exception, such as a missing layout table, leaves them at their defaults.
            Dim falows() As DataRow = dt.Select("id='" & Index & "'")
            If falows.GetLength(0) > 0 Then
                sDichVu = GetTextXML(falows, "dichvu")
                sDichVu1 = GetTextXML(falows, "dichvu1")
                iStyleLanguage = GetTextXML1(falows, "language")
                iLanguage = GetTextXML1(falows, "idEng")
                iHoa = GetTextXML1(falows, "idHoa")
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A column absent from the row throws and yields an empty string; a null value also becomes
    ''' empty through ToString.
    ''' </summary>
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Dim kq As String
        Try
            kq = dr(0)(str).ToString
        Catch ex As Exception
            kq = ""
        End Try
        Return kq
    End Function
    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Dim kq As Integer
        Try
            ' The text is converted implicitly to Integer, so "4" gives 4, while an empty or
            ' non-numeric value throws and falls back to 0.
            kq = dr(0)(str).ToString
        Catch ex As Exception
            kq = 0
        End Try
        Return kq
    End Function
End Class
