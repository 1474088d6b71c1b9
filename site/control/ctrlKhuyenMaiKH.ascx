<%-- precompiled: ASP.control_ctrlkhuyenmaikh_ascx in bin/App.dll --%>
