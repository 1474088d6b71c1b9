<%@ Page Language="C#" AutoEventWireup="false" Inherits="control_Download" %>
<html><body><form id="form1" runat="server"></form></body></html>
