Option Strict On
Option Explicit On

Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class control_ctrldichvukh_ascx
    Inherits store_solredex1_ctrlDichVuKH

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/control/ctrlDichVuKH.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlaDV() As HtmlAnchor
        Dim anchor As New HtmlAnchor()
        aDV = anchor
        anchor.ID = "aDV"
        Dim parser As IParserAccessor = anchor
        parser.AddParsedSubObject(New LiteralControl("Dịch vụ"))
        Return anchor
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDichVu() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        DichVu = div
        CType(div, IAttributeAccessor).SetAttribute("class", "intro-cont")
        div.ID = "DichVu"
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "           " & vbCrLf & "        "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As control_ctrldichvukh_ascx)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbLf & "    " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
        Dim serviceAnchor As HtmlAnchor = __BuildControlaDV()
        parser.AddParsedSubObject(serviceAnchor)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "    " & vbCrLf & "    " & vbTab))
        Dim serviceDiv As HtmlGenericControl = __BuildControlDichVu()
        parser.AddParsedSubObject(serviceDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
    End Sub
End Class
End Namespace
