<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_ctrlGioiThieuKHadmin" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<div id="GioiThieu" runat="server">
    <h3><a id="gioithieuCTy" runat="server">Giới thiệu công ty</a></h3>
    <FTB:FreeTextBox id="FreeTextBox1" runat="server" />
    <p><input type="submit" id="btnEdit" runat="server" value="Cập nhật" /></p>
</div>
<div id="Aler" runat="server"></div>
