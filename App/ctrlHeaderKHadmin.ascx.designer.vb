Partial Public Class store_Admin_ctrlHeaderKHadmin

    '''<summary>
    '''TopBanner control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TopBanner As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Menu_TT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Menu_TT As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''limenu control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents limenu As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''nav control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nav As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tdLng1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tdLng1 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tdLng2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tdLng2 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tdLng3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tdLng3 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''divNgay control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divNgay As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''searchbox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents searchbox As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Java control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Java As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
