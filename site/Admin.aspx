<%-- precompiled: ASP.admin_aspx in bin/App.dll --%>
