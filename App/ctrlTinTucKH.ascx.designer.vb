Partial Public Class store_solredex1_ctrlTinTucKH

    '''<summary>
    '''aNews control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents aNews As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''TinTuc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TinTuc As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DIV4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DIV4 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
