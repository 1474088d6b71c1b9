<%@ Control Language="C#" AutoEventWireup="false" Inherits="KH_ControlA_CtrlHuongDanKT1" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<h3><a id="TITLE1" runat="server"></a></h3>
<p>Tựa đề <input type="text" id="Title" runat="server" size="80" /></p>
<FTB:FreeTextBox id="FreeTextBox1" runat="server" />
<p><input type="button" id="btnBack" runat="server" value="Quay lại" />
<input type="button" id="btnNew" runat="server" value="Thêm mới" />
<input type="submit" id="btnSave" runat="server" value="Lưu" /></p>
<div id="Alert" runat="server"></div>
<div id="Aler" runat="server"></div>
