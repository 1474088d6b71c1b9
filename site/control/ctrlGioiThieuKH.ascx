<%-- precompiled: ASP.control_ctrlgioithieukh_ascx in bin/App.dll --%>
