<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlCTTT" %>
<h3><a id="gioithieuCTy" runat="server">Tin tức</a></h3>
<div id="DSSP" runat="server"><iframe id="Fct" runat="server" width="100%" height="900" frameborder="0"></iframe></div>
