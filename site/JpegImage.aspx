<%@ Page Language="C#" AutoEventWireup="false" Inherits="JpegImage" %>
