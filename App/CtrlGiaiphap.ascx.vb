Imports System.Configuration
Imports System.Data.SqlClient

Partial Class KH_Control_CtrlGiaiphap
    Inherits System.Web.UI.Page
    Dim strSQL As String
    Public Id_Stores As Integer
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iHoa As Integer = 0
    Dim sgioithieuCTy As String = ""
    Dim sgioithieuCTy1 As String = ""
    Dim sgioithieuCTy2 As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("index")
        ' A missing or non-numeric id stops here with a message, so View1 only runs with a numeric
        ' id.
        If Not IsNumeric(Request("id")) Then
            GioiThieu.InnerHtml = "Thông tin không hợp lệ."
        Else
            View1()
        End If
    End Sub

    ''' <summary>
    ''' Reads the tblOthers row whose id is the request's id, using the "jallevio" connection
    ''' string, and writes its content column into GioiThieu as markup, unchanged. No row leaves the
    ''' area empty, and any exception shows an error message instead.
    ''' </summary>
    Public Sub View1()
        Try
            Dim conn As SqlConnection
            Dim cmd As SqlCommand
            Dim da As SqlDataAdapter
            Dim ds As DataSet
            Dim strConn As String = ConfigurationManager.ConnectionStrings("jallevio").ConnectionString
            conn = New SqlConnection(strConn)
            strSQL = "select * from tblOthers where id=@id"
            cmd = New SqlCommand(strSQL, conn)
            ' The id goes in as a parameter value rather than as query text; AddWithValue types it
            ' from the string it is given.
            cmd.Parameters.AddWithValue("@id", Request("id"))
            da = New SqlDataAdapter(cmd)
            ds = New DataSet
            ' Fill opens the closed connection itself and closes it again when done.
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                GioiThieu.InnerHtml = ds.Tables(0).Rows(0).Item("content")
            Else
                GioiThieu.InnerHtml = ""
            End If
        Catch ex As Exception
            GioiThieu.InnerHtml = "Hiển thị thông tin không hoàn tất.<br>"
        End Try
    End Sub

    Sub GetDataXML(ByVal Index As Integer)
        ' Loading data from xml
        Try
            Dim dr() As Data.DataRow
            Dim ds As Data.DataSet = New Data.DataSet
            Dim dt As Data.DataTable
            Dim path As String
            ' With no store-specific layout.xml the method exits and the fields keep their
            ' defaults; otherwise only the first row whose id equals Index is read.
            path = Dir$(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            If path <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                Exit Sub
            End If
            dt = ds.Tables("layout")
            dr = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                iLanguage = GetTextXML1(dr, "language")
                idEng = GetTextXML1(dr, "idEng")
                iHoa = GetTextXML1(dr, "idHoa")
                sgioithieuCTy = GetTextXML(dr, "gioithieuCTy")
                sgioithieuCTy1 = GetTextXML(dr, "gioithieuCTy1")
                sgioithieuCTy2 = GetTextXML(dr, "gioithieuCTy2")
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
    ''' Converts the column text to Integer; "" or non-numeric text throws and becomes 0, and so
    ''' does a missing column.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As Data.DataRow, ByVal str As String) As Integer
        Try
            GetTextXML1 = dr(0)(str).ToString
        Catch ex As Exception
            GetTextXML1 = 0
        End Try
    End Function
End Class
