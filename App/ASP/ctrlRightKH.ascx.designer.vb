Option Strict On
Option Explicit On

Imports System.Web
Imports System.Web.Caching
Imports System.Web.Profile
Imports System.Web.Security
Imports System.Web.UI

Namespace ASP

Partial Public Class control_ctrlrightkh_ascx

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlShoppingCard() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.ShoppingCard = __ctrl
        __ctrl.ID = "ShoppingCard"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "title1")
        __ctrl.Visible = False
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "        <a href=""?L=Box1"">Xem giỏ hàng</a>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf & "    "))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlXemgiohang() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("span")
        Me.Xemgiohang = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "xemgiohang")
        __ctrl.ID = "Xemgiohang"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Giỏ hàng của Bạn"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCounter() As Global.System.Web.UI.HtmlControls.HtmlAnchor
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlAnchor = New Global.System.Web.UI.HtmlControls.HtmlAnchor()
        Me.Counter = __ctrl
        __ctrl.ID = "Counter"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Tổng số sản phẩm: <b>50</b>"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlSoLg() As Global.System.Web.UI.HtmlControls.HtmlAnchor
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlAnchor = New Global.System.Web.UI.HtmlControls.HtmlAnchor()
        Me.SoLg = __ctrl
        __ctrl.ID = "SoLg"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Tổng số lượng: <b>500</b>"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlMoney() As Global.System.Web.UI.HtmlControls.HtmlAnchor
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlAnchor = New Global.System.Web.UI.HtmlControls.HtmlAnchor()
        Me.Money = __ctrl
        __ctrl.ID = "Money"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Tổng số tiền: <b>200.520.000 VND</b>"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlaGiohang() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.aGiohang = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "xemgiohang1a")
        __ctrl.ID = "aGiohang"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("<a href=""?L=Box1"" >Xem giỏ hàng ...</a>"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlGiohang() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.Giohang = __ctrl
        __ctrl.ID = "Giohang"
        __ctrl.Visible = False
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "        <div class=""title"">" & vbCrLf & "           "))
        Dim ctrlXemgiohang As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlXemgiohang
        __parser.AddParsedSubObject(ctrlXemgiohang)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "         </div>" & vbCrLf & "         <div class=""xemgiohang1"">" & vbCrLf & "            <ul>" & vbCrLf & vbTab & "         <li>"))
        Dim ctrlCounter As Global.System.Web.UI.HtmlControls.HtmlAnchor = Me.__BuildControlCounter
        __parser.AddParsedSubObject(ctrlCounter)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("</li>" & vbCrLf & vbTab & "         <li>"))
        Dim ctrlSoLg As Global.System.Web.UI.HtmlControls.HtmlAnchor = Me.__BuildControlSoLg
        __parser.AddParsedSubObject(ctrlSoLg)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("</li>" & vbCrLf & vbTab & "         <li>"))
        Dim ctrlMoney As Global.System.Web.UI.HtmlControls.HtmlAnchor = Me.__BuildControlMoney
        __parser.AddParsedSubObject(ctrlMoney)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("</li>" & vbCrLf & vbTab & "         </ul>" & vbCrLf & vbTab & "         "))
        Dim ctrlaGiohang As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlaGiohang
        __parser.AddParsedSubObject(ctrlaGiohang)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "         </div>" & vbCrLf & "     "))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhttt() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("SPAN")
        Me.httt = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "httt")
        __ctrl.ID = "httt"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Hỗ trợ trực tuyến"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlYahoo() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("DIV")
        Me.Yahoo = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "hotrocont")
        __ctrl.ID = "Yahoo"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: center")
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17637, 386, True))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlSupport() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("DIV")
        Me.Support = __ctrl
        __ctrl.ID = "Support"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    <DIV class='title'>"))
        Dim ctrlhttt As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlhttt
        __parser.AddParsedSubObject(ctrlhttt)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" </DIV>" & vbCrLf & vbTab))
        Dim ctrlYahoo As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlYahoo
        __parser.AddParsedSubObject(ctrlYahoo)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "   "))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTT() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.TT = __ctrl
        __ctrl.ID = "TT"
        __ctrl.Visible = False
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18023, 576, False))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlsp1() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.sp1 = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "sp1")
        __ctrl.ID = "sp1"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Sản phẩm nổi bật"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivSPNB() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.divSPNB = __ctrl
        __ctrl.ID = "divSPNB"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlSPNB() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.SPNB = __ctrl
        __ctrl.ID = "SPNB"
        __ctrl.Visible = False
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    <div class='title'><span class='sp'>" & vbCrLf & vbTab & "    "))
        Dim ctrlsp1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlsp1
        __parser.AddParsedSubObject(ctrlsp1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("</span>" & vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & vbCrLf & "    <div class='baner-leftNB'>" & vbCrLf & "    <marquee onmouseover='stop()' onmouseout='start()' trueSpeed scrollAmount='1' scrollDelay='50' direction='up' height='200'  >" & vbCrLf & "    "))
        Dim ctrldivSPNB As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldivSPNB
        __parser.AddParsedSubObject(ctrldivSPNB)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    </marquee>" & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "   " & vbCrLf & "    "))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlgiaiphapkythuat() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("span")
        Me.giaiphapkythuat = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "gpkt")
        __ctrl.ID = "giaiphapkythuat"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbTab & "<a >GIẢI PHÁP KỸ THUẬT</a>"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldiv1() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.div1 = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "baner-right")
        __ctrl.ID = "div1"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlQC() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.QC = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "ad")
        __ctrl.ID = "QC"
        __ctrl.Visible = False
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("<b>QUẢNG CÁO</b>"))
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBannerLeft() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.BannerLeft = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "baner-right")
        __ctrl.ID = "BannerLeft"
        __ctrl.Visible = False
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "     " & vbCrLf & "     "))
        Return __ctrl
    End Function

    '''<summary>
    '''Control __BuildControlTree.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As control_ctrlrightkh_ascx)
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<div id=""col3"">" & vbCrLf & "    " & vbCrLf & "    "))
        Dim ctrlShoppingCard As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlShoppingCard
        __parser.AddParsedSubObject(ctrlShoppingCard)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbLf & "    " & vbCrLf & "    "))
        Dim ctrlGiohang As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlGiohang
        __parser.AddParsedSubObject(ctrlGiohang)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
        Dim ctrlSupport As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlSupport
        __parser.AddParsedSubObject(ctrlSupport)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & vbTab))
        Dim ctrlTT As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlTT
        __parser.AddParsedSubObject(ctrlTT)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "     "))
        Dim ctrlSPNB As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlSPNB
        __parser.AddParsedSubObject(ctrlSPNB)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "      " & vbCrLf & "    <div style="" padding-top:4px; padding-bottom:4px; display:none"" >" & vbCrLf & vbTab & "<div class='title'>"))
        Dim ctrlgiaiphapkythuat As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlgiaiphapkythuat
        __parser.AddParsedSubObject(ctrlgiaiphapkythuat)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" </div>" & vbCrLf & vbTab & vbCrLf & vbTab))
        Dim ctrldiv1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldiv1
        __parser.AddParsedSubObject(ctrldiv1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbTab & vbCrLf & "    </div>" & vbCrLf & "      " & vbCrLf & "      " & vbCrLf & "      " & vbCrLf & "     "))
        Dim ctrlQC As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlQC
        __parser.AddParsedSubObject(ctrlQC)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "     " & vbCrLf & "     "))
        Dim ctrlBannerLeft As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlBannerLeft
        __parser.AddParsedSubObject(ctrlBannerLeft)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "</div>"))
    End Sub

End Class
End Namespace
