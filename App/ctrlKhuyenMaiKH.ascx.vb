' Fills a store's promotions block: Page_Load takes the store id from session under "index", loads
' that store's data, then LoadKM2 shows the content of the first tblothers row with status 2 for
' that store. Stores 2 and 3 get an English or Chinese heading, and other stores keep the markup's
' heading. DisplayRecord2 turns a range of product rows into listing HTML, using SetPrice to
' format each price and ProductImagePathFromTable to build each image path.
Partial Class store_solredex1_ctrlKhuyenMaiKH
    Inherits System.Web.UI.UserControl
#Region "Declare variables"
    Dim strSQL As String
    Private Const MODE_DEFAULT As Short = 1
    Private Const MODE_RESULTS As Short = 2
    Private Const DB_NAME As String = "dsPaging.mdb"
    Private Const RECORDS_PER_PAGE As Short = 5
    Private nMode As Short
    Dim Script_Name As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
#End Region
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("index")
        FnKH3.GetDataXML(Id_Stores)
        LoadKM2()
        If Id_Stores = 2 Then
            SPkhuyenmai.InnerHtml = "SALEOFF"
        ElseIf Id_Stores = 3 Then
            SPkhuyenmai.InnerHtml = "推廣"
        End If
    End Sub
    ''' <summary>
    ''' Returns 0 when promotion content is shown and 1 when the store has none, in which case the
    ''' block is hidden and DIV4 is cleared. A failed query also clears DIV4, shows an error text
    ''' and returns 0.
    ''' </summary>
    Private Function LoadKM2() As Integer
        Dim so_pt As Integer
        Dim DS As DataSet
        Dim DT As DataTable


        Dim iCurrPage As Integer
        Integer.TryParse(Request.QueryString("Page"), iCurrPage)
        Dim Rows As Integer
        Try
            DS = New Connector().getDataDS("select * from tblothers where id_store=" & Id_Stores & " and status=" & 2 & "", Nothing, False)
            DT = DS.Tables(0)
            Rows = DT.Rows.Count
        Catch ex As Exception
            Rows = 0

            Khuyenmai2.InnerHtml = "Hiển thị thông tin khuyến mãi không hoàn tất.<br>"
            DIV4.InnerHtml = ""

            Return 0
        End Try

        If Rows > 0 Then
            ' Only the first matching row is used, even when the query returns several.
            Khuyenmai2.InnerHtml = DT.Rows(0).Item("content")
            so_pt = 0
        Else
            Khuyenmai2.Visible = False
            so_pt = 1
            DIV4.InnerHtml = ""
        End If

        Return so_pt
    End Function

    ''' <summary>
    ''' nStart and nEnd are both inclusive row indices and must lie inside DT. Each row produces a
    ''' block with a detail link built from Id_Global and id, an update line, an optional price, and
    ''' the short detail.
    ''' </summary>
    Public Function DisplayRecord2(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim sHTML As String = ""
        Dim Str As String = ""
        Dim i As Integer = 0
        Dim s As String = ""
        Dim Str2 As String = ""
        For i = nStart To nEnd
            s = ProductImagePathFromTable(DT, i)
            sHTML = SetPrice(DT.Rows(i).Item("NewPrice"), DT.Rows(i).Item("UnitPrice").ToString())
            If sHTML.Length > 0 Then
                ' Dots are dropped before parsing, so "1.500.000" parses as 1500000 and gets the
                ' unit appended, as in "1.500.000 VND". A zero price gives "N/A", and so does an
                ' empty string, which the VND pattern produces for 0.
                If Double.Parse(sHTML.Replace(".", "")) > 0.1 Then
                    sHTML += " " + DT.Rows(i).Item("UnitPrice")
                Else
                    sHTML = "N/A"
                End If
            Else
                sHTML = "N/A"
            End If

            Str += "<div class='item-e-store-list'>"
            Str += "<table width='100%'>"
            Str += "<tr>"

            Str += "<td width=10> </td>"
            Str += "<td valign='top'>"
            Str += "<span class='item-name'><a href='?L=ChiTietKM&DMSP=" & DT.Rows(i).Item("Id_Global").ToString & "&DSSP=" & DT.Rows(i).Item("id").ToString & "'>" & DT.Rows(i).Item("Name").ToString & " </a></span><br />"

            ' With the ShowTime setting equal to "0" the row's DateCreate is shown; any other
            ' value shows today's date.
            If ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                Str += "<a class='update'>Cập nhật" & ": " & DT.Rows(i).Item("DateCreate").ToString & "</a><br />"
            Else
                Str += "<a class='update'>" & "Cập nhật" & ": " & DateTime.Now.ToShortDateString() & "</a><br />"
            End If
            If sHTML.Equals("N/A") = False Then
                Str += "Giá tham khảo: " & " <span class='estore-name'><a>" & sHTML & "</a>" & "</span><br />"
            End If
            Str += DT.Rows(i).Item("ShortDetail").ToString & "<br />"

            Str += "<a href='?L=ChiTietKM&DMSP=" & DT.Rows(i).Item("Id_Global").ToString & "&DSSP=" & DT.Rows(i).Item("id").ToString & "'>" & "<b>Xem chi tiết</b></a>"
            Str += "</td>"
            Str += "</tr></table>"
            Str += "</div>"
            Str += "<div class='item-padding'></div>"
        Next
        Return Str
    End Function

    Function ProductImagePathFromTable(ByVal DT As DataTable, ByVal i As Integer) As String
        ' An empty image value or "N/A" in any letter case returns "N/A"; otherwise the path is
        ' ../store/{Id_Store}/{product setting}/{Image}.
        If DT.Rows(i).Item("Image").ToString.Length = 0 Or DT.Rows(i).Item("Image").ToString.ToUpper = "N/A" Then
            Return "N/A"
        Else : Return "../store/" & DT.Rows(i).Item("Id_Store").ToString & "/" & ConfigurationManager.AppSettings("product") & "/" & DT.Rows(i).Item("Image").ToString

        End If
    End Function
    'hàm xủ lý tính giá bay giờ
    Function SetPrice(ByVal sPrice As Object, ByVal sUnitPrice As String) As String
        Dim strPrice As String
        If sUnitPrice = "VND" Then
            ' VND uses digit grouping with no decimals; the group commas become dots at the end,
            ' so 1500000 becomes "1.500.000".
            strPrice = String.Format("{0:###,###,###}", sPrice)
        Else
            ' The currency format follows the current culture. Where 12.5 formats as "$12.50", the
            ' dot becomes a comma, the symbol is stripped, and the comma turns back into a dot,
            ' giving "12.50".
            strPrice = String.Format("{0:C}", sPrice)
            strPrice = strPrice.Replace(".", ",")
        End If

        strPrice = strPrice.Replace("$", "")
        strPrice = strPrice.Replace("£", "")
        strPrice = strPrice.Replace(",", ".")
        Return strPrice
    End Function
End Class
