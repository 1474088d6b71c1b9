Imports System
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.Hosting
Imports System.Web.Mail.MailMessage
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class KH_ControlA_AdminQCLeftRight
    Inherits System.Web.UI.UserControl
    Dim Id_Stores As Integer = 0

    ''' <summary>
    ''' Page_Load has no body, so this code-behind sets nothing on load and Id_Stores keeps its
    ''' initial 0.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
