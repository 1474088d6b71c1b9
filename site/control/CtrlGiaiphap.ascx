<%@ Control Language="C#" AutoEventWireup="false" Inherits="store_solredex1_ctrlGiaiPhapKH" %>
<div id='col2'>
    <div class='intro' >
        <div class='intro-title1'>
            <div class='intro-title'>
            <a>Giải pháp kỹ thuật</a></div>
        </div>
        <div id="GiaiPhap" runat="server" class="intro-cont"></div>
        <div style='clear:both'></div>
    </div>
</div>
