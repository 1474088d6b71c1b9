<%@ Control Language="C#" AutoEventWireup="false" Inherits="jallevio_ControlA_CtrlGiaiPhapKT1" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<h3><a id="TITLE1" runat="server">Giải pháp kỹ thuật</a></h3>
<p>Hình <input type="file" id="File" runat="server" /><input type="hidden" id="File1" runat="server" /></p>
<FTB:FreeTextBox id="FreeTextBox1" runat="server" />
<p><input type="button" id="btnBack" runat="server" value="Quay lại" />
<input type="button" id="btnNew" runat="server" value="Thêm mới" />
<input type="submit" id="btnSave" runat="server" value="Lưu" /></p>
<div id="Alert" runat="server"></div>
<div id="Aler" runat="server"></div>
