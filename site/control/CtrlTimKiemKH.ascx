<%-- precompiled: ASP.control_ctrltimkiemkh_ascx in bin/App.dll --%>
