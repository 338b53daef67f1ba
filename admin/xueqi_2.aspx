<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="xueqi_2.aspx.vb" Inherits="admin_xueqi_2" %>
<%@ Register Src="toolbar.ascx" TagName="toolbar" TagPrefix="uc1" %>
<%@ Register Src="tt.ascx" TagName="tt" TagPrefix="uc2" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title><%=System.Configuration.ConfigurationManager.AppSettings("schoolname")%>-学期管理</title>
    
</head>
<body>
    <form id="form1" runat="server">
    <div>
        <uc1:toolbar ID="toolbar1" runat="server" />
        <strong>学期管理：添加新学期的相关数据表！</strong><uc2:tt ID="tt1" runat="server" />
&nbsp;<hr size="1" style="border: 1px #cccccc dotted;" />
        本学期时间：注意格式：月/日/年&nbsp;&nbsp;&nbsp; 例如：2000年12月30日&nbsp; 表示为：<span class="style1">#12/30/2000#</span><br />
        <br />
        开始时间：<asp:TextBox ID="t_kaishi" runat="server">#12/30/2000#</asp:TextBox>
        注意：<span class="style2">保留&quot;#&quot;符号</span><br />
        <br />
        结束时间：<asp:TextBox ID="t_jieshu" runat="server">#12/30/2000#</asp:TextBox>
        注意：<span class="style3">保留&quot;#&quot;符号</span><br />
        <hr size="1" style="border: 1px #cccccc dotted;" />
        <br />
        当前学期：<asp:TextBox ID="t_dangqian" runat="server">1</asp:TextBox>
        注意：数值=1或者2或者3，慎重！与前一页面设置的学期相同！<br />
        <br />
        <hr size="1" style="border: 1px #cccccc dotted;" />
        <br />
        <asp:Button ID="btn_save" runat="server" class="btn" Text="确认保存" />
        <asp:Label ID="l_msg" runat="server" Font-Bold="True" ForeColor="Red" Text="提示信息："></asp:Label>
    </div>
    <br />
    <br />
    <br />
    <div style="width: 810; height: 200px; overflow: auto">
        <asp:DataGrid ID="grid" runat="server" AutoGenerateColumns="False" BackColor="White"
            BorderColor="#336666" BorderStyle="Double" BorderWidth="3px" CellPadding="4"
            GridLines="Horizontal" Height="20px" Width="770px">
            <FooterStyle BackColor="White" ForeColor="#333333" />
            <SelectedItemStyle BackColor="#339966" Font-Bold="True" ForeColor="White" />
            <ItemStyle BackColor="White" ForeColor="#333333" />
            <HeaderStyle BackColor="#336666" Font-Bold="True" ForeColor="White" />
            <Columns>
                <asp:BoundColumn DataField="id" HeaderText="唯一号码" ReadOnly="True"></asp:BoundColumn>
                <asp:BoundColumn DataField="学期" HeaderText="学期"></asp:BoundColumn>
                <asp:BoundColumn DataField="说明" HeaderText="说明"></asp:BoundColumn>
                <asp:BoundColumn DataField="周数" HeaderText="周数"></asp:BoundColumn>
            </Columns>
            <PagerStyle HorizontalAlign="Center" ForeColor="White" BackColor="#336666" Mode="NumericPages" />
        </asp:DataGrid>
    </div>
    </form>
</body>
</html>
