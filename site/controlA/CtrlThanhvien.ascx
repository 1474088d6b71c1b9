<%@ Control Language="C#" AutoEventWireup="false" Inherits="jallevio_ControlA_CtrlThanhVien" %>
<div id="Aler" runat="server"></div>
<h3><a id="TITLE" runat="server">Thành viên</a></h3>
<input type="button" id="btnNew" runat="server" value="Thêm mới" />
<div id="DSSP" runat="server"></div>
