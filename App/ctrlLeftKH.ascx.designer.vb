Partial Public Class Control_ctrlLeftKH

    '''<summary>
    '''DMSP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DMSP As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''link_navi control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents link_navi As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''KGBDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents KGBDS As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''plhBDS1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhBDS1 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhBDS2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhBDS2 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhBDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plhBDS As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''Span2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Span2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''BangGia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BangGia As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''HDKT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDKT As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tk control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tk As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tkcont_h1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tkcont_h1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''SP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SP As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''tkcont_h2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tkcont_h2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''iOnline control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents iOnline As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''iCounter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents iCounter As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''Div2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Div2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''selLinkWeb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selLinkWeb As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''Div1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Div1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''news control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents news As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''LinkBD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LinkBD As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''BanDo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BanDo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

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

    '''<summary>
    '''tygia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tygia As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tygia2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tygia2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tygia1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tygia1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ngoaite control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ngoaite As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ngoaite2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ngoaite2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ngoaite1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ngoaite1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Span1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Span1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ListMusic1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ListMusic1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ListMusic control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ListMusic As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
