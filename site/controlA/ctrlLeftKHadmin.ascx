<%-- precompiled: ASP.controla_ctrlleftkhadmin_ascx in bin/App.dll --%>
