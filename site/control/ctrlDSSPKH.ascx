<%-- precompiled: ASP.control_ctrldsspkh_ascx in bin/App.dll --%>
