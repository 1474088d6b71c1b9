Imports System.Collections
Imports System.Web.Caching

Public Class jallevio_ControlA_CtrlThanhVien1
    Inherits System.Web.UI.UserControl

    Protected WithEvents Aler As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents TITLE1 As Global.System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents Title As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents Pass As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnBack As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Alert As Global.System.Web.UI.HtmlControls.HtmlGenericControl

#Region "Define variable data"

    Private strSQL As String
    Private Id_Stores, Id_Parents, Id_Global As Integer
#End Region

    Public iRow As Integer = 15
    Dim NumPage As Integer = 0
    Dim iStatus As Integer = 0
    ''' <summary>
    ''' Alert is cleared on every load so that a message from an earlier postback does not show
    ''' again. Page_Load runs before btnSave_ServerClick, so Id_Stores and iStatus are already set
    ''' when the save reads them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        ' Id_Stores is fixed at 1 on every request and is later sent as @id_store.
        Id_Stores = 1
        ' Only the "TV1" view sets iStatus to 6 and wires the two buttons to client-side Loadform
        ' calls. Otherwise iStatus stays 0, and 0 is what gets saved as @status.
        If Request("L") = "TV1" Then
            iStatus = 6
            btnBack.Attributes.Add("onclick", "Loadform('?L=TV')")
            btnNew.Attributes.Add("onclick", "Loadform('?L=TV1')")
        End If
        ' Fields are filled only on the first request. On a postback the inputs keep their posted
        ' values, and loading again here would overwrite what the user typed.
        If Not IsPostBack Then
            If FnKH3.CheckNumQ(Request("Id")) > 0 Then
                LoadData()
            End If
        End If
    End Sub

    Public Sub LoadData()
        Dim iId As Integer
        ' TryParse leaves iId at 0 when Id is not a number. An Id of "12" gives "select * from
        ' tblOthers where id=12".
        Integer.TryParse(Request("Id"), iId)
        Dim sSQL As String = "select * from tblOthers where id=" & iId
        Dim dsTbl As DataSet = New Connector().getDataDS(sSQL, Nothing, False)
        ' Only the first returned row is used. When no row matches, both inputs keep their current
        ' values.
        If dsTbl.Tables(0).Rows.Count > 0 Then
            Title.Value = dsTbl.Tables(0).Rows(0).Item("title").ToString
            Pass.Value = dsTbl.Tables(0).Rows(0).Item("content").ToString
        End If
    End Sub
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Try
            Dim sOut As String
            ' The create path runs when FnKH3.CheckNumQ of the Id value is not above zero. It
            ' saves with @id 0 and then disables btnSave, so the form cannot post another save
            ' from this page.
            If FnKH3.CheckNumQ(Request("Id")) <= 0 Then

                sOut = SaveNewXML(0, Title.Value, Pass.Value, iStatus)
                If sOut = "ok" Then
                    'Get du lieu ve
                    Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
                    btnSave.Disabled = True

                Else
                    Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"

                End If
                ' Leaving here keeps the update path below from also running after a create.
                Exit Sub
            End If

            ' The Id string is converted implicitly to the Integer parameter. If that conversion
            ' fails, the Catch shows the "(HT)" message instead of the normal failure alert.
            sOut = SaveNewXML(Request("Id"), Title.Value, Pass.Value, iStatus)
            If sOut = "ok" Then
                'Get du lieu ve
                Alert.InnerHtml = "Cập nhật thông tin hoàn tất."
            Else
                Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"

            End If
        Catch ex As Exception
            Alert.InnerHtml = "Cập nhật thông tin không hoàn tất. (HT)"
        End Try

    End Sub
    ''' <summary>
    ''' Each parameter is a three-item ArrayList (name, SqlDbType, value), and the list of them goes
    ''' to Connector().ExecuteQuery with "dvt_AddEditOthers1" and True. A False return and any
    ''' exception both become "not ok", so callers only ever compare against "ok".
    ''' </summary>
    Public Function SaveNewXML(ByVal Id As Integer, ByVal sTitle As String, ByVal sContent As String, ByVal iStatus As Integer) As String
        Try
            'Mang luu cac cap du lieu thuoc tinh
            Dim aData As New ArrayList
            'Mo ta cau sp va cau truc
            'Mot mang moi luu nhung thong tin cua 1 thuoc tinh (Ten thuoc tinh, kieu, gia tri, kich thuoc)
            Dim aProperty As New ArrayList
            aProperty.Add("@id")
            aProperty.Add(SqlDbType.Int)
            ' @id is 0 from the create branch and the request Id from the update branch.
            aProperty.Add(Id)
            aData.Add(aProperty)

            aProperty = New ArrayList
            aProperty.Add("@id_store")
            aProperty.Add(SqlDbType.Int)
            aProperty.Add(Id_Stores)
            aData.Add(aProperty)

            aProperty = New ArrayList
            aProperty.Add("@title")
            aProperty.Add(SqlDbType.NText)
            aProperty.Add(sTitle)
            aData.Add(aProperty)
            aProperty = New ArrayList
            aProperty.Add("@content")
            aProperty.Add(SqlDbType.NText)
            aProperty.Add(sContent)
            aData.Add(aProperty)
            aProperty = New ArrayList
            aProperty.Add("@status")
            aProperty.Add(SqlDbType.Int)
            aProperty.Add(iStatus)
            aData.Add(aProperty)
            'iStatus (0: login admin), (1: thanh vien), (2: contact), (5: khach mua hang)
            aProperty = New ArrayList
            aProperty.Add("@position")
            aProperty.Add(SqlDbType.Int)
            ' @position is always sent as 0 from this control.
            aProperty.Add(0)
            aData.Add(aProperty)

            If New Connector().ExecuteQuery("dvt_AddEditOthers1", aData, True) Then
                Return "ok"
            Else
                Return "not ok"
            End If

        Catch ex As Exception
            Return "not ok"
        End Try

    End Function
End Class
