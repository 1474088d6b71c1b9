Imports System.Data
Imports System.Data.SqlClient

Partial Class store_solredex1_AdminQCLeftRight
    Inherits System.Web.UI.Page

    Dim cConn As New clsConnectKH3
    Public sUrl As String = ""
    ''' <summary>
    ''' Stays 0 unless the session holds IdAdmin, in which case it becomes 1; it scopes both
    ''' listings, the upload folder, the image paths and the edit/delete links.
    ''' </summary>
    Public Id_store As Integer = 0
    Dim SQL As String = ""
    Dim sFolder As String = ""
    ''' <summary>
    ''' Set only by GetDataXML from the matching layout row, and 0 when the column is missing or not
    ''' an integer.
    ''' </summary>
    Dim idEng As Integer = 0, idHoa As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared at the start of every request so that only an alert set later in this same
        ' request is rendered.
        Alert.InnerHtml = ""
        Try
            ' Any non-null IdAdmin session value selects store 1; without one the form is hidden
            ' and no query runs.
            If Session("IdAdmin") IsNot Nothing Then Id_store = 1
            If Id_store = 0 Then
                Response.Write("Thông tin không hợp lệ.")
                form1.Visible = False
                Return
            End If

            ' Query-string actions run only on the first GET, so pressing Save while ?edit= is
            ' still in the URL does not reload the stored row over what the user typed.
            If Not IsPostBack Then
                ' The stored image name is kept in filetemp so that an edit saved without a new
                ' upload can pass it to SetData as the fallback image.
                If Request.QueryString("edit") <> "" AndAlso IsNumeric(Request.QueryString("edit")) Then
                    SQL = "select * from tblLeftRight where id=@id"
                    Dim da As New SqlDataAdapter(SQL, cConn.Conn)
                    da.SelectCommand.Parameters.AddWithValue("@id", Request.QueryString("edit"))

                    Dim ds As New DataSet
                    da.Fill(ds)
                    If ds.Tables(0).Rows.Count > 0 Then
                        txtSTT.Value = ds.Tables(0).Rows(0)("position").ToString
                        txtName.Value = ds.Tables(0).Rows(0)("url").ToString
                        filetemp.Value = ds.Tables(0).Rows(0)("imagetext").ToString
                        ' If the stored value is not among the list's items, setting SelectedValue
                        ' can throw; the outer Catch then writes the error text and both listings
                        ' below are skipped.
                        ddlLoai.SelectedValue = ds.Tables(0).Rows(0)("status").ToString
                        ddlLR.SelectedValue = ds.Tables(0).Rows(0)("LR").ToString

                    End If

                    tdTitle.InnerHtml = "Thông Tin Quảng Cáo [chỉnh sửa]"
                ElseIf Request.QueryString("del") <> "" AndAlso IsNumeric(Request.QueryString("del")) Then
                    SQL = " delete from tblLeftRight where id=@id"
                    Dim cmd As New SqlCommand(SQL, cConn.Conn)
                    cmd.Parameters.AddWithValue("@id", Request.QueryString("del"))
                    ' A SqlCommand needs its connection opened by hand; Finally closes it even
                    ' when the delete throws, and the outer Catch then reports the error.
                    cmd.Connection.Open()
                    Try
                        cmd.ExecuteNonQuery()
                    Finally
                        cmd.Connection.Close()
                    End Try
                    tdTitle.InnerHtml = "Thông Tin Quảng Cáo [xóa]"
                End If
                LoadQC()
                LoadQC1()
            End If
        Catch ex As Exception
            Response.Write("Error!!!")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the LR=0 rows for this store, highest position first, as an HTML table in divHinhLeft;
    ''' when there are no rows, the div is left as it was.
    ''' </summary>
    Protected Sub LoadQC()
        Dim sSQL As String = ""
        sSQL = "select * from tblLeftRight where  LR=0 and id_store=" & Id_store & " order by position desc"
        Dim da As New SqlDataAdapter(sSQL, cConn.Conn)
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim str As String = ""
            str = "<table cellspacing=2 cellpadding=3 border=1 style='background-color:#DEBA84;border-color:#DEBA84;border-width:1px;'>"
            str += "<tr>"
            str += "<th colspan=5>Quảng cáo bên trái </th>"
            str += "</tr>"
            str += "<tr>"
            str += "<td align=center>STT</td>"
            str += "<td>&nbsp;&nbsp;&nbsp;Hình</td>"
            str += "<td align=center>Sửa</td>"
            str += "<td align=center>Xóa</td>"
            str += "</tr>"

            ' For Id_store 1 and imagetext "a.jpg", the image src becomes "../1/trangchu/a.jpg".
            sUrl = "../" & Id_store.ToString() & "/trangchu/"
            For Each dr As DataRow In ds.Tables(0).Rows
                str += "<tr>"
                str += "<td align=center>" & dr("position").ToString + "</td>"
                ' The url is HTML-encoded for both href and title, while position and imagetext
                ' are inserted as stored.
                str += "<td><a href='" & Server.HtmlEncode(dr("url").ToString) + "' target='_blank'>"
                str += "<img title='" & Server.HtmlEncode(dr("url").ToString) & "' src='" & sUrl & dr("imagetext").ToString & "' width=100 border=0>"
                str += "</a></td>"
                ' The links reload this page with id set to the store and edit or del set to the
                ' row id, which Page_Load acts on.
                str += "<td align=center width=40><a href='?id=" & Id_store & "&edit=" & dr("id").ToString + "'>Sửa</a></td>"
                str += "<td align=center width=40><a href='?id=" & Id_store & "&del=" & dr("id").ToString & "'>Xóa</a></td>"
                str += "</tr>"
            Next
            str += "</table>"
            divHinhLeft.InnerHtml = str
        End If
    End Sub

    ''' <summary>
    ''' Same table as LoadQC, but for LR=1 rows and written to divHinhRight, so a layout change must
    ''' be made in both methods.
    ''' </summary>
    Protected Sub LoadQC1()
        Dim sSQL As String = ""
        sSQL = "select * from tblLeftRight where  LR=1 and id_store=" & Id_store & " order by position desc"
        Dim da As New SqlDataAdapter(sSQL, cConn.Conn)
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim str As String = ""
            str = "<table cellspacing=2 cellpadding=3 border=1 style='background-color:#DEBA84;border-color:#DEBA84;border-width:1px;'>"
            str += "<tr>"
            str += "<th colspan=5>Quảng cáo bên phải </th>"
            str += "</tr>"
            str += "<tr>"
            str += "<td align=center>STT</td>"
            str += "<td>&nbsp;&nbsp;&nbsp;Hình</td>"
            str += "<td width=40 align=center>Sửa</td>"
            str += "<td width=40 align=center>Xóa</td>"
            str += "</tr>"

            sUrl = "../" & Id_store.ToString() & "/trangchu/"
            For Each dr As DataRow In ds.Tables(0).Rows
                str += "<tr>"
                str += "<td align=center>" & dr("position").ToString + "</td>"
                str += "<td><a href='" & Server.HtmlEncode(dr("url").ToString) + "' target='_blank'>"
                str += "<img title='" & Server.HtmlEncode(dr("url").ToString) & "' src='" & sUrl & dr("imagetext").ToString & "' width=100 border=0>"
                str += "</a></td>"
                str += "<td align=center><a href='?id=" & Id_store & "&edit=" & dr("id").ToString + "'>Sửa</a></td>"
                str += "<td align=center><a href='?id=" & Id_store & "&del=" & dr("id").ToString & "'>Xóa</a></td>"
                str += "</tr>"
            Next
            str += "</table>"
            divHinhRight.InnerHtml = str
        End If
    End Sub

    ''' <summary>
    ''' Id 0 adds a new row and any other value edits that row; sImage is the image name kept when
    ''' no file is uploaded. The upload runs first, then the stored procedure receives every form
    ''' field.
    ''' </summary>
    Protected Sub SetData(ByVal Id As Integer, ByVal sImage As String)
        Dim da As SqlCommand
        Dim str() As String = Nothing
        Try
            Dim parameter As SqlParameter
            Dim temp As String
            temp = ""
            sFolder = Server.MapPath(".") & "/" & Id_store & "/trangchu/"
            sFolder = sFolder.Replace("ControlA/", "")
            ' The result is read as "*"-separated parts: "ok*x.jpg" gives {"ok","x.jpg"}, and a
            ' second part of "N/A" means no new file. Any other first part is shown as an alert
            ' and nothing is saved. An empty result leaves no parts, so str(0) throws and the
            ' generic failure alert is shown.
            temp = FnKH3.UploadPic(File1, sFolder, 50, True)

            str = temp.Split(New [String]() {"*"}, StringSplitOptions.RemoveEmptyEntries)
            If str(0).Equals("ok") Then
                If Not str(1).Equals("N/A") Then

                End If
            Else
                Alert.InnerHtml = "<script>alert('" & temp & "');</script>"
                Return
            End If

            da = New SqlCommand("dvt_AddEditLeftRight", cConn.Conn)
            da.CommandType = CommandType.StoredProcedure

            parameter = New SqlParameter("@Id", SqlDbType.Int)
            parameter.Value = Id
            da.Parameters.Add(parameter)

            parameter = New SqlParameter("@Id_store", SqlDbType.Int)
            parameter.Value = Id_store
            da.Parameters.Add(parameter)

            parameter = New SqlParameter("@url", SqlDbType.NVarChar)
            parameter.Value = txtName.Value
            da.Parameters.Add(parameter)

            ' A newly uploaded name wins; otherwise sImage is used, which is filetemp.Value on
            ' edit and "" on add.
            If Not str(1).Equals("N/A") Then
                parameter = New SqlParameter("@imagetext", SqlDbType.NVarChar)
                parameter.Value = str(1)
                da.Parameters.Add(parameter)
            Else
                parameter = New SqlParameter("@imagetext", SqlDbType.NVarChar)
                parameter.Value = sImage
                da.Parameters.Add(parameter)
            End If

            parameter = New SqlParameter("@position", SqlDbType.Int)
            ' The text box string is assigned to an Int parameter; non-numeric text fails when the
            ' command runs and ends in the Catch below.
            parameter.Value = txtSTT.Value
            da.Parameters.Add(parameter)

            parameter = New SqlParameter("@status", SqlDbType.Int)
            parameter.Value = ddlLoai.SelectedValue
            da.Parameters.Add(parameter)


            parameter = New SqlParameter("@LR", SqlDbType.Int)
            parameter.Value = ddlLR.SelectedValue
            da.Parameters.Add(parameter)

            da.Connection.Open()
            Try
                da.ExecuteNonQuery()
            Finally
                da.Connection.Close()
            End Try

            ' Both lists are rebuilt so the saved row appears at once; an early return or an
            ' exception skips this.
            LoadQC()
            LoadQC1()
        Catch ex As Exception
            Alert.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất.')</script>"
        End Try
    End Sub

    ''' <summary>
    ''' An edit id in the query string updates that row and keeps its stored image as the fallback;
    ''' otherwise a new row is added with Id 0 and no fallback.
    ''' </summary>
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        If Request.QueryString("edit") <> "" AndAlso IsNumeric(Request.QueryString("edit")) Then
            SetData(Integer.Parse(Request.QueryString("edit").ToString), filetemp.Value)
        Else
            SetData(0, "")
        End If
        ' Rebuilds the left list even when SetData returned early or failed.
        LoadQC()
    End Sub

    ''' <summary>
    ''' Reads idEng and idHoa for layout Index from a per-index layout.xml, falling back to a shared
    ''' layout.xml; any error is swallowed and the fields keep their earlier values.
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            ' MapPath has no trailing slash, so a folder ending in solredex1 with Index 3 yields
            ' "...solredex13/layout.xml", and the Replace turns that into ".../3/layout.xml".
            Dim str As String = Server.MapPath(".") & Index & "/layout.xml"
            str = str.Replace("solredex1", "")
            ' Dir returns "" when the per-index file does not exist.
            If Dir(str, FileAttribute.Normal) = "" Then
                str = Server.MapPath(".") & "layout.xml"
                str = str.Replace("solredex1", "")
            End If
            ds.ReadXml(str)
            Dim dt As DataTable = ds.Tables("layout")
            Dim dr As DataRow() = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                idEng = LoadTextXML(dr, "idEng")
                idHoa = LoadTextXML(dr, "idHoa")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads one column of the first matched row; a missing column, a null (whose text is "") or
    ''' non-integer text all give 0.
    ''' </summary>
    Function LoadTextXML(ByVal dr As DataRow(), ByVal str As String) As Integer
        Try
            Return CInt(dr(0)(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
