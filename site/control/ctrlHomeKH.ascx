<%-- precompiled: ASP.control_ctrlhomekh_ascx in bin/App.dll --%>
