<%-- precompiled: ASP.control_ctrldailykh_ascx in bin/App.dll --%>
