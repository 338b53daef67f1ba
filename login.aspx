<%@ Page Language="VB" AutoEventWireup="false" EnableSessionState="True" CodeBehind="login.aspx.vb" Inherits="login" validateRequest="true" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>首页</title>
    <link href="css2/right.css" rel="stylesheet" media="screen and (min-width: 1000px)"/>
    <link href="css2/rightsmall.css" rel="stylesheet" media="screen and (max-width: 1000px)"/>
</head>
<body>

    <form id="form1" runat="server">
    <div>
    
    <asp:Panel ID="p_login" runat="server">
    <div class="user">	           
	   <span class="font1">用户名：</span>
       <asp:TextBox ID="T_xingming" runat="server" CssClass="" 
               MaxLength="20" Width="150px" class="txt"></asp:TextBox>
        <br /> <br />
        <span class="font1">密　码：</span>
        <asp:TextBox ID="T_mima" runat="server" MaxLength="50" TextMode="Password" 
               Width="150px" CssClass="txt"></asp:TextBox>
              
        <br /><br />
        <br />
        <asp:ImageButton ID="Btn_tijiao" runat="server" 
            ImageUrl="images/login/login.gif" />
          &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;
        <asp:ImageButton ID="Btn_kaishi" runat="server" ImageUrl="images/login/start.gif" 
            />
        <br />      
        <asp:Label ID="L_wrong" runat="server" Font-Size="Small" 
            ForeColor="#FF3300"></asp:Label>
    </div>
        </asp:Panel>
     
     
     
     <asp:Panel ID="p_show" runat="server" Visible="False" HorizontalAlign="Center">
       <asp:Label ID="L_message" runat="server" Text="" CssClass=""></asp:Label>
       <br /><br />
         <br />
         <asp:ImageButton ID="ImageButton1" runat="server" 
             ImageUrl="images/login/loginout.gif" />
          &nbsp; &nbsp;&nbsp;&nbsp;
         <asp:ImageButton ID="ImageButton2" runat="server" 
             ImageUrl="images/login/index.gif" />
       
     </asp:Panel>
    </div>
    </form>
</body>
</html>
