<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlDoimatkhau" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server">Tài khoản</a></h3>
<table>
  <tr><td>Tên đăng nhập</td><td><input type="text" id="Name" runat="server" maxlength="50" /></td></tr>
  <tr><td>Mật khẩu</td><td><input type="password" id="Pass" runat="server" maxlength="50" /></td></tr>
  <tr><td></td><td><input type="submit" id="btnSave" runat="server" value="Thêm mới" /> <input type="submit" id="Button1" runat="server" value="Cập nhật" /></td></tr>
</table>
<div id="Alert" runat="server" style="color:red"></div>
<div id="divKH" runat="server">
  <div id="div1" runat="server"></div>
  <asp:DataList ID="DataList1" runat="server" DataKeyField="id" OnEditCommand="Edit_Command" OnCancelCommand="Cancel_Command" OnUpdateCommand="Update_Command" OnDeleteCommand="Delete_Command" Width="754">
    <HeaderTemplate>Tên đăng nhập</HeaderTemplate>
    <ItemTemplate>
      <b><%# Eval("name") %></b>
      <asp:Button ID="btnEdit" runat="server" CommandName="edit" Text="Sửa" />
      <asp:Button ID="btnDelete" runat="server" CommandName="delete" Text="Xóa" OnClientClick="return confirm('Bạn có chắc chắn muốn xóa?');" />
    </ItemTemplate>
    <EditItemTemplate>
      <asp:TextBox ID="name1" runat="server" Text='<%# Eval("name") %>' MaxLength="50" />
      <asp:TextBox ID="pass1" runat="server" TextMode="Password" MaxLength="50" />
      <asp:Button ID="btnUpdate" runat="server" CommandName="update" Text="Cập nhật" />
      <asp:Button ID="btnCancel" runat="server" CommandName="cancel" Text="Hủy" />
    </EditItemTemplate>
  </asp:DataList>
</div>
