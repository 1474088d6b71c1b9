<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_Admin_CtrlCompany" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<h3>THÔNG TIN DOANH NGHIỆP</h3>
<FTB:FreeTextBox id="FreeTextBox1" runat="server" />
<p><input type="submit" id="btnEdit" runat="server" value="Cập nhật" /></p>
<div id="Aler" runat="server"></div>
