' Shows a store's recruitment list and its heading, but only on a first request whose L parameter
' is RC. GetDataXML first reads the store's layout.xml settings into fields. Page_Load uses those
' fields to swap the store number for its English or Chinese counterpart when lng is 1 or 2, and
' ListView then fills TuyenDung through the dvt_LoadTTTD procedure. The anchor caption comes from
' the same layout fields with built-in defaults, and the shared connection is closed at the end of
' every load.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Convert
Public Class store_solredex1_ctrlTuyenDungKH
    Inherits System.Web.UI.UserControl
    Protected WithEvents aDV As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents TuyenDung As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' These layout fields keep their defaults when the XML cannot be read or has no row for the
    ''' store.
    ''' </summary>
    Dim cConn As New clsConnectKH3, strSQL As String, sNameStore As String = "" _
                , iLanguage As Integer = 0, idEng As Integer = 0 _
                , iMenuL As Integer = 0, iMenuTop As Integer = 0 _
                , iMenuBottom As Integer = 0, iUrl As Integer = 0 _
                , sTuyendung As String = "", sTuyendung1 As String = ""
    Dim sTuyendung2 As String = "", iStyleLanguage As String = "", iHoa As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            If Request("L") = "RC" Then
                Dim iIndex As Integer = Session("index")
                ' This must run before the lng check, because iLanguage and iHoa are only filled
                ' here. For example, lng=1 with idEng 7 lists store 7, while a missing idEng lists
                ' store 0.
                GetDataXML(iIndex)
                If Request.QueryString("lng") = 1 Then
                    iIndex = iLanguage
                ElseIf Request.QueryString("lng") = 2 Then
                    iIndex = iHoa
                End If

                ListView(iIndex)
                ' The language layout setting can force a caption even without lng: a value of 2
                ' selects this branch and 5 selects the next one.
                If Request.QueryString("lng") = 1 Or iStyleLanguage = 2 Then
                    If sTuyendung1 <> "" Then
                        aDV.InnerHtml = sTuyendung1
                    Else
                        aDV.InnerHtml = "Recruitment"
                    End If
                ElseIf Request.QueryString("lng") = 2 Or iStyleLanguage = 5 Then
                    If sTuyendung2 <> "" Then
                        aDV.InnerHtml = sTuyendung2
                    Else
                        aDV.InnerHtml = "招聘"
                    End If
                Else
                    ' With an empty Tuyendung the anchor keeps the text from its markup.
                    If sTuyendung <> "" Then
                        aDV.InnerHtml = sTuyendung
                    End If
                End If
            End If
        End If
        ' This runs on postbacks and non-RC requests too.
        cConn.Conn.Close()
    End Sub
    Sub ListView(ByVal Id_Stores As Integer)
        Try
            Dim da As New SqlDataAdapter("dvt_LoadTTTD", cConn.Conn)
            da = cConn.AddStoreParameter(da, Id_Stores)
            Dim ds As New DataSet()
            da.Fill(ds)
            Dim tin As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                TuyenDung.InnerHtml = cConn.BuildRecruitList(ds)
            Else
                TuyenDung.InnerHtml = ""
            End If
        Catch ex As SqlException
            TuyenDung.InnerHtml = "Hiển thị thông tin các Tuyển Dụng không hoàn tất.<br>"
        End Try
    End Sub
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            Dim dt As DataTable
            Dim dr() As DataRow
            ' Dir returns an empty string when the store's own file is absent, so the shared
            ' layout.xml is used instead.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            dt = ds.Tables("layout")
            ' The id is compared as quoted text, and the helpers read only the first matching row.
            dr = dt.Select("id=" & "'" & Index & "'")
            If dr.GetLength(0) > 0 Then
                iUrl = GetTextXML1(dr, "url10s")
                sTuyendung = GetTextXML(dr, "Tuyendung")
                sTuyendung1 = GetTextXML(dr, "Tuyendung1")
                sTuyendung2 = GetTextXML(dr, "Tuyendung2")
                iStyleLanguage = GetTextXML1(dr, "language")
                iLanguage = GetTextXML1(dr, "idEng")
                iHoa = GetTextXML1(dr, "idHoa")
            End If
        Catch ex As Exception
        End Try
    End Sub
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            ' The text is converted to Integer, so a missing column or non-numeric text falls
            ' through to 0.
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
