<%@ Control Language="C#" AutoEventWireup="false" Inherits="KH_ControlA_CtrlDSTT" %>
<h3><a id="gioithieuCTy" runat="server">Tin tức</a></h3>
<p><input type="button" value="Thêm mới" onclick="Loadform('?L=CTTT&id=0')" /></p>
<div id="DSSP" runat="server"></div>
<div id="Aler" runat="server"></div>
