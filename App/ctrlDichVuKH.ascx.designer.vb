Partial Public Class store_solredex1_ctrlDichVuKH

    '''<summary>
    '''aDV control.
    '''</summary>
    Protected WithEvents aDV As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''DichVu control.
    '''</summary>
    Protected WithEvents DichVu As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
