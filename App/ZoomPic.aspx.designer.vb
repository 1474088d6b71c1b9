Option Strict On
Option Explicit On


Partial Public Class store_solredex1_ZoomPic

    '''<summary>
    '''idImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents idImage As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
