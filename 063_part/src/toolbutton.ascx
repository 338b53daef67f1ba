<%@ Control Language="VB" AutoEventWireup="false" Inherits="ASP.my_toolbutton_ascx" %>
