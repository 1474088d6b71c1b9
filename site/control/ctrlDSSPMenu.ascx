<%-- precompiled: ASP.control_ctrldsspmenu_ascx in bin/App.dll --%>
