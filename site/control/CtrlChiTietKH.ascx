<%-- precompiled: ASP.control_ctrlchitietkh_ascx in bin/App.dll --%>
