Option Strict On
Option Explicit On


Partial Public Class jallevio_ControlA_CtrlGiaiPhapKT

    '''<summary>
    '''Aler control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Aler As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''TITLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TITLE As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''btnNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''DSSP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DSSP As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
