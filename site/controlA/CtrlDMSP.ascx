<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlDMSP" %>
<h3>DANH MỤC SẢN PHẨM</h3>
<p><a href="Admin.aspx?L=DM1">Danh mục cấp 2</a></p>
<table>
  <tr><td>STT</td><td><input type="text" id="STT" runat="server" size="5" /></td></tr>
  <tr><td>Tên danh mục</td><td><input type="text" id="Ten" runat="server" size="40" /></td></tr>
  <tr><td></td><td><input type="submit" id="btnSave" runat="server" value="Thêm mới" /></td></tr>
</table>
<div id="Alert" runat="server"></div>
<div id="div1" runat="server"></div>
<p>Trang <asp:DropDownList ID="select2" runat="server" AutoPostBack="true" /></p>
<asp:DataList ID="DataList1" runat="server" DataKeyField="id" OnEditCommand="Edit_Command" OnCancelCommand="Cancel_Command" OnUpdateCommand="Update_Command" OnDeleteCommand="Delete_Command">
  <HeaderTemplate>STT - Tên danh mục</HeaderTemplate>
  <ItemTemplate>
    <%# Eval("cateposition") %> - <a href="Admin.aspx?L=DMSP&DMSP=<%# Eval("id") %>"><%# Eval("catetitle") %></a>
    <asp:LinkButton ID="btnEditItem" runat="server" CommandName="edit" Text="Sửa" />
    <asp:LinkButton ID="btnDelete" runat="server" CommandName="delete" Text="Xóa" OnClientClick="return confirm('Bạn có chắc chắn muốn xóa?');" />
  </ItemTemplate>
  <EditItemTemplate>
    <asp:TextBox ID="stt" runat="server" Text='<%# Eval("cateposition") %>' Columns="5" />
    <asp:TextBox ID="name" runat="server" Text='<%# Eval("catetitle") %>' Columns="40" />
    <asp:LinkButton ID="btnUpdate" runat="server" CommandName="update" Text="Cập nhật" />
    <asp:LinkButton ID="btnCancel" runat="server" CommandName="cancel" Text="Hủy" />
  </EditItemTemplate>
</asp:DataList>
