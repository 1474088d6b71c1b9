<%-- precompiled: ASP.control_ctrltintuc1kh_ascx in bin/App.dll --%>
