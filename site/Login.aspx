<%-- precompiled: ASP.login_aspx in bin/App.dll --%>
