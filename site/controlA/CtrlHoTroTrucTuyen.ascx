<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_CtrlHoTroTrucTuyen" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<h3><a id="gioithieuCTy" runat="server">Hỗ trợ trực tuyến</a></h3>
<p>nick: / title:<br /><textarea id="Ten" runat="server" rows="6" cols="60"></textarea></p>
<FTB:FreeTextBox id="FreeTextBox1" runat="server" />
<p><input type="submit" id="btnSave" runat="server" value="Cập nhật" /></p>
<div id="Alert" runat="server"></div>
<div id="Aler" runat="server"></div>
