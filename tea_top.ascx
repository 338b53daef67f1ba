<%@ Control Language="VB" AutoEventWireup="false" CodeFile="tea_top.ascx.vb" Inherits="tea_top" %>
         				

<table width="100%" style="height:60%;" border="0">
	<tr  valign="middle" align="left">
		<td valign="bottom"  style="height:70%;width:40%;">
		     <span id="toptitle"><%=System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlDecode(Request.QueryString("tea")))%>老师&nbsp&nbsp简介：<%=ZuoYouMing%></span></td>		
	</tr>
</table>
