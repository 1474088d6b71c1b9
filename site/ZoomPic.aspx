<%-- precompiled: ASP.zoompic_aspx in bin/App.dll --%>
