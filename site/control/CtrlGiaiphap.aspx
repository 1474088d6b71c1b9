<%-- precompiled: ASP.control_ctrlgiaiphap_aspx in bin/App.dll --%>
