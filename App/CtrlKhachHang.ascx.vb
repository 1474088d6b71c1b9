Imports System.Data
Partial Class sybenex_Control_CtrlKhachHang
    Inherits System.Web.UI.UserControl
    Dim Id_Parents, Id_Stores As Integer
    Dim strSQL As String = ""
    Dim ds As DataSet
    Dim sPass As String = ""
    Dim bFound As Boolean = False
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("index")
        ' The stored images are shown only when the session key "kh" holds exactly the requested
        ' id. That key is set by a correct password entry, so the same record then opens without
        ' asking again.
        If Not Session("kh") Is Nothing And Not Request("id") Is Nothing AndAlso Session("kh") = Request("id") AndAlso IsNumeric(Request("id")) Then
            ' Images are ordered by descending Id, so the newest upload comes first.
            strSQL = "select * from tblOthers_images where id_others=" + Request("id") + " order by Id desc "
            Dim i As Integer = 0
            Dim listSubMenu As String = ""

            ds = New Connector().getDataDS(strSQL, Nothing, False)
            For Each dtRow As DataRow In ds.Tables(0).Rows

                ' Each row becomes one centred img element pointing into the upload folder. With
                ' no rows, the panel is set to an empty string.
                listSubMenu &= "<p align=center><img src='upload/" & dtRow("images") & "' style='border:1px solid #ccc' ></p>"

            Next
            ListKH.InnerHtml = listSubMenu
        Else
            ' A numeric id that has not been unlocked shows the password form instead of the list.
            ' The record's content column is held as the password to compare against.
            If IsNumeric(Request("id")) Then
                ds = New Connector().getDataDS("select * from tblOthers where id=" + Request("id"), Nothing, False)
                ' If no row matches, bFound stays False, so the button handler can never accept a
                ' password for that id.
                If ds.Tables(0).Rows.Count > 0 Then
                    txtName.InnerHtml = ds.Tables(0).Rows(0).Item("title")
                    sPass = ds.Tables(0).Rows(0).Item("content")
                    bFound = True
                End If
                divPass.Visible = True
                ListKH.Visible = False
            Else
                ' The customer list is built only on the first request, not on postbacks.
                If Not IsPostBack Then
                    strSQL = "select * from tblOthers where Status=6 and id_store=1 order by Id desc "
                    Dim i As Integer = 0
                    Dim listSubMenu As String = ""
                    ds = New Connector().getDataDS(strSQL, Nothing, False)
                    listSubMenu = "<table class='tblListKH' border=0 align=center>"
                    listSubMenu += "<tr ><th colspan='2' align=center style='font-size:14px'>Danh sách khách hàng</th></tr>"
                    listSubMenu += "<tr class='trTitleKH'><td align=center height=30>STT</td><td ><a>Tên khách hàng</a></td></tr>"
                    For Each dtRow As DataRow In ds.Tables(0).Rows
                        i = i + 1
                        ' Row classes alternate by position: rows 1, 3 and 5 get trListKH1, and
                        ' rows 2 and 4 get trListKH.
                        If i Mod 2 <> 0 Then
                            listSubMenu &= "<tr class='trListKH1'><td align=center height=25>" & i & "</td><td><a href='?L=khachhang&id=" & dtRow("id") & "'>" & dtRow("title") & "</a></td></tr>"
                        Else
                            listSubMenu &= "<tr class='trListKH'><td align=center height=25>" & i & "</td><td><a href='?L=khachhang&id=" & dtRow("id") & "'>" & dtRow("title") & "</a></td></tr>"
                        End If
                    Next
                    listSubMenu += "</table>"
                    ListKH.InnerHtml = listSubMenu
                End If
            End If
        End If
        ' Runs after all the HTML is built, so its text replacements can find the generated
        ' headings.
        SetLanguage()

    End Sub
    Sub SetLanguage()
        ' Only store 2 switches the labels to English. It does this by exact-match replacement of
        ' the Vietnamese text.
        If Id_Stores = 2 Then

            aSP.InnerHtml = aSP.InnerHtml.Replace("KHÁCH HÀNG", "CUSTOMER")

            ListKH.InnerHtml = ListKH.InnerHtml.Replace("Danh sách khách hàng", "Customer list")
            ListKH.InnerHtml = ListKH.InnerHtml.Replace("STT", "No")
            ListKH.InnerHtml = ListKH.InnerHtml.Replace("Tên khách hàng", "Name")

            tdName.InnerHtml = "Name:"
            tdPass.InnerHtml = "Password:"
            btnEnter.Text = "Enter"
            Button1.Value = "Reset"
        End If
    End Sub


    Protected Sub btnEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        ' sPass and bFound are reset with each new control instance. They match here only because
        ' Page_Load reloads them earlier in the same postback.
        If bFound AndAlso txtPass.Value = sPass Then
            ' Saving the id lets the redirected request take the image branch in Page_Load.
            Session("kh") = Request("id")
            Response.Redirect("index.aspx?L=khachhang&id=" & Request("id"))
            divPass.Visible = False
        End If
    End Sub
End Class
