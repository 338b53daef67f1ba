<%@ Control Language="VB" AutoEventWireup="false" Inherits="ASP.admin_tt_ascx" %>
