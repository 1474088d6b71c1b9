<%-- precompiled: ASP.control_ctrltintuckh_ascx in bin/App.dll --%>
