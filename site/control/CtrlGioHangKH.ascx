<%-- precompiled: ASP.control_ctrlgiohangkh_ascx in bin/App.dll --%>
