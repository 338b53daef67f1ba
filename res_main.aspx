<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="res_main.aspx.vb" Inherits="res_main" %>
<%@ Register TagPrefix="ASP" Namespace="ASP" Assembly="App" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server"><title>资源浏览</title></head>
<body>
    <form id="form1" runat="server">
        <ASP:index_top_ascx ID="index_top1" runat="server" />
        年级：<asp:RadioButtonList ID="r_grade" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"></asp:RadioButtonList><br />
        学科：<asp:RadioButtonList ID="r_subject" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"></asp:RadioButtonList><br />
        学期：<asp:DropDownList ID="drop_xueqi" runat="server" AutoPostBack="True"></asp:DropDownList>
        <asp:DropDownList ID="drop_zhouci" runat="server"></asp:DropDownList>
        <asp:Button ID="Btn_show" runat="server" Text="显示" />
        标题：<asp:TextBox ID="t_key" runat="server"></asp:TextBox>
        <asp:Button ID="btn_search" runat="server" Text="查询" />
        <asp:Label ID="l_search" runat="server" ForeColor="Red"></asp:Label>
        <hr size="1" style="border:1px #cccccc dotted;"/>
        <asp:Label ID="l_sm" runat="server"></asp:Label>
        <asp:GridView ID="g" runat="server" AllowPaging="True" Width="100%"></asp:GridView>
        <asp:GridView ID="g_search" runat="server" AllowPaging="True" Width="100%" Visible="False"></asp:GridView>
        <ASP:foot_ascx ID="foot1" runat="server" />
    </form>
</body>
</html>
