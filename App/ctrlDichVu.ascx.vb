Imports System
Imports System.Collections
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports FreeTextBoxControls

Partial Class KH_ControlA_ctrlDichVu
    Inherits System.Web.UI.UserControl
    Dim cConn As clsConnectKH3 = New clsConnectKH3()
    Dim strSQL As String
    ''' <summary>
    ''' Store id read from the session key that GetNameHost returns. GetData, the placeholder insert
    ''' and the save all use it.
    ''' </summary>
    Public Id_Stores As Integer
    Dim Status As Integer = 0

    ''' <summary>
    ''' Always returns the fixed key "admin", the same session entry the other controls read
    ''' directly.
    ''' </summary>
    Public Function GetNameHost() As String

        Dim getName As String = "admin"

        Return getName

    End Function

    ''' <summary>
    ''' Status is recomputed from L on every request, postbacks included, so btnEdit_ServerClick
    ''' saves under the section that was shown. An unknown or missing L leaves Status at 0.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aler.InnerHtml = ""
        Id_Stores = Session(GetNameHost())
        FnKH3.GetDataXML(Id_Stores)
        Dim vt As ArrayList = Session("PathFolder")
        FreeTextBox1.ImageGalleryPath = vt(1).ToString & "/" & "gioithieu"


        If Request("L") = "DV" Then
            Status = 1
            Title.InnerHtml = "Dịch vụ"

        ElseIf Request("L") = "KM" Then
            Status = 2
            Title.InnerHtml = "Khuyến mãi"

        ElseIf Request("L") = "DL" Then
            Status = 3
            Title.InnerHtml = "Hướng dẫn kỹ thuật"


        ElseIf Request("L") = "GPKT" Then
            Status = 4
            Title.InnerHtml = "Giải pháp kỹ thuật"

        End If
        If IsPostBack = False Then
            View1()
        End If
    End Sub

    ''' <summary>
    ''' Returns every tblOthers row for the current Status and store. Callers use only the first
    ''' row, so each section acts as a single record per store.
    ''' </summary>
    Function GetData() As DataSet
        Dim ds As DataSet = New DataSet
        Dim cls As Connector = New Connector()
        ds = cls.getDataDS("select * from tblOthers where status=" & Status & " and id_store=" & Id_Stores, Nothing, False)
        Return ds
    End Function
    Sub View1()
        Try
            Dim ds As DataSet = GetData()
            If ds.Tables(0).Rows.Count > 0 Then

                FreeTextBox1.Text = ds.Tables(0).Rows(0).Item("Content")
            Else
                ' When no row exists yet, a placeholder row is inserted so later views and edits
                ' find one. Its values have no column names and map by position, in the order
                ' store, empty title, content, Status, position 0.
                Dim cls As Connector = New Connector
                Dim Isresult As Boolean = cls.ExecuteQuery("insert into tblOthers values(" & Id_Stores & ",'',N'Đang cập nhật.'," & Status & ",0)", Nothing, False)

                ' The editor shows the placeholder whether or not the insert succeeded.
                FreeTextBox1.Text = "Đang cập nhật."
            End If
        Catch ex As Exception
            ' An error from the query or the insert replaces the editor text with this message
            ' instead of raising.
            FreeTextBox1.Text = "Hiển thị thông tin không hoàn tất.<br>"
        End Try
    End Sub

    ''' <summary>
    ''' Saves the editor text for the current section through dvt_AddEditOthers. newid is the Id of
    ''' the first matching row, or 0 when GetData finds none, for example when the placeholder
    ''' insert failed.
    ''' </summary>
    Protected Sub btnEdit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.ServerClick
        Dim arrCriteria As ArrayList
        Dim arrPara As New ArrayList
        Dim ds As DataSet
        Dim newid As Integer = 0
        ds = GetData()
        If ds.Tables(0).Rows.Count > 0 Then

            newid = ds.Tables(0).Rows(0).Item("Id")

        End If

        arrCriteria = New ArrayList
        arrCriteria.Add("@Id")
        arrCriteria.Add(SqlDbType.Int)
        arrCriteria.Add(newid)
        arrPara.Add(arrCriteria)

        arrCriteria = New ArrayList
        arrCriteria.Add("@Id_store")
        arrCriteria.Add(SqlDbType.Int)
        arrCriteria.Add(Id_Stores)
        arrPara.Add(arrCriteria)

        arrCriteria = New ArrayList
        arrCriteria.Add("@Title")
        arrCriteria.Add(SqlDbType.NText)
        ' Title is always sent empty; only Content is edited here.
        arrCriteria.Add("")
        arrPara.Add(arrCriteria)

        arrCriteria = New ArrayList
        arrCriteria.Add("@Content")
        arrCriteria.Add(SqlDbType.NText)
        arrCriteria.Add(FreeTextBox1.Text)
        arrPara.Add(arrCriteria)

        arrCriteria = New ArrayList
        arrCriteria.Add("@Status")
        arrCriteria.Add(SqlDbType.Int)
        arrCriteria.Add(Status)
        arrPara.Add(arrCriteria)

        arrCriteria = New ArrayList
        arrCriteria.Add("@Position")
        arrCriteria.Add(SqlDbType.Int)
        arrCriteria.Add(0)
        arrPara.Add(arrCriteria)

        Dim cls As Connector = New Connector
        ' Both outcomes are reported in a script alert. This handler has no Catch, so an exception
        ' from GetData or ExecuteQuery propagates out of it.
        If cls.ExecuteQuery("dvt_AddEditOthers", arrPara, True) = True Then
            Aler.InnerHtml = "<script>alert('Cập nhật thông tin hoàn tất!')</script>"

        Else
            Aler.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất!')</script>"
        End If

    End Sub
End Class
