<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_CtrlHomeKHadmin" %>
<table>
  <tr><td>Banner trên</td><td><input type="file" id="File1" runat="server" /> <input type="submit" id="Button1" runat="server" value="Cập nhật" /></td></tr>
  <tr><td>Banner giữa</td><td><input type="file" id="File2" runat="server" /> <input type="submit" id="Button2" runat="server" value="Cập nhật" /></td></tr>
  <tr><td>Banner dưới</td><td><input type="file" id="File3" runat="server" /> <input type="submit" id="Button3" runat="server" value="Cập nhật" /></td></tr>
  <tr><td><a id="gioithieuCTy" runat="server">Giới thiệu</a></td><td><input type="file" id="File4" runat="server" /> <input type="submit" id="btnIntro" runat="server" value="Cập nhật" /></td></tr>
  <tr><td>Bản đồ</td><td><input type="file" id="File5" runat="server" /> <input type="submit" id="btnMap" runat="server" value="Cập nhật" /></td></tr>
</table>
<div id="Alert" runat="server"><table><tr><td id="AlertOK" runat="server" style="color:blue"></td></tr><tr><td id="AlertError" runat="server" style="color:red"></td></tr></table></div>
