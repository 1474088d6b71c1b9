<%-- precompiled: ASP.control_ctrltuyendungkh_ascx in bin/App.dll --%>
