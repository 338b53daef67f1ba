<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ziyuan.aspx.vb" Inherits="admin_ziyuan" %>
<%@ Register TagPrefix="uc1" TagName="toolbar" Src="toolbar.ascx" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title><%=System.Configuration.ConfigurationManager.AppSettings("schoolname")%>-资源管理</title>
 <link rel="stylesheet" href="../css/form.css" type="text/css" media="all"/>
</head>
<body>
<uc1:toolbar id="toolbar1" runat="server"></uc1:toolbar>
    <form id="form1" runat="server">    
     <strong>资源管理：</strong>
    <hr size="1" style="border:1px #cccccc dotted;"/>
    <div>
        <asp:Label id="message" Font-Bold="True" ForeColor="Red" runat="server"></asp:Label>
        <asp:Panel id="p_add" runat="server">
           显示序号：<asp:TextBox id="t_bianhao"  width=100px runat="server"></asp:TextBox>
           <br />
           资源名称：<asp:TextBox id="t_mingcheng" width=100px runat="server"></asp:TextBox>
           <br /> <br />
           <asp:CheckBox id="ch_zhangjie" runat="server" Text="是否分章节"></asp:CheckBox>[是：选中][否：不选中]
            <br /> <br />
           <asp:Button id="Btn_add" width=100px Text="添加" class="btn" runat="server"></asp:Button>
           <asp:Button id="Btn_hide" width=100px Text="隐藏" class="btn" runat="server"></asp:Button>
        </asp:Panel>
    </div>
    <div style="width:80%;height:350px;overflow: auto">
				<asp:datagrid id="grid" runat="server" BorderStyle="Double"
					    Width="770px" Height="20px" borderwidth="3px" cellpadding="4" borderColor="#336666" backcolor="White"
					    GridLines="Horizontal" AutoGenerateColumns="False">
					    <FooterStyle forecolor="#333333" backcolor="White"></FooterStyle>
					    <SelectedItemStyle font-bold="True" forecolor="White" backcolor="#339966"></SelectedItemStyle>
					    <ItemStyle forecolor="#333333" backcolor="White"></ItemStyle>
					    <HeaderStyle font-bold="True" forecolor="White" backcolor="#336666"></HeaderStyle>
					    <Columns>
						    <asp:EditCommandColumn ButtonType="LinkButton" UpdateText="更新" CancelText="取消" EditText="编辑"></asp:EditCommandColumn>
						    <asp:BoundColumn DataField="id" HeaderText="唯一号码" ReadOnly="true" ></asp:BoundColumn>
						    <asp:BoundColumn DataField="顺序" HeaderText="显示顺序号"></asp:BoundColumn>
						     <asp:BoundColumn DataField="名称" HeaderText="名称"></asp:BoundColumn>
						    <asp:BoundColumn DataField="章节" HeaderText="是否分章节"></asp:BoundColumn>
						    <asp:ButtonColumn  Text="删除" CommandName="Delete"></asp:ButtonColumn>
                        </Columns>
					    <PagerStyle horizontalalign="Center" forecolor="White" backcolor="#336666" Mode="NumericPages"></PagerStyle>
				    </asp:datagrid>
	 </div>   
    </form>
</body>
</html>
