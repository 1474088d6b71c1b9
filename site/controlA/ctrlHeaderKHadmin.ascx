<%-- precompiled: ASP.controla_ctrlheaderkhadmin_ascx in bin/App.dll --%>
