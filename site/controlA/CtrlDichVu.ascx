<%@ Control Language="C#" AutoEventWireup="false" Inherits="KH_ControlA_ctrlDichVu" %>
<%@ Register TagPrefix="FTB" Namespace="FreeTextBoxControls" Assembly="FreeTextBox" %>
<div id="GioiThieu" runat="server">
    <h3><a id="Title" runat="server"></a></h3>
    <FTB:FreeTextBox id="FreeTextBox1" runat="server" />
    <p><input type="submit" id="btnEdit" runat="server" value="Cập nhật" /></p>
</div>
<div id="Aler" runat="server"></div>
