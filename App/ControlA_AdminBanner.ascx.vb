Partial Class ControlA_AdminBanner
    Inherits System.Web.UI.UserControl

End Class
