<%-- precompiled: ASP.kh_aspx in bin/App.dll --%>
