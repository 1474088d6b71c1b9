<%@ Page Language="C#" AutoEventWireup="false" Inherits="store_solredex1_AdminQCLeftRight" %>
<html>
<head id="Head1" runat="server"><title>Quảng cáo</title></head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<table>
<tr><td id="tdTitle" runat="server" colspan="2">Thông Tin Quảng Cáo</td></tr>
<tr><td>STT</td><td><input type="text" id="txtSTT" runat="server" /></td></tr>
<tr><td>Vị trí</td><td><asp:DropDownList ID="ddlLR" runat="server"><asp:ListItem Value="0">Bên trái</asp:ListItem><asp:ListItem Value="1">Bên phải</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Mở liên kết</td><td><asp:DropDownList ID="ddlLoai" runat="server"><asp:ListItem Value="0">Cửa sổ mới</asp:ListItem><asp:ListItem Value="1">Cùng cửa sổ</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Tựa đề</td><td><input type="text" id="txtTitle" runat="server" /></td></tr>
<tr id="Tr1" runat="server"><td runat="server">Liên kết</td><td runat="server"><input type="text" id="txtName" runat="server" size="60" /></td></tr>
<tr><td>Hình</td><td><input type="file" id="File1" runat="server" /><input type="text" id="filetemp" runat="server" readonly="readonly" /></td></tr>
</table>
<input type="submit" id="btnSave" runat="server" value="Lưu" />
<div id="divHinhLeft" runat="server"></div>
<div id="divHinhRight" runat="server"></div>
<div id="Alert" runat="server"></div>
</form>
</body>
</html>
