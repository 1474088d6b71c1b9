<%@ Page Language="C#" AutoEventWireup="false" Inherits="store_solredex1_AdminChiTiet" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<html>
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>Chi tiết sản phẩm</title></head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<table>
  <tr><td colspan="2"><div id="tdAler" runat="server"></div></td></tr>
  <tr><td>Mã sản phẩm</td><td><input type="text" id="txtCode" runat="server" /></td></tr>
  <tr><td>Tên sản phẩm</td><td><input type="text" id="txtName" runat="server" size="60" /></td></tr>
  <tr><td>Giá tiền</td><td><input type="text" id="txtMoney" runat="server" />
    <select id="selMoney" runat="server"><option value="VND">VND</option><option value="USD">USD</option></select></td></tr>
  <tr><td>Hình sản phẩm</td><td><input type="file" id="txtFile" runat="server" /><input type="hidden" id="HoldPic" runat="server" /></td></tr>
  <tr><td>Hình lớn</td><td><input type="file" id="txtFile1" runat="server" /><input type="hidden" id="HoldPic1" runat="server" /></td></tr>
  <tr><td>Số lượng</td><td><input type="text" id="txtAmount" runat="server" /></td></tr>
  <tr><td>Chất lượng</td><td><input type="text" id="txtQuality" runat="server" /></td></tr>
  <tr id="trLanguage" runat="server"><td>Ngôn ngữ</td><td><select id="selLanguage" runat="server"><option value="0">Mặc định</option></select></td></tr>
  <tr><td>Loại sản phẩm</td><td><select id="selStylePro" runat="server"></select></td></tr>
  <tr><td>STT</td><td><input type="text" id="txtSTT" runat="server" /></td></tr>
  <tr><td>Mô tả ngắn</td><td><textarea id="idShortText" runat="server" rows="4" cols="80"></textarea></td></tr>
  <tr><td>Chi tiết</td><td><FTB:FreeTextBox ID="FreeTextBox1" runat="server" /></td></tr>
  <tr><td>Khuyến mãi</td><td><FTB:FreeTextBox ID="FreeTextBox2" runat="server" /></td></tr>
  <tr><td></td><td><input type="submit" id="btnNew" runat="server" value="Thêm mới" />
    <input type="submit" id="btnEdit" runat="server" value="Cập nhật" />
    <input type="submit" id="btnRefresh" runat="server" value="Làm lại" /></td></tr>
</table>
</form>
</body>
</html>
