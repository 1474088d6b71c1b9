<%-- precompiled: ASP.control_ctrlkhachhang_ascx in bin/App.dll --%>
