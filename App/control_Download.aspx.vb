Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.UI.Page

Partial Public Class control_Download
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' The page implements IRequiresSessionState, so session data is available here. Each load
    ''' hands the request to SecureFileDownload.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SecureFileDownload()
    End Sub

    Sub SecureFileDownload()
    End Sub
End Class
