<%@ Control Language="C#" AutoEventWireup="false" Inherits="KH_ControlA_CtrlHuongDanKT" %>
<h3>Đại lý</h3>
<p><input type="button" id="btnNew" runat="server" value="Thêm mới" /></p>
<div id="DSSP" runat="server"></div>
<div id="Aler" runat="server"></div>
