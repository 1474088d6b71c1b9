''' <summary>
''' Declares a Web Forms page that requires session state and holds its server-side form.
''' </summary>
Public Class kh
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
