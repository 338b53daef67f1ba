<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="admin_loginout.aspx.vb" Inherits="admin_admin_loginout" EnableSessionState="True" %>
<%@ Register Src="toolbar.ascx" TagName="toolbar" TagPrefix="uc1" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>退出</title>
    <link rel="stylesheet" href="../css/form.css" type="text/css" media="all" />
</head>
<body>
<uc1:toolbar ID="toolbar1" runat="server" />
    <form id="form1" runat="server">
    <div>
    <asp:Label ID="message" runat="server" Font-Size="Small" ForeColor="#FF3300"></asp:Label>
    </div>
    </form>
</body>
</html>
