Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class store_solredex1_ctrlDaiLyKH
    Inherits System.Web.UI.UserControl
    Private strSQL As String
    Public Id_Stores As Integer
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The store id comes from session key "index". A missing value converts to 0, which falls
        ' through to the final branch.
        Id_Stores = CInt(Session("index"))
        FnKH3.GetDataXML(Id_Stores)
        View1()
        ' Store 2 prefers sDaily and otherwise shows a fixed fallback. Store 3 always shows its
        ' fixed text, even when sDaily is set. Any other store keeps the markup's default heading
        ' when sDaily is empty.
        If Id_Stores = 2 Then
            If FnKH3.sDaily <> "" Then
                Me.gioithieuCTy.InnerHtml = FnKH3.sDaily
            Else
                Me.gioithieuCTy.InnerHtml = "agent"
            End If
        ElseIf Id_Stores = 3 Then
            Me.gioithieuCTy.InnerHtml = "代理"
        Else
            If FnKH3.sDaily <> "" Then
                Me.gioithieuCTy.InnerHtml = FnKH3.sDaily
            End If
        End If

    End Sub
    Sub View1()
        Try

            ' Each tblothers row with status 5 for this store becomes one entry. It is a
            ' collapsible block when the row has content, otherwise a plain title.
            Dim ds As DataSet = New Connector().getDataDS("select * from tblothers where id_store=" & Id_Stores & " and status=5", Nothing, False)
            Dim str As String = ""
            Dim i As Integer = 0
            For Each dr As DataRow In ds.Tables(0).Rows
                ' i counts rows from 1, so each toggle id is unique and matches the id passed to
                ' showhide. For example, the third row gives link showhide('help3',0) and a hidden
                ' ul with id help3.
                i = i + 1
                If dr("content").ToString.Length > 0 Then
                    str &= "<UL><LI>"
                    str &= ("<a onClick=""return showhide('help" & i & "',0);"" href='javascript:void(0)'>" & HttpUtility.HtmlEncode(dr("title").ToString) & "</a>")
                    str &= "</LI></UL>"
                    str &= "<ul class='help1' id='help" & i & "' style='DISPLAY: none'>"
                    ' Only the title is HTML-encoded. Content is inserted as stored, so any markup
                    ' it holds is rendered.
                    str &= "<li>" & dr("content") & "</li>"
                    str &= "</ul>"
                Else
                    str &= "<ul>"
                    str &= "<li><a>" & HttpUtility.HtmlEncode(dr("title").ToString) & "</a></li>"
                    str &= "</ul>"
                End If
            Next
            GioiThieu.InnerHtml = str
        Catch ex As Exception

            ' Any failure in the query or loop replaces the whole list with a fixed message
            ' instead of partial output.
            GioiThieu.InnerHtml = "Hiển thị thông tin không hoàn tất.<br>"
        End Try

    End Sub
End Class
