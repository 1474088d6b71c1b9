Option Strict On
Option Explicit On

Partial Public Class store_solredex1_ctrlTinTuc1KH

    '''<summary>
    '''CTMT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CTMT As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''Info control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Info As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
