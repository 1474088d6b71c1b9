<%-- precompiled: ASP.control_ctrlmuahangkh_ascx in bin/App.dll --%>
