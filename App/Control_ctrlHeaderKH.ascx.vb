' Builds a store-specific page header. On load it reads the store id from session and fills the
' top banner only on the first request. On every request it then calls FnKH3.GetDataXML and
' SetLanguage, which localises the date line, the search script and the search box text by store
' id. Banner and LoadMenuNews query the store's tables through Connector and turn the results into
' an array or link markup, and AddStoreIdParameter prepares a stored-procedure adapter with the
' store id.
Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.String
Imports System.Web.UI.WebControls.Image
Imports System.Data
Imports System.Data.DataSet
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls

Partial Class Control_ctrlHeaderKH
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    ''' <summary>
    ''' Holds the "L" query value when one is given, otherwise "None".
    ''' </summary>
    Dim sL = "None"
    Dim Id_Stores As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0, which SetLanguage handles in its default
        ' Vietnamese branch.
        Id_Stores = Session("index")
        'Banner Top
        If Not IsPostBack Then
            Dim arrT As Array = (FnKH3.Banner("SELECT TOP 1 * FROM   TblStores Where TblStores.ID=" & Id_Stores, "TopBanner"))
            ' Three parts means width, height and file name were parsed from the stored value, for
            ' example "960", "104" and the full name; otherwise the single value is shown at 960
            ' by 104.
            If arrT.Length = 3 Then
                TopBanner.InnerHtml = FnKH3.sImage_Flash(arrT(2), Id_Stores & "/trangchu/", arrT(0), arrT(1))
            Else
                TopBanner.InnerHtml = FnKH3.sImage_Flash(arrT(0), Id_Stores & "/trangchu/", 960, 104)
            End If
        End If
        If Not Request.QueryString("L") = "" Then
            sL = Request.QueryString("L")
        End If
        ' Runs on postbacks too, before SetLanguage, so the language settings are reapplied on
        ' each request.
        FnKH3.GetDataXML(Id_Stores)
        SetLanguage()
        tdLng1.Visible = True
        tdLng2.Visible = True
    End Sub
    Public Sub SetLanguage()
        If Id_Stores = 2 Then 'tieng anh
            divNgay.InnerHtml = "Date: " & Date.Now.Day & " / " & Date.Now.Month & " / " & Date.Now.Year
            plhVN.Visible = False
            plhEN.Visible = True
            ' IndexOf gives -1 when the text is absent, so the lng=2 prefix is added only once;
            ' the Replace then hits every "?" in the script markup.
            If Java.InnerHtml.IndexOf("?lng=2") <= 0 Then
                Java.InnerHtml = Java.InnerHtml.Replace("?", "?lng=2&")
            End If
            Java.InnerHtml = Java.InnerHtml.Replace("Bạn chưa nhập từ khóa cần tìm!", "Enter keyword, please!")
            searchbox.InnerHtml = searchbox.InnerHtml.Replace("Nhập từ khóa để tìm", "Enter keyword...")
        ElseIf Id_Stores = 3 Then 'tieng trung
            divNgay.InnerHtml = "日期: " & Date.Now.Day & " / " & Date.Now.Month & " / " & Date.Now.Year
            ' Store 3 leaves plhVN and plhEN visibility as declared and rewrites the links in the
            ' first literal of plhVN to carry lng=2, while its script only tags the search URL.
            CType(plhVN.Controls(0), LiteralControl).Text = CType(plhVN.Controls(0), LiteralControl).Text.Replace("?", "?lng=2&")
            Java.InnerHtml = Java.InnerHtml.Replace("Index.aspx?L=Search", "Index.aspx?lng=2&L=Search")
            Java.InnerHtml = Java.InnerHtml.Replace("Bạn chưa nhập từ khóa cần tìm!", "輸入關鍵字，請!")
            searchbox.InnerHtml = searchbox.InnerHtml.Replace("Nhập từ khóa để tìm", "輸入關鍵字")
        Else
            ' Any other store id, including 0, gets the Vietnamese day, month and year wording.
            divNgay.InnerHtml = "Ngày " & Date.Now.Day & " tháng " & Date.Now.Month & " năm " & Date.Now.Year
            plhVN.Visible = True
            plhEN.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Splits the column value on "_". With exactly three parts, element 2 becomes the whole value.
    ''' If element 0 is not numeric, it loses its first character. For
    ''' example, "a960_104_x.jpg" gives "960", "104", "a960_104_x.jpg". The function returns
    ''' Nothing when there is no row, and a single "error" element on failure.
    ''' </summary>
    Public Function Banner(ByVal SQL As String, ByVal sName As String) As Array
        Dim arrBanner As Array = Nothing
        Try
            Dim Ds As DataSet = New Connector().getDataDS(SQL, Nothing, False)
            ' With no rows the function returns Nothing rather than an empty array, so callers
            ' must check for it before reading Length.
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim stringValue As String = Ds.Tables(0).Rows(0).Item(sName).ToString()
                arrBanner = Microsoft.VisualBasic.Strings.Split(stringValue, "_")
                If arrBanner.Length = 3 Then
                    If Not IsNumeric(arrBanner(0)) Then
                        arrBanner(0) = arrBanner(0).ToString.Substring(1, arrBanner(0).ToString.Length - 1)
                    End If
                    arrBanner(2) = Ds.Tables(0).Rows(0).Item(sName).ToString()
                Else
                    arrBanner = New String(0) {}
                    arrBanner(0) = Ds.Tables(0).Rows(0).Item(sName).ToString()
                End If
                Return arrBanner
            Else
                Return Nothing
            End If

        Catch
            arrBanner = New String(0) {}
            arrBanner(0) = "error"
            Return arrBanner
        End Try
    End Function
    Public Function LoadMenuNews() As String
        Dim strMenu As String = ""
        Try
            Dim Ds As DataSet = New Connector().getDataDS("select * from tblglobalnew where id_parents=0 and id_store=" & Id_Stores, Nothing, False)
            Dim row As DataRow
            ' An empty result leaves strMenu empty, so no links are emitted; any exception returns
            ' the text "error" instead of markup.
            If Ds.Tables(0).Rows.Count > 0 Then
                For Each row In Ds.Tables(0).Rows
                    ' Each top-level category (id_parents=0) becomes a link that carries its id as
                    ' DMTT together with L=TT.
                    strMenu = strMenu & "<a class='sample_attach' href='?L=TT&DMTT=" & row("id").ToString & "'>" & row("catetitle") & "</a>"
                Next
            End If
            Return strMenu
        Catch e As Exception
            Return "error"
        End Try
    End Function

    ''' <summary>
    ''' Mutates and returns the same adapter, so the adapter must already have a SelectCommand
    ''' naming the procedure; the store id is passed as a 4-byte int parameter.
    ''' </summary>
    Private Function AddStoreIdParameter(ByVal Cmd As SqlDataAdapter, ByVal ID_Store As Integer) As SqlDataAdapter
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure
        Cmd.SelectCommand.Parameters.Add(New SqlParameter("@Id_Stores", SqlDbType.Int, 4))
        Cmd.SelectCommand.Parameters("@Id_Stores").Value = ID_Store
        Return Cmd
    End Function
End Class
