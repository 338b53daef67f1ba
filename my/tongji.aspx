<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="tongji.aspx.vb" Inherits="my_tongji" %>

<%@ Register Src="toolbutton.ascx" TagName="toolbutton" TagPrefix="uc1" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head id="head" runat="server">
    <title></title>
    <link rel="stylesheet" href="../css/form.css" type="text/css" media="all" />

    <script type="text/javascript" src="../script/jquery-1.7.1.min.js"></script>

    <script type="text/javascript" src="../script/flexigrid.pack.js"></script>

    <link rel="stylesheet" type="text/css" href="../css/flexigrid/flexigrid.css" />
</head>
<body>
    <uc1:toolbutton ID="toolbutton1" runat="server" />
    <form id="form1" runat="server">
    <strong>资源统计：</strong>
    <hr size="1" style="border: 1px #cccccc dotted;" />
    <div style="">
        学期:<asp:DropDownList ID="drop_xueqi" runat="server" AutoPostBack="true">
        </asp:DropDownList>
        周次:<asp:DropDownList ID="drop_zhouci" runat="server" Style="margin-right: 100px;">
        </asp:DropDownList>
        <asp:Button ID="Btn_my" CssClass="btn" Width="150px" runat="server" 
            Text="显示我的资源统计" Style="margin-right: 100px;" />
        <asp:Button ID="Btn_All" CssClass="btn" Width="150px" runat="server" 
            Text="显示全部教师资源统计" />
        <hr size="1" style="border: 1px #cccccc dotted;" />
        <asp:Label ID="l_tongji" runat="server"></asp:Label>
    </div>
    </form>
</body>
</html>
