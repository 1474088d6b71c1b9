<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_solredex1_AdminCtrlChiTiet" %>
<h3><a id="gioithieuCTy" runat="server"></a></h3>
<p><input type="button" value="Quay lại" onclick="Loadform('?L=DMSP&' + location.search.match(/DMSP=[^&]*/)[0])" /></p>
<iframe id="Fct" runat="server" width="100%" height="1400" frameborder="0"></iframe>
