<%-- precompiled: ASP.control_ctrlleftkh_ascx in bin/App.dll --%>
