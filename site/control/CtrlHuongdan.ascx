<%-- precompiled: ASP.control_ctrlhuongdan_ascx in bin/App.dll --%>
