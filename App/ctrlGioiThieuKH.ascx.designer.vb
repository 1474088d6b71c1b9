Partial Public Class store_solredex1_ctrlGioiThieuKH

    '''<summary>
    '''gioithieuCTy control.
    '''</summary>
    Protected WithEvents gioithieuCTy As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''ltrListImg control.
    '''</summary>
    Protected WithEvents ltrListImg As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''plhListImg control.
    '''</summary>
    Protected WithEvents plhListImg As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''ltrGioiThieu control.
    '''</summary>
    Protected WithEvents ltrGioiThieu As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''GioiThieu control.
    '''</summary>
    Protected WithEvents GioiThieu As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
