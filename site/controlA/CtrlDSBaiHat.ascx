<%@ Control Language="C#" AutoEventWireup="false" Inherits="norbeno_ControlA_CtrlDSBaiHat" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server">Bài hát</a></h3>
<input type="button" value="Thêm mới" onclick="Loadform('?L=MUSIC1')" />
<div id="DSSP" runat="server"></div>
