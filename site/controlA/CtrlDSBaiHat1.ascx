<%@ Control Language="C#" AutoEventWireup="false" Inherits="norbeno_ControlA_CtrlDSBaiHat1" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server">Bài hát</a></h3>
<table>
  <tr><td>Tựa đề</td><td><input type="text" id="Title" runat="server" maxlength="255" /></td></tr>
  <tr><td>Tập tin</td><td><input type="file" id="File" runat="server" /><input type="hidden" id="storeFile" runat="server" /></td></tr>
  <tr><td></td><td><input type="submit" id="btnSave" runat="server" value="Cập nhật" /> <input type="button" value="Quay lại" onclick="Loadform('?L=MUSIC')" /></td></tr>
</table>
<div id="Alert" runat="server" style="color:red"></div>
