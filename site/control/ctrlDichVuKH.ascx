<%-- precompiled: ASP.control_ctrldichvukh_ascx in bin/App.dll --%>
