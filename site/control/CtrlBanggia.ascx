<%-- precompiled: ASP.control_ctrlbanggia_ascx in bin/App.dll --%>
