<%@ Control Language="C#" AutoEventWireup="true" Inherits="store_Admin_ctrlDSSP" %>
<h3><a id="gioithieuCTy" runat="server"></a></h3>
<p><input type="button" value="Thêm mới" onclick="Loadform('?L=CTSP&id=0&' + location.search.match(/DMSP=[^&]*/)[0])" /></p>
<div id="Aler" runat="server"></div>
<div id="DSSP" runat="server"></div>
