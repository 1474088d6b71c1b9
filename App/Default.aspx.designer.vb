Option Strict On
Option Explicit On


Partial Public Class Index

    '''<summary>
    '''title control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents title As Global.System.Web.UI.HtmlControls.HtmlTitle

    '''<summary>
    '''sDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents sDescription As Global.System.Web.UI.HtmlControls.HtmlMeta

    '''<summary>
    '''keywords control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents keywords As Global.System.Web.UI.HtmlControls.HtmlMeta

    '''<summary>
    '''GiaoDien control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GiaoDien As Global.System.Web.UI.HtmlControls.HtmlLink

    '''<summary>
    '''plhCSS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhCSS As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhHeader control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhHeader As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhLeft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhLeft As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhBody control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhBody As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhRight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhRight As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''BannerControl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BannerControl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''MainForm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MainForm As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
