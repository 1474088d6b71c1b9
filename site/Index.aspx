<%-- precompiled: ASP.index_aspx in bin/App.dll --%>
