Imports System.Data.SqlClient

''' <summary>
''' Page for managing banner rows in tblLeftRight with LR=2 for one store: Page_Load handles the
''' edit and delete links, LoadQC renders the list, and btnSave_ServerClick passes the form to
''' SetData for insert or update.
''' </summary>
Public Class ControlA_AdminBannerPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents txtSTT As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents ddlLoai As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents tdImg As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txtTitle As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents Tr1 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents txtName As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents File1 As Global.System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents filetemp As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divHinhLeft As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divHinhRight As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Alert As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Shared connection holder whose Conn serves every query here; commands open and close it
    ''' themselves, while SqlDataAdapter.Fill opens and closes a closed connection on its own.
    ''' </summary>
    Dim cConn As New clsConnectKH3
    ''' <summary>
    ''' Relative image folder prefix, e.g. "../1/trangchu/" for store 1, rebuilt in Page_Load's edit
    ''' branch and in LoadQC before each use.
    ''' </summary>
    Public sUrl As String = ""
    ''' <summary>
    ''' Stays 0 unless an admin session exists, in which case it becomes 1; it filters the listed
    ''' rows and builds the image paths.
    ''' </summary>
    Public Id_store As Int32 = 0
    Dim SQL As String = ""
    Dim sFolder As String = ""

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Any non-null IdAdmin session value sets store 1; the value itself is not examined.
            If Session("IdAdmin") IsNot Nothing Then Id_store = 1

            ' Without that session the page writes a message, hides the form and stops, so no
            ' query-string action and no listing runs.
            If Id_store = 0 Then
                Response.Write("Thông tin không hợp lệ.")
                form1.Visible = False
                Exit Sub
            End If
            ' Query-string actions run only on the first request; on postback the save handler
            ' reads the edit id again from the same query string.
            If Not IsPostBack Then

                ' edit is checked before del, so it wins when both are present; e.g. ?edit=7 fills
                ' the form from row 7.
                If Request.QueryString("edit") <> "" AndAlso IsNumeric(Request.QueryString("edit")) Then
                    SQL = "select * from tblLeftRight where id=@id"
                    Dim da As New SqlDataAdapter(SQL, cConn.Conn)
                    da.SelectCommand.Parameters.AddWithValue("@id", Request.QueryString("edit"))
                    Dim ds As New DataSet
                    da.Fill(ds)
                    If ds.Tables(0).Rows.Count > 0 Then
                        txtSTT.Value = ds.Tables(0).Rows(0)("position").ToString
                        txtName.Value = ds.Tables(0).Rows(0)("url").ToString
                        ' The stored image name is kept in filetemp so a later save without a new
                        ' upload can pass it back to SetData as sImage.
                        filetemp.Value = ds.Tables(0).Rows(0)("imagetext").ToString
                        ' DropDownList rejects a SelectedValue that is not among its items, which
                        ' here ends in the catch block.
                        ddlLoai.SelectedValue = ds.Tables(0).Rows(0)("status").ToString
                        sUrl = "../" & Id_store.ToString & "/trangchu/"
                        ' Both attribute values are HTML-encoded so stored text cannot end the
                        ' quoted title or src early.
                        tdImg.InnerHtml = "<img title=""" & Server.HtmlEncode(ds.Tables(0).Rows(0)("url").ToString) & """ src=""" & Server.HtmlEncode(sUrl & ds.Tables(0).Rows(0)("imagetext").ToString) & """ height=80 border=0>"
                    End If
                ElseIf Request.QueryString("del") <> "" AndAlso IsNumeric(Request.QueryString("del")) Then
                    SQL = " delete from tblLeftRight where id=@id"
                    Dim cmd As New SqlCommand(SQL, cConn.Conn)
                    cmd.Parameters.AddWithValue("@id", Request.QueryString("del"))
                    cmd.Connection.Open()
                    cmd.ExecuteNonQuery()
                    cmd.Connection.Close()
                End If
                ' Runs after an edit load, after a delete, and on a plain request, so the list
                ' always reflects the current rows.
                LoadQC()
            End If
        Catch ex As Exception
            ' Any exception in loading, deleting or listing is shown only as this fixed text.
            Response.Write("Error!!!")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the current store's LR=2 rows, highest position first, as an HTML table in
    ''' divHinhLeft; with no rows divHinhLeft is left unchanged.
    ''' </summary>
    Protected Sub LoadQC()
        Dim str As String = ""
        ' Id_store is an Int32, so the concatenation adds only digits, e.g. "...id_store=1 order
        ' by position desc".
        str = "select * from tblLeftRight where  LR=2 and id_store=" & Id_store & " order by position desc"
        Dim da As New SqlDataAdapter(str, cConn.Conn)
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim outdata As String = ""
            outdata = "<table cellspacing=2 cellpadding=3 border=1 style='background-color:#DEBA84;border-color:#DEBA84;border-width:1px;'>"
            outdata += "<tr>"
            outdata += "<td align=center>STT</td>"
            outdata += "<td>&nbsp;&nbsp;&nbsp;Hình</td>"
            outdata += "<td align=center>Sửa</td>"
            outdata += "<td align=center>Xóa</td>"
            outdata += "</tr>"
            sUrl = "../" & Id_store.ToString & "/trangchu/"
            For Each dr As DataRow In ds.Tables(0).Rows
                outdata += "<tr>"
                outdata &= "<td align=center>" & Server.HtmlEncode(dr("position").ToString) & "</td>"
                outdata &= "<td><a href=""" & Server.HtmlEncode(dr("url").ToString) & """ target='_blank'>"
                outdata &= "<img title=""" & Server.HtmlEncode(dr("url").ToString) & """ src=""" & Server.HtmlEncode(sUrl & dr("imagetext").ToString) & """ height=100 border=0>"
                outdata += "</a></td>"
                ' Edit and delete links carry the store as id and the row id as edit or del, e.g.
                ' "?id=1&amp;edit=7", which Page_Load reads on the next request.
                outdata &= "<td align=center width=40><a href=""?id=" & Id_store & "&amp;edit=" & Server.HtmlEncode(dr("id").ToString) & """>Sửa</a></td>"
                outdata &= "<td align=center width=40><a href=""?id=" & Id_store & "&amp;del=" & Server.HtmlEncode(dr("id").ToString) & """>Xóa</a></td>"
                outdata += "</tr>"
            Next
            outdata += "</table>"
            divHinhLeft.InnerHtml = outdata
        End If
    End Sub


    ''' <summary>
    ''' Id is 0 for a new row or the row being edited; sImage is the image name to keep when no new
    ''' file is stored.
    ''' </summary>
    Protected Sub SetData(ByVal Id As Integer, ByVal sImage As String)
        Try
            Dim arrSplit() As String = Nothing
            Dim result As String = ""
            ' Physical folder of this page plus "/1/trangchu/" for store 1, with any "ControlA/"
            ' segment removed from the path.
            sFolder = Server.MapPath(".") & "/" & Id_store & "/trangchu/"
            sFolder = sFolder.Replace("ControlA/", "")
            result = FnKH3.UploadPic(File1, sFolder, 50, True)
            ' The result is read as "*"-separated fields: "ok" first on success, then a file name
            ' or "N/A"; e.g. "ok*a.jpg" gives arrSplit(1) = "a.jpg".
            arrSplit = result.Split(New [String]() {"*"}, StringSplitOptions.RemoveEmptyEntries)
            If arrSplit(0).Equals("ok") Then
                If Not arrSplit(1).Equals("N/A") Then
                End If
            Else
                ' Any result other than "ok" is shown as it is in an alert, and nothing is saved.
                Alert.InnerHtml = "<script>alert('" & result & "');</script>"
                Exit Sub
            End If

            Dim cmd As New SqlCommand("dvt_AddEditLeftRight", cConn.Conn)
            cmd.CommandType = CommandType.StoredProcedure
            Dim myparam As SqlParameter
            'Add Id
            myparam = New SqlParameter("@Id", SqlDbType.Int)
            myparam.Value = Id
            cmd.Parameters.Add(myparam)

            'Add Id_store
            myparam = New SqlParameter("@Id_store", SqlDbType.Int)
            myparam.Value = Id_store
            cmd.Parameters.Add(myparam)

            'Add Url
            myparam = New SqlParameter("@url", SqlDbType.NVarChar)
            myparam.Value = txtName.Value
            cmd.Parameters.Add(myparam)

            ' When no new file was stored, the earlier image name passed as sImage is kept; for a
            ' new row that name is "".
            If Not arrSplit(1).Equals("N/A") Then
                'imagetext
                myparam = New SqlParameter("@imagetext", SqlDbType.NVarChar)
                myparam.Value = arrSplit(1)
                cmd.Parameters.Add(myparam)
            Else
                myparam = New SqlParameter("@imagetext", SqlDbType.NVarChar)
                myparam.Value = sImage
                cmd.Parameters.Add(myparam)
            End If

            'position
            myparam = New SqlParameter("@position", SqlDbType.Int)
            ' The textbox text is converted to Int when the command runs, so non-numeric input
            ' fails and the outer catch shows the failure alert.
            myparam.Value = txtSTT.Value
            cmd.Parameters.Add(myparam)

            'status
            myparam = New SqlParameter("@status", SqlDbType.Int)
            myparam.Value = ddlLoai.SelectedValue
            cmd.Parameters.Add(myparam)

            'LR
            myparam = New SqlParameter("@LR", SqlDbType.Int)
            myparam.Value = 2
            cmd.Parameters.Add(myparam)


            ' The Finally block closes the connection even when the procedure fails, and the
            ' exception still reaches the outer catch.
            cmd.Connection.Open()
            Try
                cmd.ExecuteNonQuery()
            Finally
                cmd.Connection.Close()
            End Try
            LoadQC()
        Catch ex As Exception
            Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
        End Try
    End Sub

    ''' <summary>
    ''' ?edit=7 updates row 7, reusing filetemp's image name; without a numeric edit value, id 0 and
    ''' an empty image name are passed.
    ''' </summary>
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        If Request.QueryString("edit") <> "" AndAlso IsNumeric(Request.QueryString("edit")) Then
            SetData(Integer.Parse(Request.QueryString("edit").ToString), filetemp.Value)
        Else
            SetData(0, "")
        End If
        ' The list is rebuilt here as well, which also covers the cases where SetData returns
        ' early or fails.
        LoadQC()
    End Sub
End Class
