<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="style.aspx.vb" Inherits="my_style" %>
<%@ Register Src="toolbutton.ascx" TagName="toolbutton" TagPrefix="uc1" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server"><title></title><link rel="stylesheet" href="../css/form.css" type="text/css" media="all" />    
    <script type="text/javascript">
    function re(){
    window.location.reload(); 
    }    
    </script>
</head>
<body>
 <uc1:toolbutton ID="toolbutton1" runat="server" />
    <form id="Form1" method="post" runat="server">
			<TABLE id="Table1" style="Z-INDEX: 101; LEFT: 0px; WIDTH: 100%;  HEIGHT: 152px"
				cellSpacing="1" cellPadding="1" border="0">
				
				<tr>
					<td height="40"  valign="center">
						<b>推荐模板列表：</b>
						
						<asp:Label ID="message" runat="server"></asp:Label>
						 <hr size="1" style="border:1px #cccccc dotted;"/> 
				     </td>
				</tr>
				<tr>
					<td valign="top">
						<div style="OVERFLOW: auto; WIDTH: 100%; HEIGHT: 300px">
						<asp:Label ID="l_show" Runat="server"></asp:Label>					       
					    </div>
					</td>
				</tr>
			</TABLE>
		</form>

</body>
</html>
