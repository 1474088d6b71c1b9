<%-- precompiled: ASP.control_ctrlrightkh_ascx in bin/App.dll --%>
