Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Public Class control_ctrlheaderkh_ascx
    Inherits Control_ctrlHeaderKH

    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/control/ctrlHeaderKH.ascx"
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    Private Function BuildControlTopBanner() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        TopBanner = ctrl
        ctrl.ID = "TopBanner"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf &
            "<A href=""http://banner.example/""><IMG src=""dauphong_files/banner.jpg""></A><BR>" & vbCrLf &
            vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbLf & vbCrLf))
        Return ctrl
    End Function

    Private Function BuildControlplhVN() As PlaceHolder
        Dim ctrl As PlaceHolder = New PlaceHolder()
        plhVN = ctrl
        ctrl.ID = "plhVN"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf &
            "                <li><a href=""http://shop.example/"">Trang chủ</a>" & vbCrLf &
            "                <div class=""hr""></div>" & vbCrLf &
            "                <ul>" & vbCrLf &
            "                 <li><a href=""view.aspx?view=list&m=11&p=1&s=40&v=1&design=1""" & vbCrLf &
            "                        >Giới thiệu</a>" & vbCrLf &
            "                <div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><a href=""view.aspx?view=list&m=29&p=2&v=1&design=1"">Sản phẩm</a>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><a href=""view.aspx?view=search&m=14&p=1&v=1"">Tìm kiếm</a>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><a href=""view.aspx?view=list&m=21&p=3&v=1"">Hỏi đáp</a>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><A " & vbCrLf &
            "                        href=""default.aspx?view=contact&&s=23&lng=1"">Liên hệ</A>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            "                </ul>" & vbCrLf &
            "                </li>" & vbCrLf &
            "                " & vbCrLf &
            "                "))
        Return ctrl
    End Function

    Private Function BuildControlplhEN() As PlaceHolder
        Dim ctrl As PlaceHolder = New PlaceHolder()
        plhEN = ctrl
        ctrl.ID = "plhEN"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf &
            "                 <li><a href=""view.aspx?view=list&m=12&p=1&s=43&v=1&design=1&lng=2"">Trang chủ</a>" & vbCrLf &
            "                <div class=""hr""></div>" & vbCrLf &
            "                <ul>" & vbCrLf &
            "                 <li><A " & vbCrLf &
            "href=""view.aspx?view=list&m=36&p=1&s=44&v=1&design=1&lng=2"">Giới thiệu</A>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><A " & vbCrLf &
            "href=""view.aspx?view=list&m=30&p=2&v=1&design=1&lng=2"">Sản phẩm</A>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><A href=""view.aspx?view=search&m=37&p=1&v=1&lng=2"">Tìm kiếm</A>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><A " & vbCrLf &
            "href=""view.aspx?view=list&m=38&p=3&v=1&lng=2"">Hỏi đáp</A>" & vbCrLf &
            "<div class=""hr""></div></li>" & vbCrLf &
            vbCrLf &
            "<li><A " & vbCrLf &
            "href=""default.aspx?view=contact&&s=39&lng=2"">Liên hệ</A>" & vbCrLf &
            "<div class=""hr""></div></li> </ul>" & vbCrLf &
            "                "))
        Return ctrl
    End Function

    Private Function BuildControlnav() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        nav = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "nav")
        ctrl.ID = "nav"
        Dim vnHolder, enHolder As PlaceHolder
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <ul class='nav-active'>" & vbCrLf & "                "))
        vnHolder = BuildControlplhVN()
        parser.AddParsedSubObject(vnHolder)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                "))
        enHolder = BuildControlplhEN()
        parser.AddParsedSubObject(enHolder)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </ul>" & vbCrLf & "        "))
        Return ctrl
    End Function

    Private Function BuildControltdLng1() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("TD")
        tdLng1 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "topright1")
        ctrl.ID = "tdLng1"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("<A " & vbCrLf & "                      href=""?lng=1"">Tiếng việt</A>"))
        Return ctrl
    End Function

    Private Function BuildControltdLng2() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("TD")
        tdLng2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "topright2")
        ctrl.ID = "tdLng2"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("<A " & vbCrLf & "                      href=""?lng=2"">English</A>"))
        Return ctrl
    End Function

    Private Function BuildControltdLng3() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("TD")
        tdLng3 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "topright3")
        ctrl.ID = "tdLng3"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("<A " & vbCrLf & "                      href=""?lng=3"">中文</A>"))
        Return ctrl
    End Function

    Private Function BuildControldivNgay() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divNgay = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ngay_thang")
        ctrl.ID = "divNgay"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" Ngày 29 tháng 9 năm 2009"))
        Return ctrl
    End Function

    Private Function BuildControlsearchbox() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        searchbox = ctrl
        ctrl.ID = "searchbox"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "searchbox")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf &
            vbTab & "<input name=""keyword"" type=""text"" value=""tìm kiếm"" onBlur=""if(this.value=='') this.value='tìm kiếm';"" onFocus=""if(this.value =='tìm kiếm' ) this.value='';""  />" & vbCrLf &
            vbTab & "<input type=""submit"" value=""Tìm"" onclick=""window.location='Index.aspx?L=Search&k='+encodeURIComponent(this.form.keyword.value);return false;"" />" & vbCrLf &
            vbTab))
        Return ctrl
    End Function

    Private Function BuildControlJava() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Java = ctrl
        ctrl.ID = "Java"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf &
            "<script>" & vbCrLf &
            "//*******************************************" & vbCrLf &
            "//For Tabs with Frames please see the info on the page" & vbCrLf &
            "//*******************************************" & vbCrLf &
            "var HideTimeout=3; " & vbCrLf &
            "var lastSelectedElement; " & vbCrLf &
            "var lastSelectedLink; " & vbCrLf &
            "var lastSelectedLinkClass; " & vbCrLf &
            "var hexColor;" & vbCrLf &
            vbCrLf &
            "function SetTabObject(url,Frame){" & vbCrLf &
            vbTab & "this.url=url;" & vbCrLf &
            vbTab & "this.Frame=Frame;" & vbCrLf &
            vbTab & "this.SetObject()" & vbCrLf &
            "}" & vbCrLf &
            vbCrLf &
            "function SetObject(){" & vbCrLf &
            vbTab & "hexColor=url;" & vbCrLf &
            vbTab & vbTab & "if (this.Frame==''){" & vbCrLf &
            vbTab & vbTab & vbTab & "hexColor=setColor();" & vbCrLf &
            vbTab & vbTab & vbTab & "this.Frame=hexColor;" & vbCrLf &
            vbTab & vbTab & "}" & vbCrLf &
            "}" & vbCrLf &
            vbCrLf &
            "function setColor(){" & vbCrLf &
            "hexColor=""000000"";" & vbCrLf &
            "for (var icount=0; icount <=7; icount++){" & vbCrLf &
            vbTab & "hexColor+= parseInt(Math.random()*15).toString(16);" & vbCrLf &
            vbTab & "}" & vbCrLf &
            vbTab & "return hexColor.substring(hexColor.length,hexColor.length-6);" & vbCrLf &
            "}" & vbCrLf &
            "</script>" & vbCrLf))
        Return ctrl
    End Function

    Private Sub BuildControlTree(ByVal headerControl As control_ctrlheaderkh_ascx)
        Dim bannerDiv As HtmlGenericControl = BuildControlTopBanner()
        Dim navDiv As HtmlGenericControl
        Dim lngCell1, lngCell2, lngCell3 As HtmlTableCell
        Dim dateDiv, searchDiv, scriptDiv As HtmlGenericControl
        Dim parser As IParserAccessor = headerControl
        parser.AddParsedSubObject(bannerDiv)
        parser.AddParsedSubObject(New LiteralControl(vbLf & vbCrLf & "<div class=""lng_menu_nav"">" & vbCrLf & "        "))
        navDiv = BuildControlnav()
        parser.AddParsedSubObject(navDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf &
            vbCrLf &
            "            " & vbCrLf &
            "        <div class=""ngonngu_di"">" & vbCrLf &
            "        " & vbTab & "<div class='topright' id=""VN_Eng_Hoa"">" & vbCrLf &
            "                <table cellSpacing=0 cellPadding=0 width=250 border=0>" & vbCrLf &
            "                  <tbody>" & vbCrLf &
            "                  <TR>" & vbCrLf &
            "                    "))
        lngCell1 = BuildControltdLng1()
        parser.AddParsedSubObject(lngCell1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        lngCell2 = BuildControltdLng2()
        parser.AddParsedSubObject(lngCell2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        lngCell3 = BuildControltdLng3()
        parser.AddParsedSubObject(lngCell3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf &
            "                  </TR></tbody>" & vbCrLf &
            "                </table>" & vbCrLf &
            "      " & vbTab & vbTab & "</div>" & vbCrLf &
            "        </div>" & vbCrLf &
            "        " & vbCrLf &
            "        <div style=""clear:both""></div>" & vbCrLf &
            "    </div>" & vbCrLf &
            vbTab & "    " & vbCrLf &
            "    <div id='searchbar'>" & vbCrLf &
            vbTab))
        dateDiv = BuildControldivNgay()
        parser.AddParsedSubObject(dateDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class=""hotline_sear""></div>" & vbCrLf & vbTab))
        searchDiv = BuildControlsearchbox()
        parser.AddParsedSubObject(searchDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div style=""clear:both""></div>" & vbCrLf & "    </div>" & vbCrLf))
        scriptDiv = BuildControlJava()
        parser.AddParsedSubObject(scriptDiv)
    End Sub

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
    End Sub
End Class
End Namespace
