Option Strict On
Option Explicit On

    '''<summary>
    '''Control store_solredex1_ctrlKhuyenMaiKH.
    '''</summary>
    '''<remarks>
    '''Auto-generated class.
    '''</remarks>
    Partial Public Class store_solredex1_ctrlKhuyenMaiKH

        '''<summary>
        '''SPkhuyenmai control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents SPkhuyenmai As Global.System.Web.UI.HtmlControls.HtmlAnchor

        '''<summary>
        '''Khuyenmai2 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents Khuyenmai2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        '''<summary>
        '''DIV4 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents DIV4 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        '''<summary>
        '''Profile property.
        '''</summary>
        '''<remarks>
        '''Auto-generated property.
        '''</remarks>
        Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
            End Get
        End Property

        '''<summary>
        '''ApplicationInstance property.
        '''</summary>
        '''<remarks>
        '''Auto-generated property.
        '''</remarks>
        Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property
    End Class
