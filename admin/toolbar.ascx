<%@ Control Language="VB" AutoEventWireup="false" Inherits="ASP.admin_toolbar_ascx" ClassName="admin_toolbar_view" %>
