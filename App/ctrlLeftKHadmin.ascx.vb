' A user control that, on first load, reads the store id from the session and fills three page
' elements: a two-level category menu from tblglobal, a visit counter from tblstores and a product
' count from tblproduct. Each request for data builds SQL text and reads the first table of the
' returned DataSet. LoadLinkWeb fills a drop-down from a per-store XML file. GetDataXML and
' GetDataXMLeng load layout settings from XML into the private fields, with missing values falling
' back to "" or 0.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Directory
Imports System.Web.UI.WebControls


Partial Class store_Admin_ctrlLeftKHadmin
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Shared by every query method; each one overwrites it before use, so its value only means
    ''' something right after it is set.
    ''' </summary>
    Dim strSQL As String
    Dim Id_Parents As Integer
    Dim Id_Stores As Integer
    Public sPath As String
    Public sPathSP As String 'path san pham
    ''' <summary>
    ''' Gives the session key under which the current store id is kept.
    ''' </summary>
    Public Function GetNameHost() As String
        GetNameHost = "admin"
    End Function

    Dim id_StoreTemp As Integer
    Dim sNameStore As String = ""
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0

    ''' <summary>
    ''' Layout settings filled by GetDataXML from the first matching layout row; numeric ones stay 0
    ''' and text ones stay "" when a value is absent or unreadable.
    ''' </summary>
    Dim iMenuL As Integer = 0
    Dim iMenuTop As Integer = 0
    Dim iMenuBottom As Integer = 0
    Dim iMap As Integer = 0
    Dim sDMSP As String = ""
    Dim sSP As String = ""
    Dim sMapImage As String = ""
    Dim sMenu As String = ""
    Dim iUpperMenuleft As Integer = 0
    Dim iHideQuangcao As Integer = 0
    Dim iShowMap As Integer = 0
    Dim iMail As Integer = 0
    Dim iClock As Integer = 0
    Dim iHideNew As Integer = 0

    Dim sMenu1 As String = ""
    Dim iGiaVang As Integer = 0
    Dim iNgoaiTe As Integer = 0
    Dim sDMSP1 As String = ""
    Dim sSP1 As String = ""
    Dim iListMusic As Integer = 0
    Dim iAutoListMusic As Integer = 0
    Dim sYahoo As String = ""

    Dim iShopping As Integer = 0
    Dim sDMSP2 As String = ""
    Dim sSP2 As String = ""
    Dim idHoa As Integer = 0

    Dim sCongthongtin As String = ""
    Dim sCongthongtin1 As String = ""
    Dim sBDStitle As String = ""
    Dim sBDStitle1 As String = ""
    Dim sBDStitle2 As String = ""
    Dim sThongke As String = ""
    Dim sThongke1 As String = ""
    Dim sThongke2 As String = ""
    Dim sThongtinweb As String = ""
    Dim sThongtinweb1 As String = ""
    Dim sThongtinweb2 As String = ""

    Dim sHotroOnline As String = ""
    Dim sHotroOnline1 As String = ""
    Dim sHotroOnline2 As String = ""

    Dim sDienthoai As String = ""
    Dim sDienthoai1 As String = ""
    Dim sDienthoai2 As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session entry converts to 0, so the queries below then look for store 0.
        Id_Stores = Session(GetNameHost())
        id_StoreTemp = Id_Stores

        ' Runs only on the first request; on postbacks the generated HTML is not rebuilt here.
        If Not IsPostBack Then
            ' Sets the locale id for the whole session, which changes culture-dependent formatting
            ' on later requests too.
            Session.LCID = 2057
            ListView(Id_Stores)
            View1(Id_Stores)
            View(Id_Stores)
        End If
    End Sub

    Sub ListView(ByVal Id_Stores As Integer)
        Try
            Dim ds As DataSet
            strSQL = "select * from tblglobal where id_parents=0 and id_store=" & Id_Stores & " order by cateposition desc"
            ds = New Connector().getDataDS(strSQL, Nothing, False)
            ' With no top-level categories link_navi keeps whatever markup it already had.
            If ds.Tables("Table").Rows.Count > 0 Then
                link_navi.InnerHtml = DanhmucSP(ds, Id_Stores)
            End If
        Catch ex As Exception
            link_navi.InnerHtml = "Loi Load Danh Muc San Pham."
        End Try
    End Sub
    ''' <summary>
    ''' Walks the top-level rows and, for each one, queries its children, so n top-level categories
    ''' cost n extra queries plus the CheckIdDM lookups.
    ''' </summary>
    Function DanhmucSP(ByVal ds As DataSet, ByVal Id_store As Integer) As String
        Dim i
        Dim sid As String
        Dim scatetitle As String
        Dim s As String = ""
        For i = 0 To ds.Tables(0).Rows.Count - 1
            sid = ds.Tables("Table").Rows(i).Item("ID").ToString
            scatetitle = ds.Tables("Table").Rows(i).Item("CateTitle").ToString
            ' The child query filters only by parent id, not by store.
            strSQL = "select * from tblglobal where id_parents=" & sid & " order by cateposition desc"
            Dim dsnews As DataSet
            dsnews = New Connector().getDataDS(strSQL, Nothing, False)
            If dsnews.Tables("Table").Rows.Count > 0 Then
                Dim row As DataRow
                ' The list id comes from the loop index, so row 0 toggles menu_cat0, row 1 toggles
                ' menu_cat1, and so on.
                s += "<UL><LI><A onClick=""return showhide('menu_cat" & i & "',0);""   href=""#"">" & scatetitle & "</A></LI></UL>"
                ' The submenu starts open only when the category in the request belongs to this
                ' parent: with ?DMSP=15 and row 15 having id_parents 3, the block for top-level ID
                ' 3 is shown and all others are hidden.
                If CheckIdDM(sid) = True Then

                    s += "<ul class=menu1 id=menu_cat" & i & " >"
                Else
                    s += "<ul class=menu1 id=menu_cat" & i & " style='DISPLAY: none'>"
                End If
                For Each row In dsnews.Tables(0).Rows
                    s += "<li><a href='?L=DMSP&DMSP=" & row.Item("id").ToString & "'>" & "" & row.Item("catetitle") & "</a></li>"
                Next
                s += "</ul>"
            Else
                ' A top-level category without children links straight to itself.
                s += "<ul>"
                s += "<li><a href='?L=DMSP&DMSP=" & sid & "'>" & scatetitle & "</a></li>"
                s += "</ul>"
            End If
        Next


        DanhmucSP = s
    End Function
    ''' <summary>
    ''' Called once for each top-level category that has children, and repeats the same lookup of
    ''' the requested category each time.
    ''' </summary>
    Function CheckIdDM(ByVal sId As String) As Boolean
        Try

            ' If DMSP is absent from the request, ToString on Nothing throws and the catch below
            ' leads to False.
            If FnKH3.CheckNumQ(Request("DMSP").ToString) > 0 Then
                strSQL = "select * from tblglobal where id=" & Long.Parse(Request("DMSP").ToString)
                Dim ds As DataSet
                ds = New Connector().getDataDS(strSQL, Nothing, False)
                ' No matching row also falls through to False.
                If ds.Tables("Table").Rows.Count > 0 Then
                    If ds.Tables("Table").Rows(0).Item("id_parents").ToString = sId Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    Sub View3()
    End Sub
    Sub View1(ByVal Id_Stores As Integer)
        Try
            Dim ds As New DataSet
            Dim ExeCutesql As Boolean
            ' The update has no WHERE clause, so every row of tblstores is incremented; the value
            ' shown is the one in whichever row comes first.
            ExeCutesql = New Connector().ExecuteQuery("update tblstores set counter=counter+1", Nothing, False)
            ds = New Connector().getDataDS("select * from tblstores", Nothing, False)
            ' The counter is increased in the database, then read back from the first row returned.
            ' If tblstores is empty, Rows(0) throws and "Error" is shown. A stored 41 is written back as 42.
            Dim iCount As Integer = ds.Tables(0).Rows(0).Item("counter")
            iCounter.InnerHtml = "Tổng số lượt: " & iCount
        Catch ex As Exception
            iCounter.InnerHtml = "Error"

        End Try
    End Sub

    Sub View(ByVal Id_Stores As Integer)
        Try
            Dim s As String = ""
            ' The adapter opens and closes the connection itself during Fill when it is not
            ' already open.
            Dim adapt As SqlDataAdapter = New SqlDataAdapter("select * from tblproduct where id_store=" & Id_Stores, New Connector().conn)
            Dim ds As DataSet = New DataSet
            adapt.Fill(ds, "Table")
            If ds.Tables(0).Rows.Count > 0 Then
                ' The table lookup by name ignores case, so "table" finds the "Table" filled
                ' above.
                Dim Countsp As Integer = ds.Tables("table").Rows.Count
                SP.InnerHtml = "Sản phẩm :<b class='organre'>" & Countsp & "</b> (Loại)</a>"
            Else

                SP.InnerHtml = "Sản phẩm :<b class='organre'>N/A</b> (Loại)</a>"
            End If
        Catch ex As Exception
            SP.InnerHtml = "Hiển thị thống kê không hoàn tất.<br>"
        End Try
    End Sub
    Sub LoadLinkWeb(ByVal ID_Stores As Integer, ByVal str As String)
        Try
            Dim ds As New DataSet
            Dim bchk As Boolean
            ' Server.MapPath(".") is the folder of the current request, so the file is looked up
            ' relative to the page, not the site root.
            Dim spath As String = Server.MapPath(".") & "\" & "store\" & ID_Stores & "\" & "trangchu\" & "linkweb.xml"
            If File.Exists(spath) Then
                ds.ReadXml(spath)
                ' The caller's text goes in first, ahead of the links, even if the file has no
                ' rows.
                selLinkWeb.Items.Add(str)
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' A stored "A+B" is shown as "A&B"; the url column becomes the item value.
                    selLinkWeb.Items.Add(New ListItem(dr("text").ToString.Replace("+", "&"), dr("url")))
                    bchk = True
                Next
                ' The block is shown only when at least one link was read; a file with no table
                ' throws at Tables(0) and leaves only the first item.
                If bchk = True Then
                    Div1.Visible = True
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds2 As New DataSet
            ' Dir returns "" for a missing file, so a store without its own layout.xml falls back
            ' to the shared one.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds2.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds2.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If

            Dim dt As DataTable = ds2.Tables("layout")
            Dim dr As DataRow()
            ' The shared file must still hold a row whose id equals this store index; otherwise
            ' nothing is assigned and every field keeps its default.
            dr = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then


                iMap = GetTextXML1(dr, "map")
                sDMSP = GetTextXML(dr, "DMSP")

                sSP = GetTextXML(dr, "hienthi")
                sMapImage = GetTextXML(dr, "mapImage")
                sMenu = GetTextXML(dr, "menu")
                iHideQuangcao = GetTextXML1(dr, "HideQuangcao")
                iUpperMenuleft = GetTextXML1(dr, "UpperMenuleft")
                iShowMap = GetTextXML1(dr, "showmap")
                iMail = GetTextXML1(dr, "email")
                iClock = GetTextXML1(dr, "clock")
                iHideNew = GetTextXML1(dr, "HideNew")
                sMenu1 = GetTextXML(dr, "menu1")
                iGiaVang = GetTextXML1(dr, "giavang")
                iNgoaiTe = GetTextXML1(dr, "ngoaite")
                iAutoListMusic = GetTextXML1(dr, "AutoListMusic")
                sThongke = GetTextXML(dr, "Thongke")

                iLanguage = GetTextXML1(dr, "language")
                idEng = GetTextXML1(dr, "idEng")
                sDMSP1 = GetTextXML(dr, "DMSP1")
                sSP1 = GetTextXML(dr, "hienthi1")
                iListMusic = GetTextXML1(dr, "Listmusic")
                sYahoo = GetTextXML(dr, "Yahoo")

                iShopping = GetTextXML1(dr, "Shopping")
                sDMSP2 = GetTextXML(dr, "DMSP2")
                sSP2 = GetTextXML(dr, "hienthi2")
                idHoa = GetTextXML1(dr, "idHoa")

                sCongthongtin = GetTextXML(dr, "congthongtin")
                sCongthongtin1 = GetTextXML(dr, "congthongtin1")
                sBDStitle = GetTextXML(dr, "BDStitle")
                sBDStitle1 = GetTextXML(dr, "BDStitle1")
                sBDStitle2 = GetTextXML(dr, "BDStitle2")

                sThongke = GetTextXML(dr, "Thongke")
                sThongke1 = GetTextXML(dr, "Thongke1")
                sThongke2 = GetTextXML(dr, "Thongke2")
                sThongtinweb = GetTextXML(dr, "Thongtinweb")
                sThongtinweb1 = GetTextXML(dr, "Thongtinweb1")
                sThongtinweb2 = GetTextXML(dr, "Thongtinweb2")
                sHotroOnline = GetTextXML(dr, "HotroOnline")
                sHotroOnline1 = GetTextXML(dr, "HotroOnline1")
                sHotroOnline2 = GetTextXML(dr, "HotroOnline2")
                sDienthoai = GetTextXML(dr, "Dienthoai")
                sDienthoai1 = GetTextXML(dr, "Dienthoai1")
                sDienthoai2 = GetTextXML(dr, "Dienthoai2")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only sMenu and only from the store's own file; if that file is missing, sMenu
    ''' keeps its current value.
    ''' </summary>
    Sub GetDataXMLeng(ByVal Index As Integer)
        Try
            Dim ds2 As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds2.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                Exit Sub
            End If

            Dim dt As DataTable = ds2.Tables("layout")
            Dim dr As DataRow()
            dr = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                sMenu = GetTextXML(dr, "menu")

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reads only the first matching row; a missing column or an empty array throws and gives "".
    ''' </summary>
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try



            GetTextXML = dr(0).Item(str).ToString
        Catch ex As Exception
            GetTextXML = ""
        End Try
    End Function
    ''' <summary>
    ''' The text is converted to Integer implicitly: "1" gives 1, "2.6" rounds to 3, while "" or
    ''' "yes" throws and gives 0.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try



            GetTextXML1 = dr(0).Item(str).ToString
        Catch ex As Exception
            GetTextXML1 = 0
        End Try
    End Function
End Class
