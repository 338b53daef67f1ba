<%@ Page Language="vb" AutoEventWireup="false" CodeFile="t_docu.aspx.vb" Inherits="admin_t_docu" %>
<%@ Register TagPrefix="uc1" TagName="toolbar" Src="toolbar.ascx" %>
<%@ Register TagPrefix="uc1" TagName="tt" Src="tt.ascx" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>
        <%= System.Configuration.ConfigurationManager.AppSettings("schoolname") %>-教师管理
    </title>
    <link rel="stylesheet" href="../css/form.css" type="text/css" media="all" />
</head>
<body>
    <form id="form1" runat="server">
    <uc1:toolbar id="toolbar1" runat="server"></uc1:toolbar>
    <strong>教师信息：请根据电子表格模板样式，保存在文件夹"upload/teacher/"下，文件名是"teacher.xls"</strong>
    <hr size="1" style="border: 1px #cccccc dotted;" />
    <div>
        <uc1:tt id="tt1" runat="server"></uc1:tt>
        <asp:Label ID="message" runat="server" ForeColor="Red" Font-Bold="True" Text="提示信息"></asp:Label>
        <hr size="1" style="border: 1px #cccccc dotted;" />
        <asp:Button ID="Btn_show" runat="server" Width="150px" Text="显示所有教师信息" class="btn" />
        
        <hr size="1" style="border: 1px #cccccc dotted;" /> 
        <br />
        <asp:Button ID="btn_up" runat="server" Width="150px" Text="[1]上传教师信息表" class="btn" />
        &nbsp;&nbsp;&nbsp;=>
        <asp:Button ID="Btn_yanzheng" runat="server" Width="150px" 
            Text="[2]验证教师信息表合格性" class="btn" />
        &nbsp;&nbsp;&nbsp;=>
        <asp:Button ID="Btn_daoru_info" runat="server" Width="150px" 
            Text="[3]开始导入教师信息表" class="btn" />
        &nbsp;&nbsp;&nbsp;=>
        <asp:Button ID="Btn_shengcheng" runat="server" Width="150px" 
            Text="[4]生成教师独立数据库" class="btn" />
        <br />
        <br />
        <hr size="1" style="border: 1px #cccccc dotted;" />
        
        <asp:Button ID="Btn_clear_info" runat="server" Width="150px" Text="删除教师信息表" 
            class="btn" Font-Bold="True" ForeColor="#CC6600" />
        &nbsp;&nbsp;&nbsp;
        <asp:Button ID="Btn_shanchushujuku" runat="server" Width="150px" Text="删除教师独立数据库" 
            class="btn" Font-Bold="True" ForeColor="#CC6600" />
           &nbsp;&nbsp; <asp:Button ID="btn_clear" runat="server" Width="150px" Text="删除教师信息和数据库" 
            class="btn" Font-Bold="True" ForeColor="#CC6600" />
        
        <br />
        <hr size="1" style="border: 1px #cccccc dotted;" />
        <br />
    </div>
    <asp:Panel ID="p_up" runat="server" BorderStyle="Groove" BorderWidth="1px" 
        Visible="False">
        <asp:FileUpload ID="f_up" runat="server" Width="200px" class="btn" />
        <asp:Button ID="btn_upfile" runat="server" Width="100px" Text="开始上传" 
            class="btn" Font-Bold="True" ForeColor="#CC6600" />
        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;
        <asp:Button ID="btn_hide" runat="server" class="btn" Font-Bold="True" 
            ForeColor="#CC6600" Text="隐藏" Width="100px" />
    </asp:Panel>
    <div style="width: 810; height: 200px; overflow: auto;">
        <asp:DataGrid ID="grid" runat="server" BorderStyle="Double" Width="770px" Height="20px" 
            BorderWidth="3px" GridLines="Horizontal" CellPadding="4" BorderColor="#336666" 
            BackColor="White" AutoGenerateColumns="False">
            <FooterStyle ForeColor="#333333" BackColor="White"></FooterStyle>
            <SelectedItemStyle Font-Bold="True" ForeColor="White" BackColor="#339966"></SelectedItemStyle>
            <ItemStyle ForeColor="#333333" BackColor="White"></ItemStyle>
            <HeaderStyle Font-Bold="True" ForeColor="White" BackColor="#336666"></HeaderStyle>
            <Columns>
                <asp:EditCommandColumn ButtonType="LinkButton" UpdateText="更新" CancelText="取消" 
                    EditText="编辑"></asp:EditCommandColumn>
                <asp:BoundColumn DataField="编号" HeaderText="编号" ReadOnly="True"></asp:BoundColumn>
                <asp:BoundColumn DataField="姓名" HeaderText="姓名"></asp:BoundColumn>
                <asp:BoundColumn DataField="密码" HeaderText="密码"></asp:BoundColumn>
                <asp:BoundColumn DataField="学科" HeaderText="学科"></asp:BoundColumn>
                <asp:BoundColumn DataField="班级" HeaderText="班级"></asp:BoundColumn>
                <asp:BoundColumn DataField="年级" HeaderText="年级"></asp:BoundColumn>
                <asp:BoundColumn DataField="级别" HeaderText="级别"></asp:BoundColumn>
                <asp:ButtonColumn Text="删除" CommandName="Delete"></asp:ButtonColumn>
            </Columns>
            <PagerStyle HorizontalAlign="Center" ForeColor="White" BackColor="#336666" 
                Mode="NumericPages"></PagerStyle>
        </asp:DataGrid>
    </div>
    </form>
</body>
</html>
