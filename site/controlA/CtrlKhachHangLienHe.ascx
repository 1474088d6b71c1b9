<%@ Control Language="C#" AutoEventWireup="false" Inherits="ControlA_CtrlKhachHangLienHe" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server"><asp:Literal ID="ltrTitle" runat="server" /></a></h3>
<div id="Alert" runat="server" style="color:red"></div>
<div id="divKH" runat="server">
  <div id="div1" runat="server"></div>
  Trang: <asp:DropDownList ID="select2" runat="server" AutoPostBack="true" />
  <asp:DataList ID="DataList1" runat="server" DataKeyField="id" OnDeleteCommand="Delete_Command" Width="754">
    <HeaderTemplate>Họ tên / Địa chỉ / Điện thoại / Email / Ngày gửi</HeaderTemplate>
    <ItemTemplate>
      <b><%# Eval("txt1") %></b> - <%# Eval("txt2") %> - <%# Eval("txt3") %> - <%# Eval("txt4") %> - <%# Eval("datecreate") %><br />
      <%# Eval("txt56789") %><br />
      <asp:Button ID="btnDelete" runat="server" CommandName="delete" Text="Xóa" OnClientClick="return confirm('Bạn có chắc chắn muốn xóa?');" /><hr />
    </ItemTemplate>
  </asp:DataList>
</div>
