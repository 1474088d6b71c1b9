<%@ Control Language="VB" AutoEventWireup="false" CodeFile="ctrlHeaderKH.ascx.vb" Inherits="Control_ctrlHeaderKH" %><div id="TopBanner" runat="server">
<A href="http://banner.example/"><IMG src="dauphong_files/banner.jpg"></A><BR>





</div>

<div class="lng_menu_nav">
        <div class="nav" id="nav" runat="server">
            <ul class='nav-active'>
                <asp:placeholder id="plhVN" runat="server">
                <li><a href="http://shop.example/">Trang chủ</a>
                <div class="hr"></div>
                <ul>
                 <li><a href="view.aspx?view=list&m=11&p=1&s=40&v=1&design=1"
                        >Giới thiệu</a>
                <div class="hr"></div></li>

<li><a href="view.aspx?view=list&m=29&p=2&v=1&design=1">Sản phẩm</a>
<div class="hr"></div></li>

<li><a href="view.aspx?view=search&m=14&p=1&v=1">Tìm kiếm</a>
<div class="hr"></div></li>

<li><a href="view.aspx?view=list&m=21&p=3&v=1">Hỏi đáp</a>
<div class="hr"></div></li>

<li><A 
                        href="default.aspx?view=contact&&s=23&lng=1">Liên hệ</A>
<div class="hr"></div></li>
                </ul>
                </li>
                
                </asp:placeholder>
                
                <asp:placeholder id="plhEN" runat="server" visible="false">
                 <li><a href="view.aspx?view=list&m=12&p=1&s=43&v=1&design=1&lng=2">Trang chủ</a>
                <div class="hr"></div>
                <ul>
                 <li><A 
href="view.aspx?view=list&m=36&p=1&s=44&v=1&design=1&lng=2">Giới thiệu</A>
<div class="hr"></div></li>

<li><A 
href="view.aspx?view=list&m=30&p=2&v=1&design=1&lng=2">Sản phẩm</A>
<div class="hr"></div></li>

<li><A href="view.aspx?view=search&m=37&p=1&v=1&lng=2">Tìm kiếm</A>
<div class="hr"></div></li>

<li><A 
href="view.aspx?view=list&m=38&p=3&v=1&lng=2">Hỏi đáp</A>
<div class="hr"></div></li>

<li><A 
href="default.aspx?view=contact&&s=39&lng=2">Liên hệ</A>
<div class="hr"></div></li> </ul>
                </asp:placeholder>
            </ul>
        </div>

            
        <div class="ngonngu_di">
        	<div class='topright' id="VN_Eng_Hoa">
                <table cellSpacing=0 cellPadding=0 width=250 border=0>
                  <tbody>
                  <TR>
                    <TD runat="server" class="topright1" id="tdLng1" visible="false"><A 
                      href="?lng=1">Tiếng việt</A></TD>
                    <TD runat="server" class="topright2" id="tdLng2" visible="false"><A 
                      href="?lng=2">English</A></TD>
                    <TD runat="server" class="topright3" id="tdLng3" visible="false"><A 
                      href="?lng=3">中文</A></TD>
                  </TR></tbody>
                </table>
      		</div>
        </div>
        
        <div style="clear:both"></div>
    </div>
	    
    <div id='searchbar'>
	<div runat="server" class="ngay_thang" id="divNgay"> Ngày 29 tháng 9 năm 2009</div>
    <div class="hotline_sear"></div>
	<div runat="server" id="searchbox" class="searchbox">
	<form action="view.aspx?view=search&m=14&p=1&s=4&v=1&design=-1" method="post">
	<input name="keyword" type="text" value="tìm kiếm" onBlur="if(this.value=='') this.value='tìm kiếm';" onFocus="if(this.value =='tìm kiếm' ) this.value='';"  />
	<input type="submit" value="Tìm" />
	</form>
	</div>
    <div style="clear:both"></div>
    </div>
<div runat="server" id="Java">
<script>
//*******************************************
//For Tabs with Frames please see the info on the page
//*******************************************
var HideTimeout=3; 
var lastSelectedElement; 
var lastSelectedLink; 
var lastSelectedLinkClass; 
var hexColor;

function SetTabObject(url,Frame){
	this.url=url;
	this.Frame=Frame;
	this.SetObject()
}

function SetObject(){
	hexColor=url;
		if (this.Frame==''){
			hexColor=setColor();
			this.Frame=hexColor;
		}
}

function setColor(){
hexColor="000000";
for (var icount=0; icount <=7; icount++){
	hexColor+= parseInt(Math.random()*15).toString(16);
	}
	return hexColor.substring(hexColor.length,hexColor.length-6);
}
</script>
</div>
