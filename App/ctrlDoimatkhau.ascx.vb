Imports System.Collections
Imports System.Web.Caching
Imports System.Web.UI.WebControls

''' <summary>
''' Manages tbllogin accounts. The user with idadmin 1 gets a paged DataList of every login, with
''' inline edit, update and delete, plus btnSave to add a login. Any other user only gets Button1 to
''' change their own name and password.
''' </summary>
Public Class store_Admin_ctrlDoimatkhau
    Inherits System.Web.UI.UserControl

    Protected WithEvents Aler As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents gioithieuCTy As Global.System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents Name As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents Pass As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Button1 As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Alert As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DataList1 As Global.System.Web.UI.WebControls.DataList
    Protected WithEvents divKH As Global.System.Web.UI.HtmlControls.HtmlGenericControl

#Region "Define variable data"
    ''' <summary>
    ''' cConn is used only by ExcuteSQL and GetData. The other data methods create a new Connector
    ''' for each call.
    ''' </summary>
    Private cConn As New clsConnectKH3
    Private strSQL As String
    Private Id_Stores, Id_Parents, Id_Global As Integer
    Public idData As Integer = 0
#End Region

#Region "Page_Load"

    Public iRow As Integer = 15
    ''' <summary>
    ''' iPage is never changed in this control, so it stays 0. Because GetDanhSachKH raises a page
    ''' below 1 to 1, every handler redisplays the first page.
    ''' </summary>
    Dim iPage As Integer = 0
    Public sMenu As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        Id_Stores = Session("admin")
        If Not IsPostBack Then
            ' On the first load, the name of the row whose id equals Session("idadmin") is copied
            ' into the Name input.
            Dim dsTbl As DataSet = New Connector().getDataDS("select * from tbllogin where id=" & Session("idadmin"), Nothing, False)
            If dsTbl.Tables(0).Rows.Count > 0 Then
                Name.Value = dsTbl.Tables(0).Rows(0).Item("name").ToString
            End If

            If Session("idadmin") = 1 Then
                GetDanhSachKH(Id_Stores, 1, iRow)
            End If
        End If

        ' This runs on every request, including postbacks. For idadmin 1 it hides Button1. For
        ' anyone else it hides the list and btnSave, so Button1 is their only save path.
        If Session("idadmin") = 1 Then
            Button1.Visible = False
        Else
            divKH.Visible = False
            btnSave.Visible = False
        End If
    End Sub

#End Region

#Region "Functions edit data"
    ''' <summary>
    ''' Reads every tbllogin row and shows the total count in div1. It then copies only the rows of
    ''' the requested page into a three-column string table and binds DataList1 to it. The return
    ''' value stays "" on both success and failure. A failure is reported through Alert instead.
    ''' </summary>
    Public Function GetDanhSachKH(ByVal Index As Integer, ByVal iSelect As Integer, ByVal iPagesize As Integer) As String
        Try
            Dim rowM As DataRow
            Dim rowD As DataRow
            Dim dsTbl As DataSet = New DataSet
            Dim sSQL As String = "select * from tbllogin"

            dsTbl = New Connector().getDataDS(sSQL, Nothing, False)
            Dim tbl As DataTable = dsTbl.Tables(0)

            div1.InnerHtml = "Tổng số mẫu tin: " & tbl.Rows.Count
            Dim iMaxFrom As Integer = 0
            Dim sOut As String = ""
            Dim iSTT As Integer = 0
            Dim tblNew As DataTable = New DataTable()
            tblNew.Columns.Add(New DataColumn("id", GetType(String)))
            tblNew.Columns.Add(New DataColumn("name", GetType(String)))
            tblNew.Columns.Add(New DataColumn("password", GetType(String)))

            If iSelect < 1 Then iSelect = 1

            ' Rows are paged by position. With iSelect 2 and iPagesize 15, iMaxFrom is 30, so rows
            ' 15 through 29 are copied. With iSelect 0, the clamp above turns it into 1, which
            ' gives rows 0 through 14.
            For Each rowM In tbl.Rows
                iMaxFrom = iSelect * iPagesize
                If iSTT >= (iMaxFrom - iPagesize) And iSTT < iMaxFrom Then
                    rowD = tblNew.NewRow()
                    rowD(0) = rowM.Item("id")
                    rowD(1) = rowM.Item("name")
                    rowD(2) = rowM.Item("password")
                    tblNew.Rows.Add(rowD)
                End If

                iSTT = iSTT + 1
            Next
            Dim Pindex_View As DataView = New DataView(tblNew)
            Me.DataList1.DataSource = Pindex_View
            Me.DataList1.DataBind()

            Return sOut
        Catch ex As Exception
            Alert.InnerHtml = "Tải danh sách không hoàn tất."
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The DataList only renders the edit template for the new EditItemIndex after it is bound
    ''' again, which is why GetDanhSachKH is called right after.
    ''' </summary>
    Sub Edit_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        DataList1.EditItemIndex = e.Item.ItemIndex
        GetDanhSachKH(Id_Stores, iPage, iRow)
    End Sub
    Sub Cancel_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        ' An EditItemIndex of -1 puts no item in edit mode.
        DataList1.EditItemIndex = -1
        GetDanhSachKH(Id_Stores, iPage, iRow)
    End Sub
    Sub Update_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        'Lay ID cua thang m can cap nhat
        Dim Index As String = DataList1.DataKeys(e.Item.ItemIndex)

        ' pass1 and name1 are looked up inside the item being edited, and the same variable is
        ' reused for both. The password must be at least 5 characters, while the name only has to
        ' be non-empty.
        Dim xPass As TextBox = CType(e.Item.FindControl("pass1"), TextBox)
        Dim s3 As String = xPass.Text
        If s3.Length < 5 Then
            Alert.InnerHtml = "Mật khẩu phải 5 ký tự trở lên ."
            Exit Sub
        End If
        xPass = CType(e.Item.FindControl("name1"), TextBox)
        Dim s1 As String = xPass.Text

        If s1.Length <= 0 Then
            Alert.InnerHtml = "Tên đăng nhập phải 5 ký tự trở lên ."
            Exit Sub
        End If

        'Cap nhat mot dong
        Dim sOut As String = EditTextXML(Index, s1, s3)
        If sOut = "ok" Then
            'Get du lieu ve
            DataList1.EditItemIndex = -1
            GetDanhSachKH(Id_Stores, iPage, iRow)

        Else
            Alert.InnerHtml = "Chỉnh sửa thông tin không hoàn tất."

        End If
    End Sub
    Sub Delete_Command(ByVal sender As Object, ByVal e As DataListCommandEventArgs)
        ' Lay ID cua thang m can Xoa
        Try
            Dim Index As String = DataList1.DataKeys(e.Item.ItemIndex)

            'Cap nhat mot dong
            If Index = 1 Then
                Alert.InnerHtml = "Không đươc xóa thông tin admin. Bạn chỉ có thể thay đổi nội dung đăng nhập."
                Exit Sub
            End If

            ' After a successful delete the list is rebound. EditItemIndex is left as it was.
            Dim sOut As String = DeleteTextXML(Index)
            If sOut = "ok" Then
                'Get du lieu ve
                GetDanhSachKH(Id_Stores, iPage, iRow)

            Else
                Alert.InnerHtml = "Xóa thông tin không hoàn tất."

            End If
        Catch ex As Exception
            Alert.InnerHtml = "Xóa thông tin không hoàn tất.HT"
        End Try
    End Sub

    Public Function EditTextXML(ByVal Index As Integer, ByVal sName As String, ByVal sPass As String) As String
        Try
            'Mang luu cac cap du lieu thuoc tinh
            Dim aData As New ArrayList
            'Mo ta cau sp va cau truc
            'Mot mang moi luu nhung thong tin cua 1 thuoc tinh (Ten thuoc tinh, kieu, gia tri, kich thuoc)
            Dim aProperty As New ArrayList
            aProperty.Add("@id")
            aProperty.Add(SqlDbType.Int)
            aProperty.Add(Index)
            aData.Add(aProperty)
            aProperty = New ArrayList
            aProperty.Add("@name")
            aProperty.Add(SqlDbType.NVarChar)
            aProperty.Add(sName)
            aData.Add(aProperty)
            aProperty = New ArrayList
            aProperty.Add("@password")
            aProperty.Add(SqlDbType.NVarChar)
            aProperty.Add(sPass)
            aData.Add(aProperty)

            If New Connector().ExecuteQuery("dvt_Login", aData, True) Then
                Return "ok"
            Else
                Return "not ok"
            End If

        Catch ex As Exception
            Return "not ok"
        End Try

    End Function
    Public Function DeleteTextXML(ByVal Index As Integer) As String
        Try
            ' Unlike the procedure calls, this sends a plain SQL text with no parameter list and
            ' False as the third argument.
            If New Connector().ExecuteQuery("delete tbllogin where id=" & Index, Nothing, False) Then
                Return "ok"
            Else
                Return "not ok"
            End If
        Catch ex As Exception
            Return "not ok"
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the query yields at least one row. Errors are not caught here, because
    ''' GetData rethrows them.
    ''' </summary>
    Public Function CheckExist(ByVal sSQL As String) As Boolean
        ' kiem tra 1 rang buoc trong CSDL co du lieu hay chua?
        Dim ds As DataSet = New DataSet
        ds = GetData(sSQL)
        If (ds.Tables(0).Rows.Count > 0) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Opens cConn's connection for this one command and closes it on both success and failure. It
    ''' returns uppercase "OK" or "NOTOK", unlike the lowercase "ok" used by the other methods.
    ''' </summary>
    Public Function ExcuteSQL(ByVal strSQL As String) As String
        Dim cmd As SqlClient.SqlCommand = Nothing
        Try

            cmd = New SqlClient.SqlCommand(strSQL, cConn.Conn)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
            Return "OK"
        Catch ex As Exception
            If cmd IsNot Nothing Then cmd.Connection.Close()
            Return "NOTOK"
        End Try
    End Function
    ''' <summary>
    ''' SqlDataAdapter.Fill opens and closes the connection itself when it is closed. Any error is
    ''' rethrown to the caller.
    ''' </summary>
    Public Function GetData(ByVal strSQL As String) As DataSet

        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(strSQL, cConn.Conn)
        Dim ds As DataSet = New DataSet
        Try
            da.Fill(ds)


            Return ds
        Catch ex As Exception
            Throw
        End Try

    End Function
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Try
            If Name.Value.Length < 5 Then
                Alert.InnerHtml = "Tên đăng nhập phải 5 ký tự trở lên ."
                Exit Sub
            End If
            If Pass.Value.Length < 5 Then
                Alert.InnerHtml = "Mật khẩu phải 5 ký tự trở lên ."
                Exit Sub
            End If
            Dim sOut As String = SaveNewXML(0, Name.Value, Pass.Value)
            If sOut = "ok" Then
                'Get du lieu ve
                GetDanhSachKH(Id_Stores, iPage, iRow)

            Else
                Alert.InnerHtml = "Cập nhật thông tin không hoàn tất."

            End If

        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try

    End Sub
    Public Function SaveNewXML(ByVal Index As Integer, ByVal sName As String, ByVal sPass As String) As String
        Try
            'Mang luu cac cap du lieu thuoc tinh
            Dim aData As New ArrayList
            'Mo ta cau sp va cau truc
            'Mot mang moi luu nhung thong tin cua 1 thuoc tinh (Ten thuoc tinh, kieu, gia tri, kich thuoc)
            Dim aProperty As New ArrayList
            aProperty.Add("@id")
            aProperty.Add(SqlDbType.Int)
            aProperty.Add(Index)
            aData.Add(aProperty)
            aProperty = New ArrayList
            aProperty.Add("@name")
            aProperty.Add(SqlDbType.NVarChar)
            aProperty.Add(sName)
            aData.Add(aProperty)
            aProperty = New ArrayList
            aProperty.Add("@password")
            aProperty.Add(SqlDbType.NVarChar)
            aProperty.Add(sPass)
            aData.Add(aProperty)

            If New Connector().ExecuteQuery("dvt_Login", aData, True) Then
                Return "ok"
            Else
                Return "not ok"
            End If

        Catch
            Return "not ok"

        End Try

    End Function
    Protected Sub Button1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.ServerClick
        Try
            If Name.Value.Length < 5 Then
                Alert.InnerHtml = "Tên đăng nhập phải 5 ký tự trở lên ."
                Exit Sub
            End If
            If Pass.Value.Length < 5 Then
                Alert.InnerHtml = "Mật khẩu phải 5 ký tự trở lên ."
                Exit Sub
            End If

            ' Session("idadmin") is converted implicitly to Integer, so the signed-in user's own
            ' row is what gets saved. The list is rebound only for idadmin 1, since for everyone
            ' else it is hidden.
            Dim sOut As String = SaveNewXML(Session("idadmin"), Name.Value, Pass.Value)
            If sOut = "ok" Then
                'Get du lieu ve
                If Session("idadmin") = 1 Then
                    GetDanhSachKH(Id_Stores, iPage, iRow)
                End If
                Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
            Else
                Alert.InnerHtml = "Cập nhật thông tin không hoàn tất."

            End If

        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try
    End Sub
#End Region
End Class
