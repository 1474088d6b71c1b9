' Renders a store's introduction, an image list and a heading on every request. Page_Load first
' stores the session index in Id_Stores. It then calls GetDataXML, which reads language settings
' from that store's layout.xml. View1 puts the store's introduce text from tblstores into
' ltrGioiThieu, and LoadListImg builds stacked images from tblLeftRight into ltrListImg. Finally
' the heading is picked from the store index, the lng query value and the layout language.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI.WebControls

Partial Class store_solredex1_ctrlGioiThieuKH
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    Public Id_Stores As Integer
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iHoa As Integer = 0
    Dim sgioithieuCTy As String = ""
    Dim sgioithieuCTy1 As String = ""
    Dim sgioithieuCTy2 As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs on every request, postbacks included, and sets the public field that View1 and
        ' GetDataXML read.
        Id_Stores = Session("index")

        ' Must run before the heading choice below, since it supplies iLanguage.
        GetDataXML(Id_Stores)

        View1()
        LoadListImg()
        ' Store 2 takes precedence. Otherwise a lng query value of 2 or a layout language of 4
        ' selects the second heading, and any other case keeps the existing text.
        If Id_Stores = 2 Then
            gioithieuCTy.InnerHtml = "INTRODUCE"
        ElseIf Request.QueryString("lng") = 2 Or iLanguage = 4 Then
            gioithieuCTy.InnerHtml = "介紹"
        End If
    End Sub
    Protected Sub LoadListImg()
        Dim Ds As DataSet
        Dim strSQL As String = ""

        ' The store id in this query is fixed at 1, so the list does not vary with Id_Stores; rows
        ' come in descending position order.
        strSQL = "select * from tblLeftRight where  LR=2 and id_store=1 order by position desc"
        Ds = New DataSet
        Dim cnn1 As Connector = New Connector
        Ds = cnn1.getDataDS(strSQL, Nothing, False)
        If Ds.Tables(0).Rows.Count > 0 Then
            Dim col As String = Nothing
            Dim dr As DataRow = Nothing

            col = ""
            Dim sImage As String = "1/trangchu/"
            ' Every image is absolutely placed in the same 575 by 431 box, so they stack. The row
            ' with the smallest position is emitted last and, with no z-index, draws on top.
            For Each dr In Ds.Tables(0).Rows
                ' Only rows whose url FnKH3.CheckTextQ accepts get a link opening in a new window.
                ' The image source is the relative folder 1/trangchu/ plus imagetext.
                If FnKH3.CheckTextQ(dr("url").ToString) = True Then
                    col = col + "<a href='" + dr("url").ToString + "' target='_blank'>"
                    col = col + "<img  src='" + sImage + dr("imagetext").ToString + "' style='POSITION: absolute; WIDTH: 575px; HEIGHT: 431px; TOP: 0px; LEFT: 0px'>"
                    col = col + "</a>"
                Else
                    col = col + "<img  src='" + sImage + dr("imagetext").ToString + "' style='POSITION: absolute; WIDTH: 575px; HEIGHT: 431px; TOP: 0px; LEFT: 0px'>"
                End If
            Next
            col = col + "</table>"
            ltrListImg.Text = col
            ' The placeholder is visible only when at least one row exists.
            plhListImg.Visible = True
        Else
            plhListImg.Visible = False
        End If
    End Sub
    Sub View1()
        Try
            ' Fill opens and closes the connection itself when it is not already open. Only the
            ' first row's introduce value is used.
            Dim dts As SqlDataAdapter = New SqlDataAdapter("select * from tblstores where id=" & Id_Stores, New Connector().conn)
            Dim ds As New DataSet
            dts.Fill(ds)
            Dim strTemp As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                strTemp &= ds.Tables(0).Rows(0)("introduce")
                ltrGioiThieu.Text = strTemp
            Else
                ltrGioiThieu.Text = ""
            End If
        Catch ex As SqlException
            ' Only SqlException is caught; this notice replaces the text and the exception details
            ' are dropped.
            ltrGioiThieu.Text = "Hiển thị thông tin Giới Thiệu không hoàn tất.<br>"
        End Try
    End Sub
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            ' Unlike ctrlDichVuKH there is no shared fallback: without the store's own layout.xml
            ' the method returns and every field keeps its default.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                Exit Sub
            End If
            Dim dt As DataTable
            dt = ds.Tables("layout")
            ' The first row whose id text matches the index supplies all six fields; any exception
            ' leaves them unchanged.
            Dim falows() As DataRow = dt.Select("id='" & Index & "'")
            If falows.GetLength(0) > 0 Then
                iLanguage = GetTextXML1(falows, "language")
                idEng = GetTextXML1(falows, "idEng")
                iHoa = GetTextXML1(falows, "idHoa")
                sgioithieuCTy = GetTextXML(falows, "gioithieuCTy")
                sgioithieuCTy1 = GetTextXML(falows, "gioithieuCTy1")
                sgioithieuCTy2 = GetTextXML(falows, "gioithieuCTy2")
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A missing column gives an empty string instead of an error.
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
            ' Implicit conversion to Integer: "4" yields 4, while empty or non-numeric text throws
            ' and falls back to 0.
            kq = dr(0)(str).ToString
        Catch ex As Exception
            kq = 0
        End Try
        Return kq
    End Function
End Class
