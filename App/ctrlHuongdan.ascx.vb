' Fills a store's guide section on first load. The store number comes from the session, and
' ListView puts the HTML content of that store's tblOthers row with status 3 into DaiLy. Page_Load
' then sets the anchor caption for stores 2 and 3. EndIF_ separately turns each row's message
' column into a floated div followed by a padding div.
Imports System.Data
Public Class KH_Control_CtrlHuongdan
    Inherits System.Web.UI.UserControl
    Protected WithEvents aDV As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents DaiLy As System.Web.UI.HtmlControls.HtmlGenericControl
    Dim strSQL As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' A missing session value converts to 0 and is queried as store 0.
            Dim IndexStores As Integer = Session("index")
            ListView(IndexStores)
            If IndexStores = 2 Then
                aDV.InnerHtml = "help"
            ElseIf IndexStores = 3 Then
                aDV.InnerHtml = "介紹"
            End If
        End If
    End Sub
    Sub ListView(ByVal Id_Stores As Integer)
        Try
            Dim ds As DataSet = (New Connector).getDataDS("select * from tblOthers where id_store=" & Id_Stores & " and status=" & 3, Nothing, False)
            Dim tin As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                ' Only the first matching row is shown, even if several rows match.
                DaiLy.InnerHtml = ds.Tables(0).Rows(0).Item("content")
            Else
                DaiLy.InnerHtml = ""
            End If
        Catch ex As Exception
            ' On failure the section shows this notice in place of the content.
            DaiLy.InnerHtml = "Hiển thị thông tin các Đại Lý không hoàn tất.<br>"
        End Try
    End Sub
    Function EndIF_(ByVal DS As DataSet) As String
        EndIF_ = ""
        For i As Integer = 0 To DS.Tables(0).Rows.Count - 1
            EndIF_ = EndIF_ & "<div class='box-float-left'>"

            EndIF_ = EndIF_ & DS.Tables(0).Rows(i).Item("message").ToString

            EndIF_ = EndIF_ & "</div>"
            EndIF_ = EndIF_ & "<div class='padding'></div>"
        Next
    End Function
End Class
