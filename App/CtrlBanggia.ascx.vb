Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class KH_Control_CtrlBanggia
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    ''' <summary>
    ''' Store number taken from the session on each load; a missing "index" entry converts to 0. It
    ''' selects the rows View1 lists.
    ''' </summary>
    Public Id_Stores As Integer
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iHoa As Integer = 0
    Dim sgioithieuCTy As String = ""
    Dim sgioithieuCTy1 As String = ""
    Dim sgioithieuCTy2 As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("index")
        If ((Session("Name") Is Nothing) Or (Session("Pass") Is Nothing)) Then

        End If
        ' View1 runs on every request, postbacks included. Click handlers run after Load, so their
        ' messages overwrite this list.
        View1()
        tbDangNhap.Visible = False
        ' Store 2 gets the English heading. Otherwise the Chinese heading is used when the query
        ' string has lng=2 or iLanguage is 4, and only GetDataXML sets iLanguage.
        If Id_Stores = 2 Then
            gioithieuCTy.InnerHtml = "DOWNLOAD"
        ElseIf Request.QueryString("lng") = "2" Or iLanguage = 4 Then
            gioithieuCTy.InnerHtml = "介紹"
        End If
    End Sub

    ''' <summary>
    ''' Lists the store's downloads as links into the upload folder, with one download-item div plus
    ''' a clearing div per row. The file name and title are HTML-encoded before they are inserted,
    ''' and any failure replaces the list with an error message.
    ''' </summary>
    Public Sub View1()
        Try
            ' Id_Stores is an Integer, so the text appended to this query is always a number.
            Dim ds As DataSet = New Connector().getDataDS("select * from tbldownload where id_store=" & Id_Stores, Nothing, False)
            Dim gt As String = ""
            For Each dr As DataRow In ds.Tables(0).Rows
                gt += "<DIV class=download-item>"
                gt &= "<a href='upload/" & HttpUtility.HtmlEncode(dr("file").ToString()) & "'>" & HttpUtility.HtmlEncode(dr("title").ToString()) & "</a>"
                gt += "</DIV>"
                gt += "<DIV style='CLEAR: both'></DIV>"
            Next
            GioiThieu.InnerHtml = gt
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
            ' Dir$ returns an empty string when the layout file is absent; the method then exits
            ' and every setting keeps its default.
            path = Dir$(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            If path <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                Exit Sub
            End If
            dt = ds.Tables("layout")
            ' Only the first layout row whose id equals the store index is read; if none matches,
            ' the defaults stay.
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
    ''' The column text is converted to Integer on return, so "3" gives 3. An empty or non-numeric
    ''' value throws and yields 0, as does a missing column.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As Data.DataRow, ByVal str As String) As Integer
        Try
            GetTextXML1 = dr(0)(str).ToString
        Catch ex As Exception
            GetTextXML1 = 0
        End Try
    End Function

    ''' <summary>
    ''' Makes user text match literally inside a SQL LIKE pattern: quotes are doubled and brackets
    ''' and wildcards are wrapped in brackets, so "a_b%" becomes "a[_]b[%]". "[" is replaced first
    ''' so the brackets added for "%" and "_" are not escaped again; Nothing gives "".
    ''' </summary>
    Private Function EscapeLike(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
    End Function

    Protected Sub btnEnter_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.ServerClick
        Try
            Dim checkLogin As Boolean = False
            ' The lookup runs only while either session credential is missing; with both present
            ' the click changes nothing.
            If (Session("Name") Is Nothing) Or (Session("Pass") Is Nothing) Then
                Dim s As String = "select * from tblOthers where title like '" & EscapeLike(Name.Value) & "' and content like '" & EscapeLike(Pass.Value) & "'"
                Dim ds As DataSet = New Connector().getDataDS(s, Nothing, False)
                ' A matching tblOthers row counts as a valid login. The entered values are kept in
                ' the session and the download list is rebuilt.
                If ds.Tables(0).Rows.Count > 0 Then
                    Dim title As String = ds.Tables(0).Rows(0).Item("title").ToString
                    title = ds.Tables(0).Rows(0).Item("content").ToString
                    checkLogin = True
                    Session("Name") = Name.Value
                    Session("Pass") = Pass.Value
                    View1()
                Else
                    Session.Remove("name")
                    Session.Remove("pass")
                    GioiThieu.InnerHtml = "Tài khoảng đăng nhập không hợp lệ."
                End If
            End If
        Catch ex As Exception
            GioiThieu.InnerHtml = "Lỗi đăng nhập."
        End Try
    End Sub

    ''' <summary>
    ''' Removes the session keys "name" and "pass" and shows a sign-out message.
    ''' </summary>
    Protected Sub btnExit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.ServerClick
        Session.Remove("name")
        Session.Remove("pass")
        GioiThieu.InnerHtml = "Tài khoảng đã thoát ra ngoài."
    End Sub
End Class
