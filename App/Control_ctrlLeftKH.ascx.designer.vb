Partial Public Class Control_ctrlLeftKH

    '''<summary>
    '''DMSP control.
    '''</summary>
    Protected WithEvents DMSP As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''link_navi control.
    '''</summary>
    Protected WithEvents link_navi As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''KGBDS control.
    '''</summary>
    Protected WithEvents KGBDS As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''plhBDS1 control.
    '''</summary>
    Protected WithEvents plhBDS1 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhBDS2 control.
    '''</summary>
    Protected WithEvents plhBDS2 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plhBDS control.
    '''</summary>
    Protected WithEvents plhBDS As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''Span2 control.
    '''</summary>
    Protected WithEvents Span2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''BangGia control.
    '''</summary>
    Protected WithEvents BangGia As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''HDKT control.
    '''</summary>
    Protected WithEvents HDKT As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tk control.
    '''</summary>
    Protected WithEvents tk As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tkcont_h1 control.
    '''</summary>
    Protected WithEvents tkcont_h1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''SP control.
    '''</summary>
    Protected WithEvents SP As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''tkcont_h2 control.
    '''</summary>
    Protected WithEvents tkcont_h2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''iOnline control.
    '''</summary>
    Protected WithEvents iOnline As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''iCounter control.
    '''</summary>
    Protected WithEvents iCounter As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''Div2 control.
    '''</summary>
    Protected WithEvents Div2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''selLinkWeb control.
    '''</summary>
    Protected WithEvents selLinkWeb As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''Div1 control.
    '''</summary>
    Protected WithEvents Div1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''news control.
    '''</summary>
    Protected WithEvents news As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''LinkBD control.
    '''</summary>
    Protected WithEvents LinkBD As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''BanDo control.
    '''</summary>
    Protected WithEvents BanDo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''QC control.
    '''</summary>
    Protected WithEvents QC As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''BannerLeft control.
    '''</summary>
    Protected WithEvents BannerLeft As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tygia control.
    '''</summary>
    Protected WithEvents tygia As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tygia2 control.
    '''</summary>
    Protected WithEvents tygia2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tygia1 control.
    '''</summary>
    Protected WithEvents tygia1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ngoaite control.
    '''</summary>
    Protected WithEvents ngoaite As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ngoaite2 control.
    '''</summary>
    Protected WithEvents ngoaite2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ngoaite1 control.
    '''</summary>
    Protected WithEvents ngoaite1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Span1 control.
    '''</summary>
    Protected WithEvents Span1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ListMusic1 control.
    '''</summary>
    Protected WithEvents ListMusic1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ListMusic control.
    '''</summary>
    Protected WithEvents ListMusic As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
