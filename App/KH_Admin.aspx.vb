' Serves the store admin page: each load keeps a language or store number in the session under the
' key from GetNameHost and rebuilds Session("PathFolder") from it. It then checks that a tblLogin
' row holds the current session ID, and stops with an alert when none does. Next it rejects
' non-numeric query values through CheckId and reads layout settings through GetDataXML into the
' page fields. Finally it picks one user control from the "L" query value and adds it to plhBody.
' The login page writes the session ID that the tblLogin check matches, and the "THOAT" branch
' clears it.
Imports System.Web.UI

Public Class KH_Admin
    Inherits System.Web.UI.Page
    Protected WithEvents title As System.Web.UI.HtmlControls.HtmlTitle
    Protected WithEvents GiaoDien As System.Web.UI.HtmlControls.HtmlLink
    Protected WithEvents CtrlHeaderKHadmin1 As store_Admin_ctrlHeaderKHadmin
    Protected WithEvents CtrlLeftKHadmin1 As store_Admin_ctrlLeftKHadmin
    Protected WithEvents plhBody As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents Copyright As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents PageForm As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Declared without a type, so these hold Object; sPage receives the raw "L" query value and
    ''' Id_Stores the session number.
    ''' </summary>
    Dim sPage
    Dim Id_Parents
    Dim Id_Stores
    ''' <summary>
    ''' Set by GetDataXML from the layout row's "style" column; it stays "" when no row or file is
    ''' found.
    ''' </summary>
    Dim sNameStore As String = ""
    ''' <summary>
    ''' Set by GetDataXML from "idEng", while iLanguage1 comes from "idHoa" and iStyleLanguage from
    ''' "language"; each stays 0 when the value is missing or not numeric.
    ''' </summary>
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
    ''' Returns the fixed session key under which the language or store number is kept, so
    ''' Session(GetNameHost) is Session("admin").
    ''' </summary>
    Public Function GetNameHost() As String
        Return "admin"
    End Function

    ''' <summary>
    ''' Applies the same test to the query keys lng, N, Page and DMSP, in that order. An absent or
    ''' empty value passes. The first non-numeric value writes a message and ends the response, so
    ''' Page_Load must call this before loading any control.
    ''' </summary>
    Function CheckId() As Boolean
        If Request.QueryString("lng") <> "" Then
            Try
                If Not IsNumeric(Request.QueryString("lng")) Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    ' Response.End raises a ThreadAbortException. The empty Catch below catches
                    ' it, but the runtime raises it again, so the request still stops here.
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If

        If Request.QueryString("N") <> "" Then
            Try
                If Not IsNumeric(Request.QueryString("N")) Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If

        If Request.QueryString("Page") <> "" Then
            Try
                If Not IsNumeric(Request.QueryString("Page")) Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If

        If Request.QueryString("DMSP") <> "" Then
            Try
                If Not IsNumeric(Request.QueryString("DMSP")) Then
                    Response.Write("Đường dẫn không hợp lệ.")
                    Response.End()
                    Return False
                End If
            Catch ex As Exception

            End Try
        End If
        ' Reached only when every present key is numeric. For example, Page=2&DMSP=15 passes,
        ' while Page=abc ends the response.
        Return True
    End Function


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Session.Timeout is in minutes, so the session lasts 100 minutes without a request.
        Session.Timeout = 100
        ' Each include is registered under its own key, so loaded controls can rely on both
        ' scripts being on the page.
        ClientScript.RegisterClientScriptInclude("admin", "controlA/admin.js")
        ClientScript.RegisterClientScriptInclude("shop", "control/shop.js")
        Dim updateSQL As Boolean = False

        ' A non-numeric lng is skipped here and reported later by CheckId.
        ' Only 2 and 3 are kept, and any other number, such as 7 or 1.5, becomes 1.
        If Not Request.QueryString("lng") Is Nothing Then
            If Request.QueryString("lng").Length > 0 AndAlso IsNumeric(Request.QueryString("lng")) Then
                If CDbl(Request.QueryString("lng")) = 2 Then
                    Session(GetNameHost) = 2
                ElseIf CDbl(Request.QueryString("lng")) = 3 Then
                    Session(GetNameHost) = 3
                Else
                    Session(GetNameHost) = 1
                End If
            End If
        End If


        ' The first visit without lng defaults to 1. For example, Id_Stores = 1 gives PathFolder =
        ' [0, "/1"].
        If Session(GetNameHost) Is Nothing Then
            Id_Stores = 1
            Session(GetNameHost) = Id_Stores
        Else
            Id_Stores = Session(GetNameHost)
        End If

        ' PathFolder is a two-item list: the integer 0, then "/" followed by the store number.
        Dim alPath As New ArrayList
        alPath.Add(0)
        alPath.Add("/" & Id_Stores.ToString)
        Session("PathFolder") = alPath

        Dim cn As New Connector
        ' Finds the admin whose tblLogin.session matches this SessionID. The login page writes
        ' that value on a successful sign-in.
        Dim dt As DataTable = cn.getData("select * from tblLogin where session='" & Session.SessionID & "'", Nothing, False)
        If dt.Rows.Count > 0 Then
            Session("IdAdmin") = dt.Rows(0)("id")

            If Session(GetNameHost) Is Nothing Then
                Session(GetNameHost) = dt.Rows(0)("language")
            ElseIf Session(GetNameHost) <> dt.Rows(0)("language") Then
                ''update ss_lang seasion
                updateSQL = cn.ExecuteQuery("update tbllogin set language=" & Session(GetNameHost) & " where id=" & dt.Rows(0)("id"), Nothing, False)
            End If
        Else
            ' The alert and the redirect to dangnhap.htm happen in the browser. Exit Sub stops the
            ' server side before CheckId runs and before any control is added.
            Response.Write("<script>alert('Đã hết thời gian đăng nhập. Hoặc có người khác đã đăng nhập!'); window.location.href='dangnhap.htm'</script>")
            Exit Sub
        End If


        ' PathFolder is rebuilt from the session value as it stands after the login check.
        Id_Stores = Session(GetNameHost)
        alPath = New ArrayList
        alPath.Add(0)
        alPath.Add("/" & Id_Stores.ToString)
        Session("PathFolder") = alPath

        If Not CheckId() Then
            Exit Sub
        End If

        ''Ham doc file xml        
        GetDataXML(Id_Stores)

        Id_Parents = 0

        If Not IsNumeric(Id_Stores) Then
            Response.Write("Đường dẫn không hợp lệ.")
            Response.End()
        End If

        ' Check stays 0 unless a branch matches sPage. That 0 sends an unknown or missing "L"
        ' value to the home control below.
        Dim ctrl As Control
        Dim Check As Integer = 0
        sPage = Request.QueryString("L")
        If Check <> 2 Then
            If sPage = "GT" Then '''Gioi thieu
                ctrl = Page.LoadControl("controlA/CtrlGioiThieuKHadmin.ascx")
                Check = 1

            ElseIf sPage = "DV" Or sPage = "KM" Or sPage = "DL" Then '''Dich vu, khuyen mai
                ctrl = Page.LoadControl("controlA/CtrlDichVu.ascx")

                Check = 1

            ElseIf sPage = "DM" Then ''Danh muc san pham cap 1
                ctrl = Page.LoadControl("controlA/CtrlDMSP.ascx")
                Check = 1

            ElseIf sPage = "DM1" Then ''Danh muc san pham cap 2
                ctrl = Page.LoadControl("controlA/CtrlDMSP1.ascx")
                Check = 1

            ElseIf sPage = "DMSP" Then ''Danh sach hang hoa
                ctrl = Page.LoadControl("controlA/CtrlDSSP.ascx")
                Check = 1

            ElseIf sPage = "CTSP" Then ''Chi tiet hang hoa
                ctrl = Page.LoadControl("controlA/AdminCtrlChiTiet.ascx")
                Check = 1

            ElseIf sPage = "TT" Or sPage = "DSTT" Then ''Quan ly tin tuc DS
                ctrl = Page.LoadControl("controlA/CtrlDSTT.ascx")
                Check = 1

            ElseIf sPage = "CTTT" Then ''Chi tiet Tin tuc
                ctrl = Page.LoadControl("controlA/CtrlCTTT.ascx")
                Check = 1

            ElseIf sPage = "QC" Then '''Quang cao
                ctrl = Page.LoadControl("controlA/AdminQCLeftRight.ascx")
                Check = 1

            ElseIf sPage = "hinhanh" Then
                ctrl = Page.LoadControl("controlA/AdminBanner.ascx")
                Check = 1

            ElseIf sPage = "LH" Then '''Lien he
                ctrl = Page.LoadControl("controlA/CtrlLienhe.ascx")
                Check = 1

            ElseIf sPage = "shop" Then
                ctrl = Page.LoadControl("controlA/CtrlGioHang.ascx")
                Check = 1

            ElseIf sPage = "KH" Then
                ctrl = Page.LoadControl("controlA/CtrlGioHang1.ascx")
                Check = 1

            ElseIf sPage = "DMK" Then '''Admin
                ctrl = Page.LoadControl("controlA/Ctrldoimatkhau.ascx")
                Check = 1

            ElseIf sPage = "DOWNLOAD" Then '''Download
                ctrl = Page.LoadControl("ControlA/CtrlDownload.ascx")
                Check = 1

            ElseIf sPage = "DOWNLOAD1" Then '''Download
                ctrl = Page.LoadControl("ControlA/CtrlDownload1.ascx")
                Check = 1

            ElseIf sPage = "MUSIC" Then '''Music
                ctrl = Page.LoadControl("ControlA/CtrlDSBaiHat.ascx")
                Check = 1

            ElseIf sPage = "MUSIC1" Then '''Music1
                ctrl = Page.LoadControl("ControlA/CtrlDSBaiHat1.ascx")
                Check = 1

            ElseIf sPage = "LINK" Or sPage = "LK" Then '''Link
                ctrl = Page.LoadControl("ControlA/CtrlLink.ascx")
                Check = 1

            ElseIf sPage = "LINK1" Or sPage = "LK1" Then '''Link1
                ctrl = Page.LoadControl("ControlA/CtrlLink1.ascx")
                Check = 1

            ElseIf sPage = "HDKT" Then '''Huong dan Ky thuat
                ctrl = Page.LoadControl("ControlA/CtrlHuongDanKT.ascx")
                Check = 1

            ElseIf sPage = "HDKT1" Then '''Huong dan Ky thuat
                ctrl = Page.LoadControl("ControlA/CtrlHuongDanKT1.ascx")
                Check = 1

            ElseIf sPage = "TV" Then '''Quan ly thanh vien
                ctrl = Page.LoadControl("ControlA/CtrlThanhvien.ascx")
                Check = 1

            ElseIf sPage = "TV1" Then '''Quan ly thanh vien
                ctrl = Page.LoadControl("ControlA/CtrlThanhvien1.ascx")
                Check = 1

            ElseIf sPage = "TV-IMG" Then '''Quan ly thanh vien
                ctrl = Page.LoadControl("ControlA/CtrlThanhvien_Hinh.ascx")
                Check = 1

            ElseIf sPage = "TV-IMG1" Then '''Quan ly thanh vien1
                ctrl = Page.LoadControl("ControlA/CtrlThanhvien_Hinh1.ascx")
                Check = 1


            ElseIf sPage = "GPKT" Then
                ctrl = Page.LoadControl("ControlA/CtrlGiaiPhapKT.ascx")
                Check = 1

            ElseIf sPage = "GPKT1" Then
                ctrl = Page.LoadControl("ControlA/CtrlGiaiPhapKT1.ascx")
                Check = 1

            ElseIf sPage = "Company" Then '''Quan ly Company
                ctrl = Page.LoadControl("ControlA/CtrlCompany.ascx")
                Check = 1

            ElseIf sPage = "HTTT" Then '''Quan ly Ho tro truc tuyen
                ctrl = Page.LoadControl("ControlA/CtrlHoTroTrucTuyen.ascx")
                Check = 1

            ElseIf sPage = "KHLH" Then
                ctrl = Page.LoadControl("ControlA/CtrlKhachHangLienHe.ascx")
                Check = 1

            ElseIf sPage = "THOAT" Then '''thoat khoi he thong

                ' Clears the session column and resets language to 1 on the matching tblLogin row,
                ' so this session ID no longer passes the login lookup.
                Dim cn2 As New Connector
                updateSQL = cn2.ExecuteQuery("update tblLogin set session='', language=1 where session='" & Session.SessionID & "'", Nothing, False)

                Session.Remove("idadmin")
                Session.RemoveAll()
                ' Response.Redirect with a single argument ends the response. The code after it,
                ' including adding ctrl, does not run for "THOAT".
                Response.Redirect("dangnhap.htm")
                Check = 1
            End If
        End If
        If Check = 0 Then ''Mac Dinh
            ctrl = Page.LoadControl("controlA/CtrlHomeKHadmin.ascx")
        End If

        ' Each branch that sets Check = 1 also sets ctrl, and Check = 0 loads the default, so one
        ' control is added per normal request.
        plhBody.Controls.Add(ctrl)
    End Sub

    ''*******************************************Start XML*************************************************'
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet

            ''Neu co thu muc rieng       
            If Dir(Server.MapPath(".") & "/store/" & Index & "/" & "layout.xml", FileAttribute.Normal) <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/" & "layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If

            Dim dt As DataTable = ds.Tables("layout")
            Dim dr() As DataRow = dt.Select("id='" & Index & "'")
            ' Only the first matching row is read; further rows with the same id are ignored.
            If dr.GetLength(0) > 0 Then
                sNameStore = GetTextXML(dr, "style")

                iStyleLanguage = GetTextXML1(dr, "language")
                iLanguage = GetTextXML1(dr, "idEng")
                iLanguage1 = GetTextXML1(dr, "idHoa")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the named column of the first row as text, or "" when the column is missing or the
    ''' array is empty.
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0)(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Parses the column text with CInt, so "3" gives 3 and "2.5" rounds to 2. An empty or
    ''' non-numeric value, or a missing column, gives 0.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return CInt(dr(0)(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''*******************************************End XML***************************************************'


End Class
