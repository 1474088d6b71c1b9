<%@ Control Language="C#" AutoEventWireup="false" Inherits="ControlA_CtrlLink1" %>
<div id="Aler" runat="server"></div>
<h3><a id="TITLE1" runat="server"></a></h3>
<table>
  <tr><td>Tên</td><td><input type="text" id="Title" runat="server" maxlength="255" /></td></tr>
  <tr><td>Địa chỉ web</td><td><input type="text" id="Url" runat="server" maxlength="255" /></td></tr>
  <tr><td>Loại</td><td><asp:DropDownList ID="ddlTypeLink" runat="server"><asp:ListItem Value="0">Loại 1</asp:ListItem><asp:ListItem Value="1">Loại 2</asp:ListItem></asp:DropDownList></td></tr>
  <tr><td></td><td><input type="submit" id="btnSave" runat="server" value="Cập nhật" /> <input type="button" id="btnNew" runat="server" value="Thêm mới" /> <input type="button" id="btnBack" runat="server" value="Quay lại" /></td></tr>
</table>
<div id="Alert" runat="server" style="color:red"></div>
