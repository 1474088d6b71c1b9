<%@ Control Language="C#" AutoEventWireup="false" Inherits="jallevio_ControlA_CtrlGiaiPhapKT" %>
<h3><a id="TITLE" runat="server">Giải pháp kỹ thuật</a></h3>
<p><input type="button" id="btnNew" runat="server" value="Thêm mới" /></p>
<div id="DSSP" runat="server"></div>
<div id="Aler" runat="server"></div>
