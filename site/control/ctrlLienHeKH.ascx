<%-- precompiled: ASP.control_ctrllienhekh_ascx in bin/App.dll --%>
