' Builds a store's page header: the banner, a localized date line, the search box and script text,
' and the language panels, all chosen by the store id held in session under "index". Page_Load
' reads that id first, so every later step sees it. The banner is rendered only on the first
' request, while the language query value and SetLanguage run on every request. LoadMenuNews and
' AddStoreIdParameter are helpers scoped to the same store id.
Imports System.Data.SqlClient.SqlDataAdapter
Imports System.Data.SqlClient.SqlConnection
Partial Class Control_ctrlHeaderKH
    Inherits System.Web.UI.UserControl

    Dim strSQL As String
    Dim sL = "None"

    Dim Id_Stores As Integer
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The session value is converted to Integer on assignment; the banner query, SetLanguage
        ' and LoadMenuNews all read it.
        Id_Stores = Session("index")

        If IsPostBack = False Then
            Dim UrlsSrc As System.Array
            ' Rendered only on the first request; on postback TopBanner keeps whatever its markup
            ' or view state already holds.
            UrlsSrc = (FnKH3.Banner("SELECT TOP 1 * FROM   TblStores Where TblStores.ID=" & Id_Stores, "TopBanner"))
            ' A three-part result is taken as width, height and source; any other length falls
            ' back to a 960 x 104 size with element 0 as the source.
            If UrlsSrc.Length = 3 Then
                TopBanner.InnerHtml = FnKH3.sImage_Flash(UrlsSrc(2), Id_Stores & "/trangchu/", UrlsSrc(0), UrlsSrc(1))
            Else
                TopBanner.InnerHtml = FnKH3.sImage_Flash(UrlsSrc(0), Id_Stores & "/trangchu/", 960, 104)
            End If
        End If
        ' sL keeps "None" unless the query string carries a non-empty L value.
        If Request.QueryString("L") <> "" Then
            sL = Request.QueryString("L")
        Else : End If
        FnKH3.GetDataXML(Id_Stores)
        SetLanguage()
        tdLng1.Visible = True
        tdLng2.Visible = True
    End Sub


    ''' <summary>
    ''' Store 2 gets English text, store 3 Chinese text, and any other store shows the Vietnamese
    ''' panel and hides the English one.
    ''' </summary>
    Sub SetLanguage()
        If Id_Stores = 2 Then
            divNgay.InnerHtml = "Date: " & DateTime.Now.Day & " / " & DateTime.Now.Month & " / " & DateTime.Now.Year

            plhVN.Visible = False
            plhEN.Visible = True
            ' Replace acts on every "?" in the script markup, so each query string in it gains
            ' lng=2.
            If Me.Java.InnerHtml.IndexOf("?lng=2") <= 0 Then Me.Java.InnerHtml = Me.Java.InnerHtml.Replace("?", "?lng=2&")

            Java.InnerHtml = Java.InnerHtml.Replace("Bạn chưa nhập từ khóa cần tìm!", "Enter keyword, please!")
            searchbox.InnerHtml = searchbox.InnerHtml.Replace("Nhập từ khóa để tìm", "Enter keyword...")

        ElseIf Id_Stores = 3 Then
            divNgay.InnerHtml = "日期: " & DateTime.Now.Day & " / " & DateTime.Now.Month & " / " & DateTime.Now.Year

            ' Every "?" in the navigation markup gets lng=2, so its links carry the language on to
            ' the next page.
            nav.InnerHtml = nav.InnerHtml.Replace("?", "?lng=2&")

            Java.InnerHtml = Java.InnerHtml.Replace("Index.aspx?L=Search", "Index.aspx?lng=2&L=Search")
            Java.InnerHtml = Java.InnerHtml.Replace("Bạn chưa nhập từ khóa cần tìm!", "輸入關鍵字，請!")
            searchbox.InnerHtml = searchbox.InnerHtml.Replace("Nhập từ khóa để tìm", "輸入關鍵字")
        Else
            plhVN.Visible = True
            plhEN.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Example: a value "w960_104_x.swf" splits into three parts, the non-numeric "w960" loses its
    ''' first character to give "960", and part 2 is replaced by the whole value, giving {"960",
    ''' "104", "w960_104_x.swf"}. Any other split count yields a one-element array holding the whole
    ''' value, no rows yields Nothing, and any exception yields {"error"}.
    ''' </summary>
    Function Banner(ByVal SQL As String, ByVal sName As String) As System.Array
        Dim Sp As System.Array = Nothing
        Dim ds As DataSet
        Try
            ds = New Connector().getDataDS(SQL, Nothing, False)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim Str As String = ds.Tables(0).Rows(0).Item(sName).ToString
                Sp = Split(Str, "_")
                If Sp.Length = 3 Then
                    If Not IsNumeric(Sp(0)) Then
                        Sp(0) = Sp(0).ToString.Substring(1, Sp(0).ToString.Length - 1)
                    End If
                    Sp(2) = ds.Tables(0).Rows(0).Item(sName).ToString
                Else
                    Sp = New String(0) {}
                    Sp(0) = ds.Tables(0).Rows(0).Item(sName).ToString
                End If
                Return Sp
            End If
            Return Nothing
        Catch ex As Exception
            Sp = New String(0) {}
            Sp(0) = "error"
            Return Sp
        End Try
    End Function
    ''' <summary>
    ''' Builds one link per top-level news category (id_parents = 0) of the current store, each
    ''' pointing to ?L=TT with the category id; returns an empty string when there are none and
    ''' "error" when the query throws.
    ''' </summary>
    Public Function LoadMenuNews() As String


        Dim html As String = ""
        Dim ds As DataSet
        Try

            ds = New Connector().getDataDS("select * from tblglobalnew where id_parents=0 and id_store=" & Id_Stores, Nothing, False)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dtr As DataRow
                For Each dtr In ds.Tables(0).Rows

                    html &= "<a class='sample_attach' href='?L=TT&DMTT=" & dtr.Item("id").ToString & "'>" & dtr.Item("catetitle") & "</a>"
                Next

            End If
            Return html
        Catch ex As Exception
            Return "error"
        End Try
    End Function

    Private Function AddStoreIdParameter(ByVal Cmd As SqlClient.SqlDataAdapter, ByVal ID_Store As Integer) As SqlClient.SqlDataAdapter
        With Cmd
            .SelectCommand.CommandType = CommandType.StoredProcedure
            .SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Id_Stores", SqlDbType.Int, 4))
            .SelectCommand.Parameters("@Id_Stores").Value = ID_Store
        End With
        Return Cmd
    End Function
End Class
