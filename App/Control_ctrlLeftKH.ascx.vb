' Builds the left column of a store page as HTML strings placed into server-side elements. On
' every request GetDataXML first copies per-store layout settings from an XML file into fields. On
' the first, non-postback load the render methods fill the category menu, the online and visit
' counters, the product count, the banners, the iframes and the player. SetLanguage runs last on
' every request because it edits the InnerHtml those methods produced, adding a lng parameter to
' links and swapping labels. The online-visitor methods are Shared: they keep a per-store session
' timestamp in minutes since midnight and call stored procedures to add, refresh, count and purge
' rows.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls

Partial Class Control_ctrlLeftKH
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Query text shared by ListView, DanhmucSP, DanhmucSP1, CheckIdDM and View. Each overwrites it
    ''' before use, and DanhmucSP calls CheckIdDM mid-loop, so the value only holds until the next
    ''' such call.
    ''' </summary>
    Dim strSQL As String
    Dim Id_Parents As Integer
    ''' <summary>
    ''' Set from Session("index") in Page_Load. LoadNT, GiaVang and SetLanguage read this field
    ''' directly, and the values 2 and 3 select their alternate branches.
    ''' </summary>
    Dim Id_Stores As Integer
    Public sPath As String
    Public sPathSP As String
    ''' <summary>
    ''' Copy of the store id that Page_Load passes to LoadMusic.
    ''' </summary>
    Dim id_StoreTemp As Integer

    ''' <summary>
    ''' These fields are filled by GetDataXML from the layout file. They keep these defaults ("" or
    ''' 0) when no matching layout row or column exists, and SetLanguage and LoadMusic test against
    ''' those defaults.
    ''' </summary>
    Dim sNameStore As String = ""
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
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
    ''' <summary>
    ''' Casts the request's profile to DefaultProfile. CType throws InvalidCastException if the
    ''' profile is of an incompatible type.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' GetDataXML must run before the render methods and before SetLanguage, because both read the
    ''' fields it fills. The render block runs only on the first load. SetLanguage runs on postbacks
    ''' too, and its IndexOf guard keeps links from gaining a second lng prefix.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0, so every lookup then uses store id 0.
        Id_Stores = Session("index")
        id_StoreTemp = Id_Stores

        GetDataXML(Id_Stores)
        If Not IsPostBack Then
            ' Sets the session's locale identifier, which drives culture-dependent formatting for
            ' the rest of the session.
            Session.LCID = 2057
            ListView(Id_Stores)
            ' Runs the online-visitor bookkeeping and display for a fixed store 1, independent of
            ' Id_Stores.
            View3()

            View1(Id_Stores)
            View(Id_Stores)
            View2(Id_Stores)
            LoadNT()
            GiaVang()
            LoadMusic(id_StoreTemp)
        End If
        ' Must come after all the render calls, since it rewrites their finished HTML.
        SetLanguage()
    End Sub
    ''' <summary>
    ''' Loads the store's top-level categories (id_parents=0), highest cateposition first, and
    ''' renders them through DanhmucSP. An empty result leaves link_navi unchanged, and any
    ''' exception, including one raised inside DanhmucSP, replaces it with an error text.
    ''' </summary>
    Sub ListView(ByVal Id_Stores As Integer)
        Try
            strSQL = "select * from tblglobal where id_parents=0 and id_store=" & Id_Stores & " order by cateposition desc"
            Dim my_conn As New Connector
            Dim ds As DataSet = my_conn.getDataDS(strSQL, Nothing, False)
            If ds.Tables("Table").Rows.Count > 0 Then
                link_navi.InnerHtml = DanhmucSP(ds, Id_Stores)
            End If
        Catch ex As Exception
            link_navi.InnerHtml = "Loi Load Danh Muc San Pham."
        End Try
    End Sub
    ''' <summary>
    ''' Alternate menu builder. A parent that has children is rendered as a plain link to ?L=DM
    ''' instead of a toggle, and it has no bold marking for the current selection. Each top-level
    ''' row costs one extra query for its children.
    ''' </summary>
    Function DanhmucSP1(ByVal ds As DataSet, ByVal Id_store As Integer) As String
        Dim sHTML As String = ""
        Dim i
        Dim id_parent As String
        Dim catetitle As String
        Dim ds1 As DataSet
        Dim dr As DataRow

        For i = 0 To ds.Tables(0).Rows.Count - 1
            id_parent = ds.Tables("Table").Rows(i)("ID").ToString()
            catetitle = ds.Tables("Table").Rows(i)("CateTitle").ToString()

            strSQL = "select * from tblglobal where id_parents=" & id_parent & " order by cateposition desc"
            Dim my_conn As New Connector
            ds1 = my_conn.getDataDS(strSQL, Nothing, False)

            If ds1.Tables("Table").Rows.Count > 0 Then


                sHTML += "<UL><LI><A href='?L=DM&DMSP=" & id_parent & "'>" & catetitle & "</A></LI></UL>"
                If CheckIdDM(id_parent) = True Then
                    ' The list id is "menu_cat" plus the row index, so the fifth row (i=4) gets
                    ' menu_cat4. It stays visible when the current DMSP category belongs under
                    ' this parent.
                    sHTML += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " >"
                Else
                    sHTML += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " style='DISPLAY: none'>"
                End If

                    For Each dr In ds1.Tables(0).Rows
                        sHTML += "<li><a href='" & "?L=DMSP&DMSP=" & dr("id").ToString & "'>" & dr("catetitle") & "</a></li>"
                    Next
                sHTML += "</ul>"

            Else
            ' A parent without children renders as a single link to its own product list.
            sHTML += "<ul>"
            sHTML += "<li><a href='" & "?L=DMSP&DMSP=" & id_parent & "'>" & catetitle & "</a></li>"
            sHTML += "</ul>"
            End If

        Next
        Return sHTML

    End Function
    ''' <summary>
    ''' For each top-level row this runs one query for its child categories. A row with children
    ''' gets a header that calls the client-side showhide on menu_catN, followed by the child list
    ''' with that id. A row without children gets one direct link. For example, the third row (i=2)
    ''' with children yields a header toggling 'menu_cat2' and a &lt;ul id=menu_cat2&gt;.
    ''' </summary>
    Function DanhmucSP(ByVal ds As DataSet, ByVal Id_store As Integer) As String
        Dim sHTML As String = ""
        Dim i
        Dim id_parent As String
        Dim catetitle As String
        Dim ds1 As DataSet
        Dim dr As DataRow

        For i = 0 To ds.Tables(0).Rows.Count - 1
            id_parent = ds.Tables("Table").Rows(i)("ID").ToString()
            catetitle = ds.Tables("Table").Rows(i)("CateTitle").ToString()

            strSQL = "select * from tblglobal where id_parents=" & id_parent & " order by cateposition desc"
            Dim my_conn As New Connector
            ds1 = my_conn.getDataDS(strSQL, Nothing, False)

            If ds1.Tables("Table").Rows.Count > 0 Then


                ' The header link only toggles the list in the browser. The href is
                ' javascript:void(0), so clicking it does not navigate.
                sHTML += "<UL><LI><A onClick=""return showhide('menu_cat" & i & "',0);""   href='javascript:void(0)'>" & catetitle & "</A></LI></UL>"
                ' The string id is compared numerically with the two fixed ids, and those two
                ' parents always render open. Because Or does not short-circuit, CheckIdDM and its
                ' query run even when a fixed id matches. A non-numeric id would throw here, and
                ' ListView's handler would catch it.
                If CheckIdDM(id_parent) = True Or id_parent = 22985 Or id_parent = 23137 Then
                    sHTML += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " >"
                Else
                    sHTML += "<ul class=menu1 id=menu_cat" & i & " name=menu_cat" & i & " style='DISPLAY: none'>"
                End If

                For Each dr In ds1.Tables(0).Rows
                    ' The DMSP query value, after FnKH3.CheckNumQ, is compared with the row id as
                    ' text. On a match the link title is wrapped in <b> to mark the current
                    ' category.
                    If FnKH3.CheckNumQ(Request("DMSP")) = dr("id").ToString Then
                        sHTML += "<li><a href='" & "?L=DMSP&DMSP=" & dr("id").ToString & "'><b>" & dr("catetitle") & "</b></a></li>"
                    Else
                        sHTML += "<li><a href='" & "?L=DMSP&DMSP=" & dr("id").ToString & "'>" & dr("catetitle") & "</a></li>"
                    End If
                Next
                sHTML += "</ul>"

            Else
                sHTML += "<ul>"
                ' The same bold marking applies to a childless parent that is itself the selected
                ' category.
                If FnKH3.CheckNumQ(Request("DMSP")) = id_parent Then
                    sHTML += "<li><a href='" & "?L=DMSP&DMSP=" & id_parent & "'><b>" & catetitle & "</b></a></li>"
                Else
                    sHTML += "<li><a href='" & "?L=DMSP&DMSP=" & id_parent & "'>" & catetitle & "</a></li>"
                End If

                sHTML += "</ul>"
            End If

        Next
        Return sHTML

    End Function

    ''' <summary>
    ''' Returns True only when the DMSP query value is positive, a tblglobal row with that id
    ''' exists, and that row's id_parents text equals sId. If DMSP is absent, Request returns
    ''' Nothing and ToString throws, so the handler returns False. Each call issues one query.
    ''' </summary>
    Function CheckIdDM(ByVal sId As String) As Boolean

        Try
                If FnKH3.CheckNumQ(Request("DMSP").ToString) > 0 Then
                    strSQL = "select * from tblglobal where id=" & FnKH3.CheckNumQ(Request("DMSP").ToString)

                    Dim my_conn As New Connector
                    Dim ds As DataSet = my_conn.getDataDS(strSQL, Nothing, False)

                    If ds.Tables("Table").Rows.Count > 0 Then
                        If ds.Tables("Table").Rows(0)("id_parents").ToString = sId Then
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
    '##################################
    '# View
    '##################################
    Sub View3()
        Try
            Dim my_conn As New Connector
            ' Two separate Connector instances supply the connections. The commands below open and
            ' close their connection themselves, and SqlDataAdapter.Fill opens and closes a closed
            ' one.
            ProccessCustomerOnline(1, my_conn.conn)
            Dim my_conn1 As New Connector
            DisplayCustomerOnline(iOnline, 1, my_conn1.conn)
        Catch ex As Exception
            iOnline.InnerHtml = "Error HT"
        End Try
    End Sub

    ''' <summary>
    ''' Proccess Customer Online
    ''' </summary>
    ''' <param name="Id_Stores"></param>
    ''' <param name="Conn"></param>
    ''' <remarks></remarks>
    Public Shared Sub ProccessCustomerOnline(ByVal Id_Stores As Integer, ByVal Conn As SqlClient.SqlConnection)
        ' No timestamp key means this is the session's first hit for the store, so a row is added
        ' and expired rows are purged. On later hits, if LoadIPonline finds nothing for the stored
        ' timestamp, a row is re-added. EditIPonline then moves the row and the session key to the
        ' current minute. LoadIPonline must run before EditIPonline, because the edit overwrites
        ' the timestamp the lookup uses.
        If HttpContext.Current.Session("StoreOnline" & Id_Stores) Is Nothing Then
            '             Add IP online vao bang online
            AddIPonline(Id_Stores, Conn)
            '             Delete IP online vi da het thoi gian        
            DeleteIPonline(Id_Stores, Conn)
        Else
            If LoadIPonline(Id_Stores, Conn) = 0 Then
                AddIPonline(Id_Stores, Conn)
            End If
            EditIPonline(Id_Stores, Conn)
            DeleteIPonline(Id_Stores, Conn)
        End If

    End Sub

    ''' <summary>
    ''' Display Customer Online
    ''' </summary>
    ''' <param name="iOnline"></param>
    ''' <param name="Id_Stores"></param>
    ''' <param name="Conn"></param>
    ''' <remarks></remarks>
    Public Shared Sub DisplayCustomerOnline(ByVal iOnline As Object, ByVal Id_Stores As Integer, ByVal Conn As SqlClient.SqlConnection)
        '         Hien thi so nguoi online
        Dim dsLoadIpad As New DataSet
        ' Shows the number of rows that dvt_GetKHonline returns for the store. Zero rows still
        ' displays 1, counting the current visitor. Only SqlException is caught here, so other
        ' errors reach the handler in View3.
        Dim daLoadIpad As SqlDataAdapter
        Try
            daLoadIpad = New SqlDataAdapter("dvt_GetKHonline", Conn)
            daLoadIpad.SelectCommand.CommandType = CommandType.StoredProcedure
            daLoadIpad.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Id_Stores", SqlDbType.Int))
            daLoadIpad.SelectCommand.Parameters("@Id_Stores").Value = Id_Stores
            daLoadIpad.Fill(dsLoadIpad)
            If dsLoadIpad.Tables(0).Rows.Count <= 0 Then
                iOnline.InnerHtml = "Đang truy cập : 1"
            Else
                iOnline.InnerHtml = "Đang truy cập : " & dsLoadIpad.Tables(0).Rows.Count
            End If
        Catch ex As SqlException
            iOnline.InnerHtml = "Error"
        End Try
    End Sub

    ''' <summary>
    ''' Load IP online
    ''' </summary>
    ''' <param name="sStore"></param>
    ''' <param name="Conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LoadIPonline(ByVal sStore As Integer, ByVal Conn As SqlClient.SqlConnection) As Integer
        ' Returns how many rows dvt_CheckKHonline yields for the store and the session's stored
        ' timestamp. It has no handler, so failures propagate to the caller.
        ' ProccessCustomerOnline calls it only when the session key exists.
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        da = New SqlDataAdapter("dvt_CheckKHonline", Conn)
        da.SelectCommand.CommandType = CommandType.StoredProcedure
        da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Id_Stores", SqlDbType.Int))
        da.SelectCommand.Parameters("@Id_Stores").Value = sStore
        da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@Time_Online", SqlDbType.BigInt))
        da.SelectCommand.Parameters("@Time_Online").Value = HttpContext.Current.Session("StoreOnline" & sStore)
        da.Fill(ds)
        Return ds.Tables(0).Rows.Count
    End Function

    ''' <summary>
    ''' Add IP online
    ''' </summary>
    ''' <param name="sStore"></param>
    ''' <param name="Conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddIPonline(ByVal sStore As Integer, ByVal Conn As SqlClient.SqlConnection) As Integer
        Dim myCommand As SqlClient.SqlCommand
        Dim sTime As Integer
        Try
            ' Minutes since midnight, in the range 0 to 1439. For example, 14:05 gives 14*60+5 =
            ' 845.
            sTime = (DateTime.Now.Hour * 60) + DateTime.Now.Minute
            ' The session key is written before the insert, so a failed insert still marks the
            ' session as seen.
            HttpContext.Current.Session("StoreOnline" & sStore) = sTime
            ' Runs the procedure through command text with positional arguments rather than as
            ' CommandType.StoredProcedure. The & "" turns a missing REMOTE_ADDR into an empty
            ' string.
            myCommand = New SqlClient.SqlCommand("dvt_AddKHonline @Store , @Time , @IP", Conn)
            myCommand.Parameters.AddWithValue("@Store", sStore)
            myCommand.Parameters.AddWithValue("@Time", sTime)
            myCommand.Parameters.AddWithValue("@IP", HttpContext.Current.Request.ServerVariables("Remote_ADDR") & "")
            myCommand.Connection.Open()
            myCommand.ExecuteNonQuery()
            myCommand.Connection.Close()
            ' Returns 1 on success and 2 after a SqlException, closing the connection on the
            ' failure path.
            Return 1
        Catch ex As SqlException
            Conn.Close()
            Return 2
        End Try
    End Function

    ''' <summary>
    ''' Edit IP online
    ''' </summary>
    ''' <param name="sStore"></param>
    ''' <param name="Conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EditIPonline(ByVal sStore As Integer, ByVal Conn As SqlClient.SqlConnection) As Integer
        Dim myCommand As SqlClient.SqlCommand
        Dim sTime As Integer
        Try
            ' Sends the previous session timestamp as @Time_Online and the current minute as
            ' @Time_OnlineNew, together with the client IP. The session key is advanced before the
            ' update runs, so it moves forward even if the update fails. Returns 1 on success and
            ' 0 on SqlException.
            sTime = (DateTime.Now.Hour * 60) + DateTime.Now.Minute
            myCommand = New SqlClient.SqlCommand("dvt_EditKHonline", Conn)
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add(New SqlClient.SqlParameter("@Id_Store", SqlDbType.Int))
            myCommand.Parameters("@Id_Store").Value = sStore
            myCommand.Parameters.Add(New SqlClient.SqlParameter("@Time_OnlineNew", SqlDbType.Int))
            myCommand.Parameters("@Time_OnlineNew").Value = sTime
            myCommand.Parameters.Add(New SqlClient.SqlParameter("@Time_Online", SqlDbType.Int))
            myCommand.Parameters("@Time_Online").Value = HttpContext.Current.Session("StoreOnline" & sStore)
            myCommand.Parameters.Add(New SqlClient.SqlParameter("@IP_online", SqlDbType.NChar))
            myCommand.Parameters("@IP_online").Value = HttpContext.Current.Request.ServerVariables("Remote_ADDR")
            HttpContext.Current.Session("StoreOnline" & sStore) = sTime
            myCommand.Connection.Open()
            myCommand.ExecuteNonQuery()
            myCommand.Connection.Close()
            Return 1
        Catch ex As SqlException
            Conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Delete IP online
    ''' </summary>
    ''' <param name="sStore"></param>
    ''' <param name="Conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteIPonline(ByVal sStore As Integer, ByVal Conn As SqlClient.SqlConnection) As Integer
        Dim myCommand As SqlClient.SqlCommand
        Dim sTime
        Try
            ' Passes a window of 25 minutes on each side of the current minute. At 14:05 (845) it
            ' sends 820 and 870. At 00:10 (10) it sends -15 and 35, because the values are not
            ' wrapped around midnight.
            sTime = (DateTime.Now.Hour * 60) + DateTime.Now.Minute
            myCommand = New SqlClient.SqlCommand("dvt_DeleteKHonline", Conn)
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add(New SqlClient.SqlParameter("@Time_OnlineStart", SqlDbType.Int))
            myCommand.Parameters("@Time_OnlineStart").Value = sTime - 25
            myCommand.Parameters.Add(New SqlClient.SqlParameter("@Time_OnlineEnd", SqlDbType.Int))
            myCommand.Parameters("@Time_OnlineEnd").Value = sTime + 25

            myCommand.Connection.Open()
            myCommand.ExecuteNonQuery()
            myCommand.Connection.Close()
            Return 1
        Catch ex As SqlException
            Conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Shows the visit total, read from the counter column of the first row that tblstores returns.
    ''' </summary>
    Sub View1(ByVal Id_Stores As Integer)
        Try
            Dim ds1 As New DataSet
            Dim my_conn As New Connector
            Dim sSql As String = "select * from tblstores"
            ds1 = my_conn.getDataDS(sSql, Nothing, False)
            Dim id_so As Integer
            ' An empty table makes Rows(0) throw, and a null counter cannot be incremented. Both
            ' land in the handler, which shows "Error".
            id_so = ds1.Tables(0).Rows(0).Item("counter") + 1
            Dim my_conn1 As New Connector
            ' The update has no WHERE clause, so every row of tblstores has its counter incremented.
            Dim bl As Boolean = my_conn1.ExecuteQuery("update tblstores set counter=counter+1", Nothing, False)
            ' The shown total is the value just stored. For example, a stored 100 is saved and shown
            ' as 101.
            iCounter.InnerHtml = "Tổng số lượt: " & id_so

        Catch ex As Exception
            iCounter.InnerHtml = "Error"

        End Try
    End Sub

    ''' <summary>
    ''' Counts products by joining the store to its tblglobal categories and then to tblproduct
    ''' rows, and shows that row count. When no rows come back it shows N/A. SetLanguage may later
    ''' replace the label and strip "(Loại)" from this HTML.
    ''' </summary>
    Sub View(ByVal Id_Stores As Integer)
        Try
            Dim ds As DataSet
            Dim dr As DataRow
            Dim str As String = ""

            strSQL = "select c.id "
            strSQL &= "from tblstores as a inner join tblglobal as b on a.id=b.id_store "
            strSQL &= "inner join tblproduct as c on b.id=c.id_global"
            strSQL = strSQL & " where a.id=" & Id_Stores

            Dim my_conn As New Connector
            ds = my_conn.getDataDS(strSQL, Nothing, False)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim x As Integer
                x = ds.Tables("table").Rows.Count
                SP.InnerHtml = "Sản phẩm :<b class='organre'>" & x & "</b> (Loại)</a>"

            Else
                SP.InnerHtml = "Sản phẩm :<b class='organre'>N/A</b> (Loại)</a>"

            End If

        Catch ex As Exception
            SP.InnerHtml = "Hiển thị thống kê không hoàn tất.<br>"

        End Try
    End Sub

    ''' <summary>
    ''' Fills the link dropdown only once. If it already has items the method returns at once, so
    ''' repeated calls and postbacks keep the first list. The first entry is the placeholder text
    ''' str, followed by one entry per tbllink row with name as text and url as value. Div1 is shown
    ''' only when at least one row was added. Errors are swallowed, leaving whatever was added so
    ''' far.
    ''' </summary>
    Sub LoadLinkWeb(ByVal ID_Stores As Integer, ByVal str As String)
        Try
            Dim ds As DataSet
            Dim dr As DataRow
            Dim bl As Boolean
            Dim strSQL As String

            If selLinkWeb.Items.Count > 0 Then Exit Sub
            strSQL = "select * from tbllink where id_store=" & ID_Stores
            Dim my_conn As New Connector
            ds = my_conn.getDataDS(strSQL, Nothing, False)
            selLinkWeb.Items.Add(str)
            For Each dr In ds.Tables(0).Rows
                selLinkWeb.Items.Add(New ListItem(dr("name").ToString(), dr("url")))
                bl = True
            Next
            If bl = True Then
                Div1.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Picks the currency iframe variant by store: 2 adds lng=1, 3 adds lng=2, and any other store
    ''' gets none. Both ngoaite elements are made visible on success.
    ''' </summary>
    Sub LoadNT()


        Try
            If Id_Stores = 2 Then
                ngoaite1.InnerHtml = "<iframe src='http://sms.musicfaces.vn/tygia.php?lng=1' scrolling='no' frameborder='0' width='170' height='250'></iframe>"
            ElseIf Id_Stores = 3 Then
                ngoaite1.InnerHtml = "<iframe src='http://sms.musicfaces.vn/tygia.php?lng=2' scrolling='no' frameborder='0' width='170' height='250'></iframe>"
            Else
                ngoaite1.InnerHtml = "<iframe src='http://sms.musicfaces.vn/tygia.php' scrolling='no' frameborder='0' width='170' height='250'></iframe>"
            End If
            ngoaite1.Visible = True
            ngoaite2.Visible = True
        Catch ex As Exception
            ngoaite1.InnerHtml = "Đang cập nhật thông tin ..."
        End Try

    End Sub

    ''' <summary>
    ''' Same store-based choice as LoadNT, for the gold iframe. It has no handler, so an error here
    ''' propagates out of Page_Load.
    ''' </summary>
    Sub GiaVang()
        If Id_Stores = 2 Then
            tygia1.InnerHtml = "<iframe src='http://sms.musicfaces.vn/gold.php?lng=1' scrolling='no' frameborder='0' width='170' height='120'></iframe>"
        ElseIf Id_Stores = 3 Then
            tygia1.InnerHtml = "<iframe src='http://sms.musicfaces.vn/gold.php?lng=2' scrolling='no' frameborder='0' width='170' height='120'></iframe>"
        Else
            tygia1.InnerHtml = "<iframe src='http://sms.musicfaces.vn/gold.php' scrolling='no' frameborder='0' width='170' height='120'></iframe>"
        End If
        tygia1.Visible = True
        tygia2.Visible = True
    End Sub

    ''' <summary>
    ''' Ngon ngu cho website
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetLanguage()
        ' Three cases, checked in order. Store 2 gets English labels and lng=2 links. Otherwise, a
        ' numeric lng=2 query value or a configured language of 5 gets alternate labels,
        ' preferring texts from the layout file. All other requests only fill the link dropdown
        ' with the default placeholder.
        If Id_Stores = 2 Then
            plhBDS1.Visible = False
            plhBDS2.Visible = True

            KGBDS.InnerHtml = "DEPOSITING REAL ESTATE"
            ' Every "?" in the HTML is replaced, so href='?L=DMSP&DMSP=5' becomes
            ' href='?lng=2&L=DMSP&DMSP=5'. BangGia and HDKT are rewritten only inside this guard,
            ' so they change only when link_navi lacks the prefix.
            If Not link_navi.InnerHtml.IndexOf("?lng=2") > 0 Then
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
        ElseIf Request.QueryString("lng") = 2 Or iLanguage = 5 Then

            If sDMSP2 <> "" Then
                DMSP.InnerHtml = sDMSP2
            Else
                DMSP.InnerHtml = "列表產品展示"
            End If

            ' The configured display label is swapped for its alternate only when both texts are
            ' set. Otherwise the default label text is replaced. For example, with sSP "Items" and
            ' sSP2 "X", "Items :<b>12</b>" becomes "X :<b>12</b>".
            If sSP2 <> "" AndAlso sSP <> "" Then
                SP.InnerHtml = SP.InnerHtml.Replace(sSP, sSP2)
            Else
                SP.InnerHtml = SP.InnerHtml.Replace("Sản phẩm", "產品")
            End If

            ' The lng prefix here applies only to link_navi, not to BangGia or HDKT as in the
            ' store-2 branch.
            If Not link_navi.InnerHtml.IndexOf("?lng=2") > 0 Then
                link_navi.InnerHtml = link_navi.InnerHtml.Replace("?", "?lng=2&")

            End If

            If sThongtinweb2 <> "" Then
                tkcont_h1.InnerHtml = sThongtinweb2
            Else
                tkcont_h1.InnerHtml = "相關資訊"
            End If

            SP.InnerHtml = SP.InnerHtml.Replace("(Loại)", "")
            ' Replace has an effect only if the element's markup contains that exact text.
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
            ' The default case changes no labels and only loads the dropdown with its default
            ' placeholder.
            LoadLinkWeb(Id_Stores, "---Chọn liên kết Web---")
        End If
    End Sub

    ''' <summary>
    ''' Reads store/&lt;Index&gt;/layout.xml under the current request directory when Dir finds it,
    ''' otherwise the shared store/layout.xml. Index 7, for example, looks for store/7/layout.xml
    ''' first. Only the first "layout" row whose id equals Index is used. If the table is missing or
    ''' the read fails, the exception is swallowed and the fields keep their defaults.
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)


        Try
            Dim str As String
            Dim ds As New DataSet
            Dim dt As DataTable
            Dim dr() As DataRow

            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If

            dt = ds.Tables("layout")
            ' The filter compares id as a string literal, so the layout row's id must match the
            ' store number's text form.
            dr = dt.Select("id='" & Index & "'")

            If dr.GetLength(0) > 0 Then
                ' GetTextXML1 supplies the integer flags and GetTextXML the texts. A column
                ' missing from the file yields 0 or "" instead of an error.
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
    ''' Returns the named column of the first matched row as text. A missing column throws inside
    ''' the Try and yields "", and a null value also converts to "".
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String

        Try
            Return dr(0)(str).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The column text is converted implicitly to Integer inside the Try. "1" returns 1, while "",
    ''' "abc" or a missing column returns 0.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer

        Try
            Return dr(0)(str).ToString()
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Shows the music panel and embeds the Flash player reading player.xml. When iAutoListMusic is
    ''' 0 the player autostarts, and any other value, such as 1, sets autostart=false.
    ''' </summary>
    Sub LoadMusic(ByVal Index As Integer)
        Try
            Dim str As String
            Dim ds As New DataSet
            Dim dt As DataTable
            Dim dr() As DataRow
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
    ''' Banners always come from store 1, because the parameter is overwritten before the query.
    ''' Rows with lr=0 are rendered, highest position first, each as an image under "1/trangchu/"
    ''' wrapped in its url link.
    ''' </summary>
    Sub View2(ByVal ID_Stores As Integer)
        Dim imge As String = ""
        Dim BuoiSang As String = ""
        Try
            ID_Stores = 1
            Dim strSQL As String

            strSQL = "select * from tblleftright where lr=0 and id_store=" & ID_Stores & " order by position desc"
            Dim my_conn As New Connector
            Dim sl As Integer = 0
            Dim ds As DataSet = my_conn.getDataDS(strSQL, Nothing, False)
            Dim dr As DataRow
            If ds.Tables("Table").Rows.Count > 0 Then

                For Each dr In ds.Tables(0).Rows
                    imge = ID_Stores & "/trangchu/" & dr("imagetext")
                    ' A status of 0 opens the link in a new window through target=_blank. Any
                    ' other status opens it in the same window.
                    If dr("status") = 0 Then
                        BuoiSang = BuoiSang & "<a href='" & dr("url") & "' target=_blank> <img alt='' src='" & imge & "' /></a><br />"
                    Else
                        BuoiSang = BuoiSang & "<a href='" & dr("url") & "' > <img alt='' src='" & imge & "' /></a><br />"
                    End If
                Next
                BannerLeft.InnerHtml = BuoiSang
                ' The advertisement block and banner area become visible only when at least one
                ' banner row exists.
                QC.Visible = True
                BannerLeft.Visible = True
            End If
        Catch ex As Exception
            BannerLeft.InnerHtml = "Hiển thị các banner không hoàn tất(2)."

        End Try
    End Sub
End Class
