Partial Public Class Control_ctrlHeaderKH

    '''<summary>
    '''TopBanner control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TopBanner As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''plhVN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhVN As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhEN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhEN As Global.System.Web.UI.WebControls.PlaceHolder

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
