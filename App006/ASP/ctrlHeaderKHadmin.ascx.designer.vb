Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class controla_ctrlheaderkhadmin_ascx
    Inherits store_Admin_ctrlHeaderKHadmin

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/controlA/ctrlHeaderKHadmin.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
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

    <DebuggerNonUserCode()> _
    Private Function __BuildControlTopBanner() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        TopBanner = ctrl
        ctrl.ID = "TopBanner"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<A href=""#""><IMG src=""admin.jpg""></A><BR>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlMenu_TT() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Menu_TT = ctrl
        ctrl.ID = "Menu_TT"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 345, False))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControllimenu() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("LI")
        limenu = ctrl
        ctrl.ID = "limenu"
        ctrl.Visible = False
        Dim child As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <A id=""menu_parent"" href=""#"" >KÝ GỬI BẤT ĐỘNG SẢN</A>" & vbCrLf & "                <DIV id='menu_child'>" & vbCrLf & "                    "))
        child = __BuildControlMenu_TT()
        parser.AddParsedSubObject(child)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </DIV>" & vbCrLf & "                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlnav() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        nav = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "nav")
        ctrl.ID = "nav"
        Dim child As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(345, 512, False))
        child = __BuildControllimenu()
        parser.AddParsedSubObject(child)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </ul>" & vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControltdLng1() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("TD")
        tdLng1 = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "topright1")
        ctrl.ID = "tdLng1"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("<A " & vbCrLf & "                      href=""?lng=1"">Tiếng việt</A>"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControltdLng2() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("TD")
        tdLng2 = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "topright2")
        ctrl.ID = "tdLng2"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("<A " & vbCrLf & "                      href=""?lng=2"">English</A>"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControltdLng3() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("TD")
        tdLng3 = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "topright3")
        ctrl.ID = "tdLng3"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("<A " & vbCrLf & "                      href=""?lng=3"">中文</A>"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControldivNgay() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divNgay = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "ngay_thang")
        ctrl.ID = "divNgay"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" Ngày 29 tháng 9 năm 2009"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlsearchbox() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        searchbox = ctrl
        ctrl.ID = "searchbox"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "searchbox")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(857, 459, False))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlJava() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Java = ctrl
        ctrl.ID = "Java"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1316, 810, False))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As controla_ctrlheaderkhadmin_ascx)
        Dim bannerCtrl As HtmlGenericControl = __BuildControlTopBanner()
        Dim navCtrl As HtmlGenericControl
        Dim lng1Cell, lng2Cell, lng3Cell As HtmlTableCell
        Dim ngayCtrl, searchCtrl, javaCtrl As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(bannerCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbLf & vbCrLf & "<div class=""lng_menu_nav"">" & vbCrLf & "        "))
        navCtrl = __BuildControlnav()
        parser.AddParsedSubObject(navCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2126, 350, True))
        lng1Cell = __BuildControltdLng1()
        parser.AddParsedSubObject(lng1Cell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        lng2Cell = __BuildControltdLng2()
        parser.AddParsedSubObject(lng2Cell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        lng3Cell = __BuildControltdLng3()
        parser.AddParsedSubObject(lng3Cell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  </TR></tbody>" & vbCrLf & "                </table>" & vbCrLf & "      " & vbTab & vbTab & "</div>" & vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        <div style=""clear:both""></div>" & vbCrLf & "    </div>" & vbCrLf & vbTab & "    " & vbCrLf & "    <div id='searchbar' style=""display:none"">" & vbCrLf & vbTab))
        ngayCtrl = __BuildControldivNgay()
        parser.AddParsedSubObject(ngayCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class=""hotline_sear""></div>" & vbCrLf & vbTab))
        searchCtrl = __BuildControlsearchbox()
        parser.AddParsedSubObject(searchCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div style=""clear:both""></div>" & vbCrLf & "    </div>" & vbCrLf))
        javaCtrl = __BuildControlJava()
        parser.AddParsedSubObject(javaCtrl)
    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
    End Sub
End Class
End Namespace
