<%@ Page Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlCTTTPage" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<html>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<table>
<tr><td>Tựa đề</td><td><input type="text" id="txtName" runat="server" size="80" /></td></tr>
<tr><td>Hình</td><td><input type="file" id="txtFile" runat="server" /><input type="hidden" id="HoldPic" runat="server" /></td></tr>
<tr id="trLanguage" runat="server" style="display:none"><td runat="server"></td><td runat="server"><select id="selLanguage" runat="server"><option value="0"></option></select></td></tr>
<tr><td>Loại</td><td><select id="selStylePro" runat="server"><option value="0">Tin tức</option><option value="1">Sự kiện</option></select></td></tr>
<tr><td>STT</td><td><input type="text" id="txtSTT" runat="server" /></td></tr>
<tr><td>Tóm tắt</td><td><textarea id="idShortText" runat="server" rows="3" cols="80"></textarea></td></tr>
<tr><td>Chi tiết</td><td><FTB:FreeTextBox id="FreeTextBox1" runat="server" /></td></tr>
</table>
<input type="submit" id="btnNew" runat="server" value="Thêm mới" />
<input type="submit" id="btnEdit" runat="server" value="Lưu" />
<input type="button" id="btnRefresh" runat="server" value="Quay lại" onclick="window.top.location.href='../Admin.aspx?L=TT'" />
<div id="tdAler" runat="server"></div>
</form>
</body>
</html>
