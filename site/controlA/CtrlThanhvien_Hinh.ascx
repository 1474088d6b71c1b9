<%@ Control Language="C#" AutoEventWireup="false" Inherits="sybenex_ControlA_CtrlThanhVien_Hinh" %>
<div id="Aler" runat="server"></div>
<h3><a id="TITLE" runat="server">Hình ảnh thành viên</a></h3>
<input type="button" id="btnNew" runat="server" value="Thêm mới" />
<div id="DSSP" runat="server"></div>
