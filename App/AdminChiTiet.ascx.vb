Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.Hosting
Imports System.Web.Mail.MailMessage
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class store_solredex1_AdminCtrlChiTiet
    Inherits System.Web.UI.UserControl
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Dim ID_Products As Object
    Dim ID_DMSP As Object
    Public Id_Global As Object
    Public Id_Stores As Object
    Dim idEng As Integer = 0
    Dim iLanguage As Integer = 0
    Dim iNumRec As Integer = 0
    Dim iBangGia As Integer = 0
    Dim sFolderPic As String
    Dim iDaiLy As Integer = 0

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both id and DMSP must be non-empty to forward id. Otherwise id=0 is sent, while DMSP is
        ' still forwarded even when empty.
        If Request("id") <> "" And Request("DMSP") <> "" Then
            ' Both values are URL-encoded, so they reach the framed page as single query
            ' parameters.
            Fct.Attributes.Add("src", "controlA/AdminChiTiet.aspx?DMSP=" & Server.UrlEncode(Request("DMSP")) & "&id=" & Server.UrlEncode(Request("id")))
        Else
            Fct.Attributes.Add("src", "controlA/AdminChiTiet.aspx?DMSP=" & Server.UrlEncode(Request("DMSP")) & "&id=0")
        End If
        gioithieuCTy.InnerHtml = FnKH3.LoadTitle()

    End Sub

    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            ' This works like the link control's loader but under a store subfolder, with
            ' store/layout.xml as the fallback. Errors are swallowed and leave the three counters
            ' at 0.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable
            dt = ds.Tables("layout")
            Dim dr() As DataRow = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                ' In this class GetTextXML1 converts to Integer and GetTextXML returns String, the
                ' reverse of the link control's helpers.
                iNumRec = GetTextXML1(dr, "NumRec")
                iBangGia = GetTextXML1(dr, "banggia")
                iDaiLy = GetTextXML1(dr, "edaily")
            End If
        Catch ex As Exception

        End Try
    End Sub
    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            ' An empty, missing or non-numeric value makes the conversion throw, and 0 is
            ' returned.
            Return CType(dr(0).Item(str).ToString, Integer)
        Catch ex As Exception
            Return CType(0, Integer)
        End Try
    End Function
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return CType(dr(0).Item(str).ToString, String)
        Catch ex As Exception
            Return CType("", String)
        End Try
    End Function

End Class
