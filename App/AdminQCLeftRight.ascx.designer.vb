Option Strict On
Option Explicit On


Partial Public Class KH_ControlA_AdminQCLeftRight

    '''<summary>
    '''gioithieuCTy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gioithieuCTy As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''Fct control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Fct As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DSSP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DSSP As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
