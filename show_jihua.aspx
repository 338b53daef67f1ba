<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="show_jihua.aspx.vb" Inherits="show_jihua" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server"><title>计划总结</title></head>
<body>
    <form id="form1" runat="server">
    <asp:Label ID="l_content" runat="server"></asp:Label>
    </form>
</body>
</html>
