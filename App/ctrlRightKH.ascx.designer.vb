Option Strict On
Option Explicit On


Partial Public Class Control_ctrlRightKH

    '''<summary>
    '''ShoppingCard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ShoppingCard As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Xemgiohang control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Xemgiohang As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Counter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Counter As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''SoLg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SoLg As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''Money control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Money As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''aGiohang control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents aGiohang As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Giohang control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Giohang As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''httt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents httt As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Yahoo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Yahoo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Support control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Support As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''TT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TT As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''sp1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents sp1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divSPNB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divSPNB As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''SPNB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SPNB As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''giaiphapkythuat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents giaiphapkythuat As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''div1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents div1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''QC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents QC As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''BannerLeft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BannerLeft As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
