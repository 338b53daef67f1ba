<%@ Control Language="VB" AutoEventWireup="false" Inherits="ASP.my_toolbutton_ascx" ClassName="my_toolbutton_view" %>
