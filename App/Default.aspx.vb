' Builds the storefront's main page. It first checks the numeric query values, then takes a store
' id from the lng value or the session, and fills the page title and meta tags with that store's
' category titles. The L query value decides which user control goes into the body placeholder.
' Header, left and right controls are loaded on every request, and the home control is the
' fallback. The session key returned by GetNameHost carries the store id between requests, and
' Session PathFolder is rebuilt from it on each load. The banner markup comes from the store's
' footer column, and GetDataXML copies layout settings from an XML file into the page's fields.
Imports System.Data.SqlClient

Partial Class Index
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Holds the L query value that selects the body control.
    ''' </summary>
    Dim sPage
    ''' <summary>
    ''' Id_Stores is the current store id, read from the session key in Page_Load and passed to the
    ''' database helpers.
    ''' </summary>
    Dim Id_Parents, Id_Stores
    ''' <summary>
    ''' This field and the layout fields below are set by GetDataXML from the matching layout row;
    ''' they keep these defaults when no file, row or column is found.
    ''' </summary>
    Dim sNameStore As String = ""
    Dim iLanguage As Integer = 0
    Dim iLanguage1 As Integer = 0
    Dim iLanguage2 As Integer = 0
    Dim idEng As Integer = 0
    Dim iMenuL As Integer = 0
    Dim iMenuTop As Integer = 0
    Dim iMenuBottom As Integer = 0
    Dim iBannerLR As Integer = 0
    Dim sFtensanpham As String = ""
    Dim sFmasanpham As String = ""
    Dim sFgiatien As String = ""
    Dim Fchitietsanpham As String = ""
    Dim sBanquyen As String = ""
    Dim sBanquyen1 As String = ""
    Dim sBanquyen2 As String = ""
    Dim iStyleLanguage As Integer = 0

    ''' <summary>
    ''' Fixed name used as the session key that holds the store id.
    ''' </summary>
    Public Function GetNameHost() As String
        Return ("index")
    End Function
    ''' <summary>
    ''' Joins every category title of the current store with " - " for the page title, then trims
    ''' the last separator: titles A and B give "A - B - " and then "A - B". With no rows the string
    ''' is empty, so Substring gets a negative length and throws. The catch then returns the fixed
    ''' fallback text, as it also does on any database error.
    ''' </summary>
    Function ListKey() As String
        Try
            Dim adp As New SqlClient.SqlDataAdapter("dvt_LoadDanhMucSanPham", New Connector().conn)
            adp = FnKH3.AddStoreParameter(adp, Id_Stores)
            Dim Ds_DMSP As New System.Data.DataSet
            adp.Fill(Ds_DMSP, "Table")
            Dim sRet, seach As String, row As DataRow
            sRet = ""
            If (Ds_DMSP.Tables("Table").Rows.Count > 0) Then
                For Each row In Ds_DMSP.Tables("table").Rows
                    sRet = sRet & row("CateTitle") & " - "
                Next
            End If
            ListKey = sRet.Substring(0, sRet.Length - 3)
        Catch ex As Exception
            ListKey = "webshop.example"
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as ListKey but joins with " , " and keeps the trailing separator; the
    ''' result feeds the meta description and keywords.
    ''' </summary>
    Function ListKey1() As String
        Try
            Dim adp As New SqlClient.SqlDataAdapter("dvt_LoadDanhMucSanPham", New Connector().conn)
            adp = FnKH3.AddStoreParameter(adp, Id_Stores)
            Dim Ds_DMSP As New System.Data.DataSet
            adp.Fill(Ds_DMSP, "Table")
            Dim sRet, seach As String, row As DataRow
            sRet = ""
            If (Ds_DMSP.Tables("Table").Rows.Count > 0) Then
                For Each row In Ds_DMSP.Tables("table").Rows
                    sRet = sRet & row("CateTitle") & " , "
                Next
            End If
            ListKey1 = sRet
        Catch ex As Exception
            ListKey1 = "webshop.example"
        End Try
    End Function
    ''' <summary>
    ''' Checks lng, N, Page and DMSP. An absent or empty value passes, while a non-numeric one
    ''' writes an error message, ends the response and returns False.
    ''' </summary>
    Function CheckId() As Boolean
        If Request.QueryString("lng") <> "" Then
            Try
                If IsNumeric(Request.QueryString("lng")) = False Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If
        If Request.QueryString("N") <> "" Then
            Try
                If IsNumeric(Request.QueryString("N")) = False Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If

        If Request.QueryString("Page") <> "" Then
            Try
                If IsNumeric(Request.QueryString("Page")) = False Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If
        If Request.QueryString("DMSP") <> "" Then
            Try
                If IsNumeric(Request.QueryString("DMSP")) = False Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If
        Return True
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ClientScript.RegisterClientScriptInclude("shop", "control/shop.js")
        ' Stops before any session or control work when a query value is rejected.
        If Not CheckId() Then
            Exit Sub
        End If
        ' lng picks the store: 2 or 3 is stored under the session key, and any other number only
        ' removes the key, so the default store 1 is set just below.
        If Not Request.QueryString("lng") Is Nothing AndAlso Request.QueryString("lng").Length > 0 Then
            Session.Remove(GetNameHost())
            If (CDbl(Request.QueryString("lng")) = 2) Then
                Session.Item(GetNameHost()) = 2
            ElseIf (CDbl(Request.QueryString("lng")) = 3) Then
                Session.Item(GetNameHost()) = 3
            End If
        End If
        If Session.Item(GetNameHost()) Is Nothing Then
            Id_Stores = 1
            Session.Item(GetNameHost()) = Id_Stores
        Else
            Id_Stores = Session.Item(GetNameHost())
        End If
        ' Stores a list of 0 and "/" plus the id, for example 0 and "/1" for store 1.
        Dim paths As New ArrayList
        paths.Add(0)
        paths.Add("/" & Id_Stores.ToString)
        Session.Item("PathFolder") = paths

        Dim n_link As String = Request.Url.AbsoluteUri
        Id_Parents = 0
        ' Id_Stores comes from the session as an object, and a non-numeric value ends the response
        ' here.
        If IsNumeric(Id_Stores) = False Then
            Response.Write("Đường dẫn không hợp lệ.")
            Response.End()
        End If
        ' Meta content is the request host followed by the category list from ListKey1.
        sDescription.Content = HttpContext.Current.Request.ServerVariables("HTTP_HOST") & " , " & ListKey1()
        keywords.Content = HttpContext.Current.Request.ServerVariables("HTTP_HOST") & " , " & ListKey1()
        title.Text = HttpContext.Current.Request.ServerVariables("HTTP_HOST") & ": " & ListKey()
        Dim ischeck As Integer = 0
        sPage = Request.QueryString("L")
        ' Unless the cart view (Box or Box1) is requested, the body placeholder is emptied before
        ' any control is added.
        If sPage <> "Box" And sPage <> "Box1" Then
            plhBody.Controls.Clear()
            plhBody.Dispose()
        End If
        Dim tmpCtrl As Control
        tmpCtrl = Page.LoadControl("control/ctrlHeaderKH.ascx")
        plhHeader.Controls.Add(tmpCtrl)
        tmpCtrl = Page.LoadControl("control/ctrlLeftKH.ascx")
        plhLeft.Controls.Add(tmpCtrl)
        tmpCtrl = Page.LoadControl("control/ctrlRightKH.ascx")
        plhRight.Controls.Add(tmpCtrl)
        ' A non-empty ST request value is kept as Session Style.
        If Request("ST") <> "" Then
            Session("Style") = Request("ST")
        End If
        ' Search keeps the Search and Style session values. Every other page removes both when a
        ' search was stored, and only non-search pages set the banner.
        If sPage = "Search" Then
            ischeck = 2
            If Request("ST") <> "" Then
                Session("Style") = Request("ST")
            End If
            tmpCtrl = Page.LoadControl("control/CtrlTimKiemKH.ascx")
            plhBody.Controls.Add(tmpCtrl)
        Else
            If ischeck <> 2 Then
                If Not Session("Search") Is Nothing Then
                    Session.Remove("Search")
                    Session.Remove("Style")
                End If
            End If
            ' ischeck becomes 1 when L names a known page. Otherwise it stays 0 and the home
            ' control is loaded below.
            If ischeck <> 2 Then
                If sPage = "GT" Then
                    tmpCtrl = Page.LoadControl("control/CtrlGioiThieuKH.ascx")
                    ischeck = 1
                ElseIf sPage = "khachhang" Then
                    tmpCtrl = Page.LoadControl("control/CtrlKhachHang.ascx")
                    ischeck = 1
                ElseIf sPage = "DV" Then
                    tmpCtrl = Page.LoadControl("control/CtrlDichVuKH.ascx")
                    ischeck = 1
                ElseIf sPage = "DL" Then
                    tmpCtrl = Page.LoadControl("control/CtrlDaiLyKH.ascx")
                    ischeck = 1
                ElseIf sPage = "KM" Then
                    tmpCtrl = Page.LoadControl("control/CtrlKhuyenMaiKH.ascx")
                    ischeck = 1
                ElseIf (sPage = "ChiTietSP" Or sPage = "ChiTietKM") Then
                    tmpCtrl = Page.LoadControl("control/CtrlChiTietKH.ascx")
                    ischeck = 1
                ElseIf sPage = "TT" Then
                    tmpCtrl = Page.LoadControl("control/CtrlTinTucKH.ascx")
                    ischeck = 1
                ElseIf sPage = "ChiTietTT" Then
                    tmpCtrl = Page.LoadControl("control/CtrlTinTuc1KH.ascx")
                    ischeck = 1
                ElseIf sPage = "LH" Then
                    tmpCtrl = Page.LoadControl("control/CtrlLienHeKH.ascx")
                    ischeck = 1
                ElseIf sPage = "DMSP" Then
                    tmpCtrl = Page.LoadControl("control/CtrlDSSPKH.ascx")
                    ischeck = 1
                ElseIf sPage = "DM" Then
                    tmpCtrl = Page.LoadControl("control/CtrlDSSPMenu.ascx")
                    ischeck = 1
                ElseIf (sPage = "Box" Or sPage = "Box1") Then
                    tmpCtrl = Page.LoadControl("control/CtrlGioHangKH.ascx")
                    ischeck = 1
                ElseIf sPage = "Buy" Then
                    tmpCtrl = Page.LoadControl("control/CtrlMuaHangKH.ascx")
                    ischeck = 1
                ElseIf sPage = "Banggia" Then
                    tmpCtrl = Page.LoadControl("control/CtrlBanggia.ascx")
                    ischeck = 1
                ElseIf sPage = "HDKT" Then
                    tmpCtrl = Page.LoadControl("control/CtrlHuongdan.ascx")
                    ischeck = 1
                ElseIf sPage = "GPKT" Then
                    tmpCtrl = Page.LoadControl("control/CtrlGiaiphap.ascx")
                    ischeck = 1
                ElseIf sPage = "KHLH" Then
                    tmpCtrl = Page.LoadControl("control/CtrlKhachHangLHKH.ascx")
                    ischeck = 1
                ElseIf sPage = "RC" Then
                    tmpCtrl = Page.LoadControl("control/CtrlTuyenDungKH.ascx")
                    ischeck = 1
                End If
            End If
            If ischeck = 0 Then
                tmpCtrl = Page.LoadControl("control/CtrlHomeKH.ascx")
            End If
            plhBody.Controls.Add(tmpCtrl)
            BannerControl.InnerHtml = LoadBanner(Id_Stores)
        End If
    End Sub

    ''' <summary>
    ''' Reads the store's footer value and turns it into banner markup through FnKH3.sImage_Flash,
    ''' with files under the store id plus /trangchu/. When no row exists or the footer is N/A in
    ''' any letter case, the function ends without a Return and yields Nothing; a database error
    ''' yields the message text instead.
    ''' </summary>
    Public Function LoadBanner(ByVal ID_Stores As Integer) As String
        Try
            Dim ds As New DataSet
            ds = New Connector().getDataDS("select * from tblStores where id=" & ID_Stores, Nothing, False)
            If ds.Tables("Table").Rows.Count > 0 Then
                Dim sFooter As String = ds.Tables("Table").Rows(0)("footer")
                If UCase(sFooter) <> "N/A" Then
                    ' A footer that splits into exactly three parts by _ (or else by @) gives
                    ' width and height in its first two parts, so "300_120_top.jpg" passes 300 by
                    ' 120. Anything else uses 960 by 110. The whole footer string is passed as the
                    ' file argument.
                    Dim sf() As String = Split(sFooter, "_")
                    If UBound(sf) <> 2 Then
                        sf = Split(sFooter, "@")
                    End If
                    Dim sRet As Object
                    If UBound(sf) = 2 AndAlso (IsNumeric(sf(0)) And IsNumeric(sf(1))) Then
                        sRet = FnKH3.sImage_Flash(sFooter, ID_Stores & "/trangchu/", CInt(sf(0)), CInt(sf(1)))
                    Else
                        sRet = FnKH3.sImage_Flash(sFooter, ID_Stores & "/trangchu/", 960, 110)
                    End If
                    Return (sRet)
                End If
            End If
        Catch ex As Exception
            Return ("Hiển thị các banner không hoàn tất.")
        End Try
    End Function

    ''' <summary>
    ''' Loads layout.xml from the store's own folder, or the shared one when that file is absent. It
    ''' takes the layout row whose id equals Index and copies its settings into the fields, and any
    ''' error leaves the fields unchanged.
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dtbl2 As DataTable = ds.Tables("layout")
            ' The filter compares id as text, so Index is quoted.
            Dim dw As DataRow() = dtbl2.Select("id='" & Index & "'")
            If dw.GetLength(0) > 0 Then
                sNameStore = GetTextXML(dw, "style")
                iMenuTop = GetTextXML1(dw, "menutop")
                iMenuBottom = GetTextXML1(dw, "menubottom")
                sBanquyen = GetTextXML(dw, "banquyen")
                sBanquyen1 = GetTextXML(dw, "banquyen1")
                sBanquyen2 = GetTextXML(dw, "banquyen2")
                iStyleLanguage = GetTextXML1(dw, "language")
                iLanguage = GetTextXML1(dw, "idEng")
                iLanguage1 = GetTextXML1(dw, "idHoa")
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the named column of the first row as text, or an empty string when the column is
    ''' missing or the read fails.
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As Data.DataRow, ByVal str As String) As String
        Try
            Return dr(0)(str).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the named column of the first row as an Integer, or 0 when it is missing or cannot
    ''' be converted; for example "abc" gives 0.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As Data.DataRow, ByVal str As String) As Integer
        Try
            Return CInt(dr(0)(str).ToString())
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
