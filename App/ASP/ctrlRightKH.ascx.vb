' Ties the user control at ~/control/ctrlRightKH.ascx to its code-behind class. The constructor
' loads a shared string resource once, and FrameworkInitialize hands that resource to the control
' before building its child controls.
Namespace ASP
<Global.System.Runtime.CompilerServices.CompilerGlobalScope()>
Partial Public Class control_ctrlrightkh_ascx
    Inherits Control_ctrlRightKH

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/control/ctrlRightKH.ascx"
        ' The shared flag makes only the first instance read the resource, and later instances
        ' reuse the cached object.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            ' Returning False means handlers such as Page_Load are not wired up automatically by
            ' name.
            Return False
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource is attached before the tree is built so that literal text added during the
        ' build can be read from it.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
    End Sub
End Class
End Namespace
