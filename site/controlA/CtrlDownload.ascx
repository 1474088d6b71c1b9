<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_CtrlDownload" %>
<div id="Aler" runat="server"></div>
<h3><a id="gioithieuCTy" runat="server">Tập tin tải về</a></h3>
<input type="button" value="Thêm mới" onclick="Loadform('?L=DOWNLOAD1')" />
<div id="DSSP" runat="server"></div>
