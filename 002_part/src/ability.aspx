<%@ Page Language="C#" AutoEventWireup="false" Inherits="ability" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><meta charset="utf-8" /><title>能力素质测评</title>
<style>body{font-family:宋体,serif;font-size:14px} td{vertical-align:top}</style></head>
<body>
<form id="form1" runat="server">
<h3 align="center">能力素质测评（<%= strStart %>--<%= strEnd %>学年<%= strTerm %>，学号 <%= strNum %>）</h3>
<table id="tb" runat="server" width="100%" border="1" cellspacing="0" cellpadding="4">
    <tr><td width="15%">类型9</td><td id="td1" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="Label1" runat="server"></asp:Label></td></tr>
    <tr><td>类型10</td><td id="td2" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="Label2" runat="server"></asp:Label></td></tr>
    <tr><td>类型11</td><td id="td3" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="Label3" runat="server"></asp:Label></td></tr>
    <tr><td>合计（75+各项）</td><td><asp:Label ID="Label4" runat="server"></asp:Label></td></tr>
    <tr><td>×15%</td><td><asp:Label ID="Label5" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
