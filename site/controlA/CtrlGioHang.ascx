<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlGiohang" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server">Đơn hàng</a></h3>
<div id="Alert" runat="server" style="color:red"></div>
<div id="divKH" runat="server">
  <div id="div1" runat="server"></div>
  Trang: <asp:DropDownList ID="select2" runat="server" AutoPostBack="true" />
  <asp:DataList ID="DataList1" runat="server" DataKeyField="id" OnDeleteCommand="Delete_Command" Width="754">
    <HeaderTemplate>Khách hàng / Email / Ngày đặt</HeaderTemplate>
    <ItemTemplate>
      <a href='Admin.aspx?L=KH&amp;idKH=<%# Eval("id") %>'><%# Eval("name") %></a> - <%# Eval("mail") %> - <%# Eval("datecard") %>
      <asp:Button ID="btnDelete" runat="server" CommandName="delete" Text="Xóa" OnClientClick="return confirm('Bạn có chắc chắn muốn xóa?');" />
    </ItemTemplate>
  </asp:DataList>
</div>
