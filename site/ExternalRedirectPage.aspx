<%@ Page Language="C#" AutoEventWireup="false" Inherits="ExternalRedirectPage" %>
<html><body><form id="form1" runat="server"></form></body></html>
