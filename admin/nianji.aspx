<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="nianji.aspx.vb" Inherits="admin_nianji" %>
<%@ Register TagPrefix="uc1" TagName="toolbar" Src="toolbar.ascx" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server"><title>年级管理</title><link rel="stylesheet" href="../css/form.css" type="text/css" media="all" /></head>
<body>
    <form id="form1" runat="server">
    <uc1:toolbar id="toolbar1" runat="server"></uc1:toolbar>
    <strong>年级管理</strong>
    <hr size="1" style="border:1px #cccccc dotted;"/>
    编号：<asp:TextBox ID="t_bianhao" runat="server" Width="60px"></asp:TextBox>
    名称：<asp:TextBox ID="t_mingcheng" runat="server" Width="120px"></asp:TextBox>
    <asp:Button ID="Btn_add" runat="server" Text="添加" />
    <asp:Label ID="message" runat="server"></asp:Label>
    <asp:DataGrid ID="grid" runat="server" AutoGenerateColumns="False" Width="100%">
        <Columns>
            <asp:EditCommandColumn ButtonType="LinkButton" UpdateText="更新" CancelText="取消" EditText="编辑"></asp:EditCommandColumn>
            <asp:BoundColumn DataField="id" HeaderText="唯一号码" ReadOnly="True"></asp:BoundColumn>
            <asp:BoundColumn DataField="编号" HeaderText="编号"></asp:BoundColumn>
            <asp:BoundColumn DataField="名称" HeaderText="名称"></asp:BoundColumn>
            <asp:ButtonColumn Text="删除" CommandName="Delete"></asp:ButtonColumn>
        </Columns>
    </asp:DataGrid>
    </form>
</body>
</html>
