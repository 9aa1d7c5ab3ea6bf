<%@ Page Language="C#" AutoEventWireup="false" Inherits="health" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>身心素质测评</title>
<style>body{font-family:宋体,serif;font-size:14px} td{vertical-align:top}</style></head>
<body>
<form id="form1" runat="server">
<h3 align="center">身心素质测评（<%= strStart %>--<%= strEnd %>学年<%= strTerm %>，学号 <%= strNum %>）</h3>
<table id="tb" runat="server" width="100%" border="1" cellspacing="0" cellpadding="4">
    <tr><td width="15%">类型19</td><td>内容 <asp:Label ID="Label1" runat="server"></asp:Label>，证明人 <asp:Label ID="Label2" runat="server"></asp:Label>，加分 <asp:Label ID="Label3" runat="server"></asp:Label>，减分 <asp:Label ID="Label4" runat="server"></asp:Label>，小计 <asp:Label ID="Label5" runat="server"></asp:Label></td></tr>
    <tr><td>早操、上课考勤</td><td id="SignInMorning" runat="server"></td></tr>
    <tr><td>类型18</td><td><asp:Label ID="Label6" runat="server"></asp:Label></td></tr>
    <tr><td>类型8</td><td><asp:Label ID="Label7" runat="server"></asp:Label></td></tr>
    <tr><td>合计（75+各项）</td><td><asp:Label ID="Label8" runat="server"></asp:Label></td></tr>
    <tr><td>×10%</td><td><asp:Label ID="Label9" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
