<%@ Control Language="VB" AutoEventWireup="false" Inherits="ASP.admin_tt_ascx" ClassName="admin_tt_view" %>
