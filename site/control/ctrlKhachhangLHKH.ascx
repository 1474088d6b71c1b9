<%-- precompiled: ASP.control_ctrlkhachhanglhkh_ascx in bin/App.dll --%>
