<%-- precompiled: ASP.control_ctrlheaderkh_ascx in bin/App.dll --%>
