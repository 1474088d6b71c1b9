<%@ Control Language="C#" AutoEventWireup="false" Inherits="KH_ControlA_AdminQCLeftRight" %>
<h3><a id="gioithieuCTy" runat="server">Quảng cáo</a></h3>
<div id="DSSP" runat="server"><iframe id="Fct" runat="server" src="ControlA/AdminQCLeftRight.aspx" width="100%" height="900" frameborder="0"></iframe></div>
