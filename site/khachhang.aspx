<%-- precompiled: ASP.khachhang_aspx in bin/App.dll --%>
