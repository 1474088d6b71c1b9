<%@ Control Language="C#" AutoEventWireup="false" Inherits="ControlA_CtrlLink" %>
<div id="Aler" runat="server"></div>
<h3><a id="TITLE" runat="server"></a></h3>
<input type="button" id="btnNew" runat="server" value="Thêm mới" />
<div id="DSSP" runat="server"></div>
