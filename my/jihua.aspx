<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="jihua.aspx.vb" Inherits="my_jihua" %>
<%@ Register Src="toolbutton.ascx" TagName="toolbutton" TagPrefix="uc1" %>
<%@ Register TagPrefix="Upload" Namespace="Brettle.Web.NeatUpload" Assembly="App" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server"><title></title><link rel="stylesheet" href="../css/form.css" type="text/css" media="all" /></head>
<body>
    <form id="Form1" method="post" enctype="multipart/form-data" runat="server">
        <uc1:toolbutton ID="toolbutton1" runat="server" />
        <b>发布计划或总结：</b><asp:Label ID="l_leibie" runat="server"></asp:Label>
        <hr size="1" style="border:1px #cccccc dotted;"/>
        <asp:Panel ID="pal" runat="server">
            <asp:RadioButtonList ID="radio_leixing" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
                <asp:ListItem Selected="True">计划</asp:ListItem>
                <asp:ListItem>总结</asp:ListItem>
            </asp:RadioButtonList><br />
            标题：<asp:TextBox ID="t_biaoti" runat="server" Width="360px"></asp:TextBox>
            <asp:CheckBox ID="chk_grade" runat="server" /><br />
            内容：<asp:TextBox ID="t_neirong" runat="server" TextMode="MultiLine" Rows="10" Width="360px"></asp:TextBox><br />
            附件：<Upload:InputFile ID="up" runat="server" Width="360px" /><br />
            <asp:RadioButtonList ID="r_zhouci" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"></asp:RadioButtonList><br />
            <asp:Button ID="btn_add" runat="server" Text="发布" />
            <asp:Label ID="Message" runat="server" ForeColor="Red"></asp:Label>
            <Upload:ProgressBar ID="jindu" runat="server" Inline="True" Visible="False" />
        </asp:Panel>
        <hr size="1" style="border:1px #cccccc dotted;"/>
        <asp:Label ID="l_list" runat="server"></asp:Label>
    </form>
</body>
</html>
