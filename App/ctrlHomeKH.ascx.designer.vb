Partial Public Class store_solredex1_ctrlHomeKH

    '''<summary>
    '''BannerMiddle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BannerMiddle As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''idSPCD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents idSPCD As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''SanPham control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SanPham As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
