' Builds a store's left-hand sidebar: a category tree, visit and product counts, an online-visitor
' count, banner links, a web-link selector and a music player, with labels rewritten into English
' or Chinese at the end. Page_Load reads per-store layout settings from XML into the fields on
' every request, runs the panel builders only on the first load, then runs SetLanguage, which
' edits the markup those builders produced, so it must come last. The online count keeps a
' per-store session value of minutes since midnight, which the shared IP methods read and write
' through stored procedures, each opening and closing the same connection in turn.
Imports System.Web
Imports System.Web.UI.WebControls

Partial Class Control_ctrlLeftKH
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Shared scratch for SQL text; ListView, DanhmucSP, CheckIdDM and View each overwrite it
    ''' before use, so no value carries over between them.
    ''' </summary>
    Dim strSQL As String
    Dim Id_Parents, Id_Stores As Integer
    Public sPath, sPathSP As String
    Dim id_StoreTemp As Integer
    ''' <summary>
    ''' Layout settings below keep these defaults unless GetDataXML finds a matching row in the
    ''' layout XML; the numbered variants (1, 2) hold alternative label texts, and SetLanguage reads
    ''' the 2 variants for its Chinese branch.
    ''' </summary>
    Dim sNameStore As String = ""
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    ''' <summary>
    ''' Integer flags read through GetTextXML1, so a missing or non-numeric XML value leaves them at
    ''' 0.
    ''' </summary>
    Dim iMenuL As Integer = 0, iMenuTop As Integer = 0, iMenuBottom As Integer = 0, iMap As Integer = 0
    Dim sDMSP As String = "", sSP As String = ""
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
    Dim sDMSP1 As String = "", sSP1 As String = ""
    Dim iListMusic As Integer = 0, iAutoListMusic As Integer = 0
    Dim sYahoo As String = ""
    Dim iShopping As Integer = 0
    Dim sDMSP2 As String = "", sSP2 As String = ""
    Dim idHoa As Integer = 0
    Dim sCongthongtin As String = "", sCongthongtin1 As String = ""
    Dim sBDStitle As String = "", sBDStitle1 As String = "", sBDStitle2 As String = ""
    Dim sThongke As String = "", sThongke1 As String = "", sThongke2 As String = ""
    Dim sThongtinweb As String = "", sThongtinweb1 As String = "", sThongtinweb2 As String = ""
    Dim sHotroOnline As String = "", sHotroOnline1 As String = "", sHotroOnline2 As String = ""
    Dim sDienthoai As String = "", sDienthoai1 As String = "", sDienthoai2 As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0 here, and that 0 is then used as the store id by
        ' everything below.
        Id_Stores = Session("index")
        id_StoreTemp = Id_Stores
        ' Runs on postbacks too, because SetLanguage reads iLanguage and the label overrides on
        ' every request.
        GetDataXML(Id_Stores)
        If Not IsPostBack Then
            Session.LCID = 2057
            ListView(Id_Stores)
            View3()
            View1(Id_Stores)
            View(Id_Stores)
            View2(Id_Stores)
            ' LoadMusic chooses autostart from iAutoListMusic, which GetDataXML has already
            ' filled.
            LoadMusic(id_StoreTemp)
        End If
        ' Must follow the builders: it finds and replaces their Vietnamese text, and on the first
        ' load the replacements would find nothing if run earlier.
        SetLanguage()
    End Sub

    ''' <summary>
    ''' Loads the top-level categories (id_parents 0) for the store, highest cateposition first, and
    ''' writes the HTML tree from DanhmucSP into link_navi; with no rows link_navi is left as it
    ''' was.
    ''' </summary>
    Sub ListView(ByVal Id_Stores As Integer)
        Try
            strSQL = "select * from tblglobal where id_parents=0 and id_store=" & Id_Stores & " order by cateposition desc"
            Dim ds As DataSet = New Connector().getDataDS(strSQL, Nothing, False)
            If ds.Tables("Table").Rows.Count > 0 Then
                link_navi.InnerHtml = DanhmucSP(ds, Id_Stores)
            End If
        Catch ex As Exception
            ' Any failure, including one inside DanhmucSP or its per-category queries, replaces
            ' the whole tree with a plain error text.
            link_navi.InnerHtml = "Loi Load Danh Muc San Pham."
        End Try
    End Sub

    ''' <summary>
    ''' Same tree as DanhmucSP, except that a parent heading is a link to its category page (L=DM)
    ''' instead of a show/hide toggle, only CheckIdDM decides whether a sub-list starts open, and no
    ''' entry is bolded.
    ''' </summary>
    Function DanhmucSP1(ByVal ds As DataSet, ByVal Id_store As Integer) As String
        Dim i
        Dim id, title As String
        Dim str As String = ""
        For i = 0 To ds.Tables(0).Rows.Count - 1
            id = ds.Tables("Table").Rows(i)("ID").ToString
            title = ds.Tables("Table").Rows(i)("CateTitle").ToString
            ' One extra query per top-level row to fetch its children, so a store with n top-level
            ' categories costs n+1 queries.
            strSQL = "select * from tblglobal where id_parents=" & id & " order by cateposition desc"
            Dim ds1 As DataSet = New Connector().getDataDS(strSQL, Nothing, False)
            If ds1.Tables("Table").Rows.Count > 0 Then
                str += "<UL><LI><A href='?L=DM&DMSP=" & id & "'>" & title & "</A></LI></UL>"
                If CheckIdDM(id) Then
                    'show the sub menu of the selected main category
                    str += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " >"
                Else
                    str += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " style='DISPLAY: none'>"
                End If
                For Each drw As DataRow In ds1.Tables(0).Rows
                    str += "<li><a href='?L=DMSP&DMSP=" & drw("id").ToString & "'>" & drw("catetitle") & "</a></li>"
                Next
                str += "</ul>"
            Else
                str += "<ul>"
                str += "<li><a href='?L=DMSP&DMSP=" & id & "'>" & title & "</a></li>"
                str += "</ul>"
            End If
        Next
        Return str
    End Function

    ''' <summary>
    ''' For each top-level row it queries the children; a row with children becomes a toggle heading
    ''' plus a sub-list, and a childless row becomes a single link, with the currently requested
    ''' DMSP shown in bold.
    ''' </summary>
    Function DanhmucSP(ByVal ds As DataSet, ByVal Id_store As Integer) As String
        Dim i
        Dim id, title As String 'ID, Title
        Dim str As String = ""
        For i = 0 To ds.Tables(0).Rows.Count - 1
            id = ds.Tables("Table").Rows(i)("ID").ToString
            title = ds.Tables("Table").Rows(i)("CateTitle").ToString
            strSQL = "select * from tblglobal where id_parents=" & id & " order by cateposition desc"
            Dim ds1 As DataSet = New Connector().getDataDS(strSQL, Nothing, False)
            If ds1.Tables("Table").Rows.Count > 0 Then
                ' The heading toggles the list written next, whose id is menu_cat plus the row
                ' index i; for the third row that is menu_cat2, so ids stay unique within one
                ' render.
                str += "<UL><LI><A onClick=""return showhide('menu_cat" & i & "',0);""   href='javascript:void(0)'>" & title & "</A></LI></UL>"
                ' The sub-list starts expanded when the requested DMSP is a child of this
                ' category, or when the category id is one of the two fixed ids; otherwise it is
                ' written with display none.
                If CheckIdDM(id) Or id = 22985 Or id = 23137 Then
                    'show the sub menu of the selected main category
                    str += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " >"
                Else
                    str += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " style='DISPLAY: none'>"
                End If
                For Each drw As DataRow In ds1.Tables(0).Rows
                    ' The checked DMSP value is compared with the child id as text, so exactly the
                    ' matching child gets the bold tag.
                    If FnKH3.CheckNumQ(Request("DMSP")) = drw("id").ToString Then
                        str += "<li><a href='?L=DMSP&DMSP=" & drw("id").ToString & "'><b>" & drw("catetitle") & "</b></a></li>"
                    Else
                        str += "<li><a href='?L=DMSP&DMSP=" & drw("id").ToString & "'>" & drw("catetitle") & "</a></li>"
                    End If
                Next
                str += "</ul>"
            Else
                str += "<ul>"
                ' Childless top-level categories are bolded the same way when they are the
                ' requested one.
                If FnKH3.CheckNumQ(Request("DMSP")) = id Then
                    str += "<li><a href='?L=DMSP&DMSP=" & id & "'><b>" & title & "</b></a></li>"
                Else
                    str += "<li><a href='?L=DMSP&DMSP=" & id & "'>" & title & "</a></li>"
                End If
                str += "</ul>"
            End If
        Next
        Return str
    End Function

    ''' <summary>
    ''' Answers whether the category named in the DMSP query value has sId as its parent, by loading
    ''' that category's row and comparing its id_parents as text.
    ''' </summary>
    Function CheckIdDM(ByVal sId As String) As Boolean
        Try
            ' With no DMSP in the query string the ToString call throws, and the empty catch turns
            ' that into False.
            If (FnKH3.CheckNumQ(Request("DMSP").ToString) > 0) Then
                strSQL = "select * from tblglobal where id=" & CLng(Request("DMSP"))
                Dim ds As DataSet = New Connector().getDataDS(strSQL, Nothing, False)
                If ds.Tables("Table").Rows.Count > 0 Then
                    If ds.Tables("Table").Rows(0)("id_parents").ToString = sId Then
                        Return True
                    Else
                        ' Reached only when the row exists; if no row matches, control falls
                        ' through to the final False.
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Records this visitor and shows the online count, always for store 1; each call gets its own
    ''' Connector connection.
    ''' </summary>
    Sub View3()
        Try
            ProccessCustomerOnline(1, New Connector().conn)
            DisplayCustomerOnline(iOnline, 1, New Connector().conn)
        Catch ex As Exception
            iOnline.InnerHtml = "Error HT"
        End Try
    End Sub

    ''' <summary>
    ''' First request of a session for the store: insert a row (which also stores the time in the
    ''' session) and purge. Later requests: re-insert if no row matches the stored time, then move
    ''' the row to the current time and purge.
    ''' </summary>
    Public Shared Sub ProccessCustomerOnline(ByVal Id_Stores As Integer, ByVal Conn As System.Data.SqlClient.SqlConnection)
        ' The session key is StoreOnline plus the store id, so each store is tracked separately
        ' within one session.
        If HttpContext.Current.Session("StoreOnline" & Id_Stores) Is Nothing Then
            AddIPonline(Id_Stores, Conn)
            DeleteIPonline(Id_Stores, Conn)
        Else
            If LoadIPonline(Id_Stores, Conn) = 0 Then
                AddIPonline(Id_Stores, Conn)
            End If
            ' Edit reads the old session time before replacing it, so it has to run after
            ' LoadIPonline, which looks up the row by that old time.
            EditIPonline(Id_Stores, Conn)
            DeleteIPonline(Id_Stores, Conn)
        End If
    End Sub

    ''' <summary>
    ''' Counts rows returned by the stored procedure for the store and writes them as the online
    ''' figure; iOnline is late-bound, so any object with an InnerHtml property works.
    ''' </summary>
    Public Shared Sub DisplayCustomerOnline(ByVal iOnline As Object, ByVal Id_Stores As Integer, ByVal Conn As System.Data.SqlClient.SqlConnection)
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("dvt_GetKHonline", Conn)
            da.SelectCommand.CommandType = CommandType.StoredProcedure
            da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Id_Stores", SqlDbType.Int))
            da.SelectCommand.Parameters("@Id_Stores").Value = Id_Stores
            da.Fill(ds)
            If ds.Tables(0).Rows.Count <= 0 Then
                ' An empty result still shows 1, since the current visitor is online.
                iOnline.InnerHtml = "Đang truy cập : 1"
            Else
                iOnline.InnerHtml = "Đang truy cập : " & ds.Tables(0).Rows.Count
            End If
        Catch ex As SqlClient.SqlException
            iOnline.InnerHtml = "Error"
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows the stored procedure finds for this store and the session's
    ''' stored time; 0 tells ProccessCustomerOnline to insert again. The adapter opens and closes
    ''' the connection itself.
    ''' </summary>
    Public Shared Function LoadIPonline(ByVal sStore As Integer, ByVal Conn As System.Data.SqlClient.SqlConnection) As Integer
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("dvt_CheckKHonline", Conn)
        da.SelectCommand.CommandType = CommandType.StoredProcedure
        da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Id_Stores", SqlDbType.Int))
        da.SelectCommand.Parameters("@Id_Stores").Value = sStore
        da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Time_Online", SqlDbType.BigInt))
        da.SelectCommand.Parameters("@Time_Online").Value = HttpContext.Current.Session("StoreOnline" & sStore)
        da.Fill(ds)
        LoadIPonline = ds.Tables(0).Rows.Count
    End Function

    ''' <summary>
    ''' Inserts a row for this store, time and client address, and returns 1 on success or 2 on a
    ''' SQL error; the Finally closes the connection so the next method can reopen it.
    ''' </summary>
    Public Shared Function AddIPonline(ByVal sStore As Integer, ByVal Conn As System.Data.SqlClient.SqlConnection) As Integer
        Dim CommandInsert As SqlClient.SqlCommand
        Dim Time_Online As Integer
        Try
            ' Minutes since midnight: at 14:37 this is 14*60+37 = 877, so values run from 0 to
            ' 1439 and restart each day.
            Time_Online = (DateTime.Now.Hour * 60) + (DateTime.Now.Minute)
            ' Saved before the insert, so the session holds the new time even if the insert fails.
            HttpContext.Current.Session("StoreOnline" & sStore) = Time_Online
            CommandInsert = New SqlClient.SqlCommand("dvt_AddKHonline " & sStore & " , " & Time_Online & " , @IP_online", Conn)
            CommandInsert.Parameters.Add(New SqlClient.SqlParameter("@IP_online", SqlDbType.NChar))
            ' Concatenating an empty string turns a missing server variable into an empty string
            ' rather than Nothing.
            CommandInsert.Parameters("@IP_online").Value = HttpContext.Current.Request.ServerVariables("Remote_ADDR") & ""
            CommandInsert.Connection.Open()
            CommandInsert.ExecuteNonQuery()
            CommandInsert.Connection.Close()
            AddIPonline = 1
        Catch ex As SqlClient.SqlException
            AddIPonline = 2
        Finally
            If Conn.State <> ConnectionState.Closed Then Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Updates the store's row from the old session time to the current time for this client
    ''' address; returns 1 on success and 0 on a SQL error.
    ''' </summary>
    Public Shared Function EditIPonline(ByVal sStore As Integer, ByVal Conn As System.Data.SqlClient.SqlConnection) As Integer
        Dim CommandUpdate As SqlClient.SqlCommand
        Dim Time_OnlineNew As Integer
        Try
            Time_OnlineNew = (DateTime.Now.Hour * 60) + (DateTime.Now.Minute)
            CommandUpdate = New SqlClient.SqlCommand("dvt_EditKHonline", Conn)
            CommandUpdate.CommandType = CommandType.StoredProcedure
            CommandUpdate.Parameters.Add(New SqlClient.SqlParameter("@Id_Store", SqlDbType.Int))
            CommandUpdate.Parameters("@Id_Store").Value = sStore
            CommandUpdate.Parameters.Add(New SqlClient.SqlParameter("@Time_OnlineNew", SqlDbType.Int))
            CommandUpdate.Parameters("@Time_OnlineNew").Value = Time_OnlineNew
            CommandUpdate.Parameters.Add(New SqlClient.SqlParameter("@Time_Online", SqlDbType.Int))
            ' Old time taken from the session here, before the session is overwritten two steps
            ' later; reversing that order would send the new time twice.
            CommandUpdate.Parameters("@Time_Online").Value = HttpContext.Current.Session("StoreOnline" & sStore)
            CommandUpdate.Parameters.Add(New SqlClient.SqlParameter("@IP_online", SqlDbType.NChar))
            CommandUpdate.Parameters("@IP_online").Value = HttpContext.Current.Request.ServerVariables("Remote_ADDR")
            HttpContext.Current.Session("StoreOnline" & sStore) = Time_OnlineNew
            CommandUpdate.Connection.Open()
            CommandUpdate.ExecuteNonQuery()
            CommandUpdate.Connection.Close()
            EditIPonline = 1
        Catch ex As SqlClient.SqlException
            EditIPonline = 0
        Finally
            If Conn.State <> ConnectionState.Closed Then Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Passes the stored procedure a window of 25 minutes either side of now; at 877 minutes that
    ''' is 852 to 902.
    ''' </summary>
    Public Shared Function DeleteIPonline(ByVal sStore As Integer, ByVal Conn As System.Data.SqlClient.SqlConnection) As Integer
        Dim CommandDelete As SqlClient.SqlCommand
        Dim Time_OnlineNew
        Try
            Time_OnlineNew = (DateTime.Now.Hour * 60) + (DateTime.Now.Minute)
            CommandDelete = New SqlClient.SqlCommand("dvt_DeleteKHonline", Conn)
            CommandDelete.CommandType = CommandType.StoredProcedure
            CommandDelete.Parameters.Add(New SqlClient.SqlParameter("@Time_OnlineStart", SqlDbType.Int))
            CommandDelete.Parameters("@Time_OnlineStart").Value = Time_OnlineNew - 25
            CommandDelete.Parameters.Add(New SqlClient.SqlParameter("@Time_OnlineEnd", SqlDbType.Int))
            CommandDelete.Parameters("@Time_OnlineEnd").Value = Time_OnlineNew + 25
            CommandDelete.Connection.Open()
            CommandDelete.ExecuteNonQuery()
            CommandDelete.Connection.Close()
            DeleteIPonline = 1
        Catch ex As SqlClient.SqlException
            DeleteIPonline = 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the counter from the first row of tblstores, adds one, writes it back and shows the
    ''' new total; with counter 41 the page shows 42.
    ''' </summary>
    Sub View1(ByVal Id_Stores As Integer)
        Try
            Dim ds As DataSet = New DataSet
            ds = New Connector().getDataDS("select * from tblstores", Nothing, False)
            ' No rows makes Rows(0) throw, and the catch shows an error instead of a count.
            Dim counter As Integer = ds.Tables(0).Rows(0)("counter") + 1
            Dim intReturn As Boolean = New Connector().ExecuteQuery("update tblstores set counter=" & counter, Nothing, False)
            iCounter.InnerHtml = "Tổng số lượt: " & counter
        Catch ex As Exception
            iCounter.InnerHtml = "Error"
        End Try

    End Sub

    ''' <summary>
    ''' Counts the products of the store by joining store to category to product and counting the
    ''' returned ids; zero rows shows N/A.
    ''' </summary>
    Sub View(ByVal Id_Stores As Integer)
        Try
            Dim ds As DataSet
            Dim str As String = ""
            strSQL = "select c.id from tblstores as a inner join tblglobal as b on a.id=b.id_store inner join tblproduct as c on b.id=c.id_global"
            strSQL = strSQL & " where a.id=" & Id_Stores
            ds = New Connector().getDataDS(strSQL, Nothing, False)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim total As Integer = ds.Tables("table").Rows.Count
                ' The Vietnamese label and the (Loại) suffix are what SetLanguage later replaces
                ' or removes.
                SP.InnerHtml = "Sản phẩm :<b class='organre'>" & total & "</b> (Loại)</a>"
            Else
                SP.InnerHtml = "Sản phẩm :<b class='organre'>N/A</b> (Loại)</a>"
            End If
        Catch ex As Exception
            SP.InnerHtml = "Hiển thị thống kê không hoàn tất.<br>"
        End Try
    End Sub

    ''' <summary>
    ''' Fills the link dropdown with the prompt text first, then one item per stored link (name as
    ''' text, url as value); Div1 is shown only when at least one link exists.
    ''' </summary>
    Sub LoadLinkWeb(ByVal ID_Stores As Integer, ByVal str As String)
        Try
            Dim ds As DataSet = New Connector().getDataDS("select * from tbllink where id_store=" & ID_Stores, Nothing, False)
            ' Added before the query results are read, so the prompt is always the first item.
            selLinkWeb.Items.Add(str)
            Dim blCheck As Boolean
            For Each drw As DataRow In ds.Tables(0).Rows
                selLinkWeb.Items.Add(New ListItem(drw("name").ToString, drw("url")))
                blCheck = True
            Next
            If blCheck Then
                Div1.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Chooses the currency frame by store id: store 2 and store 3 each get their own lng variant
    ''' and every other store the default; the panels become visible only on success.
    ''' </summary>
    Sub LoadNT()
        Try
            If Id_Stores = 2 Then
                ngoaite1.InnerHtml = "<iframe src='http://rates.example/tygia.php?lng=1' scrolling='no' frameborder='0' width='170' height='250'></iframe>"
            ElseIf Id_Stores = 3 Then
                ngoaite1.InnerHtml = "<iframe src='http://rates.example/tygia.php?lng=2' scrolling='no' frameborder='0' width='170' height='250'></iframe>"
            Else : ngoaite1.InnerHtml = "<iframe src='http://rates.example/tygia.php' scrolling='no' frameborder='0' width='170' height='250'></iframe>"
            End If
            ngoaite1.Visible = True
            ngoaite2.Visible = True
        Catch ex As Exception
            ngoaite1.InnerHtml = "Đang cập nhật thông tin ..."
        End Try
    End Sub
    ''' <summary>
    ''' Same store-id choice as LoadNT, applied to the gold price frame.
    ''' </summary>
    Sub GiaVang()
        If Id_Stores = 2 Then
            tygia1.InnerHtml = "<iframe src='http://rates.example/gold.php?lng=1' scrolling='no' frameborder='0' width='170' height='120'></iframe>"
        ElseIf Id_Stores = 3 Then
            tygia1.InnerHtml = "<iframe src='http://rates.example/gold.php?lng=2' scrolling='no' frameborder='0' width='170' height='120'></iframe>"
        Else : tygia1.InnerHtml = "<iframe src='http://rates.example/gold.php' scrolling='no' frameborder='0' width='170' height='120'></iframe>"
        End If
        tygia1.Visible = True
        tygia2.Visible = True
    End Sub
    ''' <summary>
    ''' Three cases in order: store 2 gets English labels, else lng=2 in the query string or
    ''' language 5 in the layout gets Chinese labels, else the Vietnamese defaults stay; every case
    ''' fills the link dropdown with its own prompt.
    ''' </summary>
    Sub SetLanguage()
        'Set tiếng anh
        If Id_Stores = 2 Then
            plhBDS1.Visible = False
            plhBDS2.Visible = True
            KGBDS.InnerHtml = "DEPOSITING REAL ESTATE"
            ' Every ? in the markup becomes ?lng=2&, so ?L=DMSP&DMSP=5 becomes
            ' ?lng=2&L=DMSP&DMSP=5 and the language carries to the next page; the check keeps it
            ' from being inserted a second time.
            If link_navi.InnerHtml.IndexOf("?lng=2") <= 0 Then
                link_navi.InnerHtml = link_navi.InnerHtml.Replace("?", "?lng=2&")
                BangGia.InnerHtml = BangGia.InnerHtml.Replace("?", "?lng=2&")
                HDKT.InnerHtml = HDKT.InnerHtml.Replace("?", "?lng=2&")
            End If
            Span2.InnerHtml = Span2.InnerHtml.Replace("KHÁCH HÀNG", "CUSTOMER")
            DMSP.InnerHtml = "MENU"
            BangGia.InnerHtml = BangGia.InnerHtml.Replace("DOWNLOAD BẢNG GIÁ", "DOWNLOAD")
            HDKT.InnerHtml = HDKT.InnerHtml.Replace("HƯỚNG DẪN KỸ THUẬT", "HELP")
            tk.InnerHtml = tk.InnerHtml.Replace("THỐNG KÊ", "STATISTICAL")
            tkcont_h1.InnerHtml = "INFORMATION"
            SP.InnerHtml = SP.InnerHtml.Replace("Sản phẩm", "Products")
            ' English and Chinese drop the (Loại) suffix that View writes.
            SP.InnerHtml = SP.InnerHtml.Replace("(Loại)", "")
            tkcont_h2.InnerHtml = "VISITOR COUNT"
            iCounter.InnerHtml = iCounter.InnerHtml.Replace("Tổng số lượt", "Visited")
            news.InnerHtml = news.InnerHtml.Replace("Bản đồ chỉ đường", "MAP")
            Div2.InnerHtml = "WEB LINKS"
            QC.InnerHtml = QC.InnerHtml.Replace("QUẢNG CÁO", "ADVERTISEMENT")
            iOnline.InnerHtml = iOnline.InnerHtml.Replace("Đang truy cập :", "Users :")
            ngoaite.InnerHtml = ngoaite.InnerHtml.Replace("Ngoại tệ", "Foreign currency")
            tygia.InnerHtml = tygia.InnerHtml.Replace("Tỷ giá vàng", "Gold price")
            LoadLinkWeb(Id_Stores, "----------   Selection   ----------")
            'Set tiếng TQ
        ElseIf Request.QueryString("lng") = 2 Or iLanguage = 5 Then
            ' Each Chinese label uses the layout XML override when it is non-empty and a built-in
            ' text otherwise.
            If sDMSP2 <> "" Then
                DMSP.InnerHtml = sDMSP2
            Else
                DMSP.InnerHtml = "列表產品展示"
            End If
            If sSP2 <> "" Then
                ' Replaces the layout's hienthi text with its Chinese variant, so the Vietnamese
                ' label must match sSP for this to change anything.
                SP.InnerHtml = SP.InnerHtml.Replace(sSP, sSP2)
            Else
                SP.InnerHtml = SP.InnerHtml.Replace("Sản phẩm", "產品")
            End If
            If link_navi.InnerHtml.IndexOf("?lng=2") <= 0 Then
                link_navi.InnerHtml = link_navi.InnerHtml.Replace("?", "?lng=2&")
            End If
            If sThongtinweb2 <> "" Then
                tkcont_h1.InnerHtml = sThongtinweb2
            Else
                tkcont_h1.InnerHtml = "相關資訊"
            End If
            SP.InnerHtml = SP.InnerHtml.Replace("(Loại)", "")
            tkcont_h2.InnerHtml = tkcont_h2.InnerHtml.Replace("THỐNG KÊ TRUY CẬP", "追尋統計")
            If sThongke2 <> "" Then
                tk.InnerHtml = tk.InnerHtml.Replace("THỐNG KÊ", sThongke2)
            Else
                tk.InnerHtml = tk.InnerHtml.Replace("THỐNG KÊ", "統計")
            End If
            iCounter.InnerHtml = iCounter.InnerHtml.Replace("Tổng số lượt", "總次數")
            news.InnerHtml = news.InnerHtml.Replace("Bản đồ chỉ đường", "地圖")
            ngoaite.InnerHtml = ngoaite.InnerHtml.Replace("Ngoại tệ", "外幣")
            tygia.InnerHtml = tygia.InnerHtml.Replace("Tỷ giá vàng", "黃金價格")
            Div2.InnerHtml = "網站鏈接"
            LoadLinkWeb(Id_Stores, "----------   Selection   ----------")

        Else
            LoadLinkWeb(Id_Stores, "---Chọn liên kết Web---")
        End If
    End Sub

    ''' <summary>
    ''' Loads layout.xml from the store's own folder when it exists, else the shared one, and copies
    ''' the fields of the row whose id equals the store index; with no matching row or any read
    ''' error, every field keeps its default.
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim DS As New DataSet
            ' Dir returns an empty string when the file is absent, which selects the shared
            ' layout.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                DS.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                DS.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dtb As DataTable = DS.Tables("layout")
            Dim drw As DataRow()
            ' The id is compared as text in the filter, so index 7 selects the row with id '7'.
            drw = dtb.Select("id='" & Index & "'")
            If drw.GetLength(0) > 0 Then
                iMap = GetTextXML1(drw, "map")
                sDMSP = GetTextXML(drw, "DMSP")
                sSP = GetTextXML(drw, "hienthi")
                sMapImage = GetTextXML(drw, "mapImage")
                sMenu = GetTextXML(drw, "menu")
                iHideQuangcao = GetTextXML1(drw, "HideQuangcao")
                iUpperMenuleft = GetTextXML1(drw, "UpperMenuleft")
                iShowMap = GetTextXML1(drw, "showmap")
                iMail = GetTextXML1(drw, "email")
                iClock = GetTextXML1(drw, "clock")
                iHideNew = GetTextXML1(drw, "HideNew")
                sMenu1 = GetTextXML(drw, "menu1")
                iGiaVang = GetTextXML1(drw, "giavang")
                iNgoaiTe = GetTextXML1(drw, "ngoaite")
                iAutoListMusic = GetTextXML1(drw, "AutoListMusic")
                sThongke = GetTextXML(drw, "Thongke")
                iLanguage = GetTextXML1(drw, "language")
                idEng = GetTextXML1(drw, "idEng")
                sDMSP1 = GetTextXML(drw, "DMSP1")
                sSP1 = GetTextXML(drw, "hienthi1")
                iListMusic = GetTextXML1(drw, "Listmusic")
                sYahoo = GetTextXML(drw, "Yahoo")
                iShopping = GetTextXML1(drw, "Shopping")
                sDMSP2 = GetTextXML(drw, "DMSP2")
                sSP2 = GetTextXML(drw, "hienthi2")
                idHoa = GetTextXML1(drw, "idHoa")
                sCongthongtin = GetTextXML(drw, "congthongtin")
                sCongthongtin1 = GetTextXML(drw, "congthongtin1")
                sBDStitle = GetTextXML(drw, "BDStitle")
                sBDStitle1 = GetTextXML(drw, "BDStitle1")
                sBDStitle2 = GetTextXML(drw, "BDStitle2")
                sThongke = GetTextXML(drw, "Thongke")
                sThongke1 = GetTextXML(drw, "Thongke1")
                sThongke2 = GetTextXML(drw, "Thongke2")
                sThongtinweb = GetTextXML(drw, "Thongtinweb")
                sThongtinweb1 = GetTextXML(drw, "Thongtinweb1")
                sThongtinweb2 = GetTextXML(drw, "Thongtinweb2")
                sHotroOnline = GetTextXML(drw, "HotroOnline")
                sHotroOnline1 = GetTextXML(drw, "HotroOnline1")
                sHotroOnline2 = GetTextXML(drw, "HotroOnline2")
                sDienthoai = GetTextXML(drw, "Dienthoai")
                sDienthoai1 = GetTextXML(drw, "Dienthoai1")
                sDienthoai2 = GetTextXML(drw, "Dienthoai2")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads a column from the first matched row as text; a missing column or row gives an empty
    ''' string.
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            GetTextXML = dr(0).Item(str).ToString
        Catch ex As Exception
            GetTextXML = ""
        End Try
    End Function

    ''' <summary>
    ''' Same read converted to Integer; "3" gives 3, while an empty or non-numeric value makes CInt
    ''' throw and gives 0.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            GetTextXML1 = CInt(dr(0).Item(str).ToString)
        Catch ex As Exception
            GetTextXML1 = 0
        End Try
    End Function

    ''' <summary>
    ''' Shows the music panel and embeds the player; layout value AutoListMusic 0 sets autostart
    ''' true, any other value sets it false.
    ''' </summary>
    Sub LoadMusic(ByVal Index As Integer)
        Try
            Dim ds As DataSet = New DataSet
            ListMusic.Visible = True
            If iAutoListMusic = 0 Then
                ListMusic1.InnerHtml = "<embed src='player.swf' width='170' height='200' type='application/x-shockwave-flash' flashvars='file=player.xml&displayheight=10&backcolor=0x#319A63&frontcolor=0xFFFFFF&lightcolor=0xFFFFFF&showdigits=true&showeq=true&showfsbutton=true&autostart=true&shuffle=false&repeat=true;volume=100;width=250&height=200' allowscriptaccess='always' allowfullscreen='false' />"
            Else
                ListMusic1.InnerHtml = "<embed src='player.swf' width='170' height='200' type='application/x-shockwave-flash' flashvars='file=player.xml&displayheight=10&backcolor=0x#319A63&frontcolor=0xFFFFFF&lightcolor=0xFFFFFF&showdigits=true&showeq=true&showfsbutton=true&autostart=false&shuffle=false&repeat=true;volume=100;width=250&height=200' allowscriptaccess='always' allowfullscreen='false' />"
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the left banner list from tblleftright rows with lr 0, highest position first; each
    ''' image path is the store id folder plus trangchu plus the row's image name.
    ''' </summary>
    Sub View2(ByVal ID_Stores As Integer)
        Dim ds As DataSet
        Dim ht As String = ""
        Dim img As String
        Try
            ID_Stores = 1
            ds = New Connector().getDataDS("select * from tblleftright where lr=0 and id_store=" & ID_Stores & " order by position desc", Nothing, False)
            If ds.Tables("Table").Rows.Count > 0 Then
                For Each drw As DataRow In ds.Tables(0).Rows
                    img = ID_Stores & "/trangchu/" & drw("imagetext")
                    ' Status 0 opens the link in a new window; any other status opens it in the
                    ' same window.
                    If drw("status") = 0 Then
                        ht += "<a href='" & drw("url") & "' target=_blank> <img alt='' src='" & img & "' /></a><br />"
                    Else
                        ht += "<a href='" & drw("url") & "' > <img alt='' src='" & img & "' /></a><br />"
                    End If
                Next
                BannerLeft.InnerHtml = ht
                ' The advertising block and banner area are shown only when at least one banner
                ' row exists.
                QC.Visible = True
                BannerLeft.Visible = True
            End If
        Catch ex As Exception
            BannerLeft.InnerHtml = "Hiển thị các banner không hoàn tất(2)."
        End Try
    End Sub

End Class
