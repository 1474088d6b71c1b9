<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlGiohang1" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server">Đơn hàng</a></h3>
<table>
  <tr><td>Ngày đặt</td><td id="tdNgay" runat="server"></td></tr>
  <tr><td>Họ tên</td><td id="tdName" runat="server"></td></tr>
  <tr><td>Địa chỉ</td><td id="tdAddress" runat="server"></td></tr>
  <tr><td>Điện thoại</td><td id="tdTel" runat="server"></td></tr>
  <tr><td>Di động</td><td id="tdCel" runat="server"></td></tr>
  <tr><td>Email</td><td id="tdMail" runat="server"></td></tr>
  <tr><td>Nội dung</td><td id="tdMessage" runat="server"></td></tr>
</table>
<div id="Alert" runat="server" style="color:red"></div>
<div id="divKH" runat="server">
  <div id="div1" runat="server"></div>
  Trang: <asp:DropDownList ID="select2" runat="server" AutoPostBack="true" />
  <asp:DataList ID="DataList1" runat="server" DataKeyField="id" Width="754">
    <HeaderTemplate>Sản phẩm / Số lượng / Thành tiền</HeaderTemplate>
    <ItemTemplate><%# Eval("name") %> - <%# Eval("count") %> - <%# Eval("totalmoney") %></ItemTemplate>
  </asp:DataList>
</div>
