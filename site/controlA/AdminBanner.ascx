<%@ Control Language="C#" AutoEventWireup="false" Inherits="ControlA_AdminBanner" %>
<h3><a id="gioithieuCTy" runat="server">Hình ảnh giới thiệu</a></h3>
<div id="DSSP" runat="server"><iframe id="Fct" runat="server" src="ControlA/AdminBanner.aspx" width="100%" height="900" frameborder="0"></iframe></div>
