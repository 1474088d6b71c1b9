<%@ Control Language="C#" AutoEventWireup="false" Inherits="jallevio_ControlA_CtrlThanhVien1" %>
<div id="Aler" runat="server"></div>
<h3><a id="TITLE1" runat="server">Thành viên</a></h3>
<table>
  <tr><td>Tên đăng nhập</td><td><input type="text" id="Title" runat="server" maxlength="255" /></td></tr>
  <tr><td>Mật khẩu</td><td><input type="text" id="Pass" runat="server" /></td></tr>
  <tr><td></td><td><input type="submit" id="btnSave" runat="server" value="Cập nhật" /> <input type="button" id="btnNew" runat="server" value="Thêm mới" /> <input type="button" id="btnBack" runat="server" value="Quay lại" /></td></tr>
</table>
<div id="Alert" runat="server" style="color:red"></div>
