<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlLienhe" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server">Liên hệ</a></h3>
<div id="Alert" runat="server" style="color:red"></div>
<div id="divKH" runat="server">
  <div id="div1" runat="server"></div>
  Trang: <asp:DropDownList ID="select2" runat="server" AutoPostBack="true" />
  <asp:DataList ID="DataList1" runat="server" DataKeyField="id" OnDeleteCommand="Delete_Command" Width="754">
    <HeaderTemplate>Họ tên / Địa chỉ / Điện thoại / Di động / Fax / Email / Nội dung / Ngày gửi</HeaderTemplate>
    <ItemTemplate>
      <b><%# Eval("name") %></b> - <%# Eval("address") %> - <%# Eval("tel") %> - <%# Eval("cellphone") %> - <%# Eval("fax") %> - <%# Eval("mail") %> - <%# Eval("datecreate") %>
      <pre><%# Eval("message") %></pre>
      <asp:Button ID="btnDelete" runat="server" CommandName="delete" Text="Xóa" OnClientClick="return confirm('Bạn có chắc chắn muốn xóa?');" /><hr />
    </ItemTemplate>
  </asp:DataList>
</div>
