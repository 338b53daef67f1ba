<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="school.aspx.vb" Inherits="admin_school"  Debug="true" EnableSessionState ="True"  %>
<%@ Register Src="toolbar.ascx" TagName="toolbar" TagPrefix="uc1" %>


<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title><%=Server.HtmlEncode(System.Configuration.ConfigurationManager.AppSettings("schoolname")) %>-基本信息</title>
    <link rel="stylesheet" href="../css/form.css" type="text/css" media="all" />
</head>
<body>
    <form id="form1" runat="server">
    <div>
        <uc1:toolbar ID="toolbar1" runat="server" />
        <b>授权信息：<br /></b>
         <hr size="1" style="border:1px #cccccc dotted;"/>
        <br />
        学校名：<asp:Label ID="l_mch" runat="server" Text=""></asp:Label>
       
        <br />
        <br />
        序列号：<asp:Label ID="l_sn" runat="server" Text=""></asp:Label>
        <br />
        <hr size="1" style="border:1px #cccccc dotted; "/>
        <b>输入授权信息：</b>
        <br />
        <br />
        学校名：<asp:TextBox ID="t_mch" runat="server" Width="200px"></asp:TextBox>
        <br />
        <br />
        序列号：<asp:TextBox ID="t_sn" runat="server" Width="200px"></asp:TextBox>
        <br />
        <br />
        <asp:Button ID="btn_save" runat="server" Text="确认授权" class="btn" />
        <asp:Label ID="l_msg" runat="server" Text=""></asp:Label>
    <br />    
    </div>
    </form>
</body>
</html>
