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
      <b><asp:Literal runat="server" Mode="Encode" Text='<%# Eval("name") %>' /></b> - <asp:Literal runat="server" Mode="Encode" Text='<%# Eval("address") %>' /> - <asp:Literal runat="server" Mode="Encode" Text='<%# Eval("tel") %>' /> - <asp:Literal runat="server" Mode="Encode" Text='<%# Eval("cellphone") %>' /> - <asp:Literal runat="server" Mode="Encode" Text='<%# Eval("fax") %>' /> - <asp:Literal runat="server" Mode="Encode" Text='<%# Eval("mail") %>' /> - <asp:Literal runat="server" Mode="Encode" Text='<%# Eval("datecreate") %>' />
      <pre><asp:Literal runat="server" Mode="Encode" Text='<%# Eval("message") %>' /></pre>
      <asp:Button ID="btnDelete" runat="server" CommandName="delete" Text="Xóa" OnClientClick="return confirm('Bạn có chắc chắn muốn xóa?');" /><hr />
    </ItemTemplate>
  </asp:DataList>
</div>
