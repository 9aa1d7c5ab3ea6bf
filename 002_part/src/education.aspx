<%@ Page Language="C#" AutoEventWireup="false" Inherits="education" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>智育素质测评</title>
<style>body{font-family:宋体,serif;font-size:14px} td{vertical-align:top}</style></head>
<body>
<form id="form1" runat="server">
<h3 align="center">智育素质测评（<%= strStart %>--<%= strEnd %>学年<%= strTerm %>，学号 <%= strNum %>）</h3>
<table width="100%" border="1" cellspacing="0" cellpadding="4">
    <tr><td width="15%">平均成绩</td><td><asp:Label ID="Label1" runat="server"></asp:Label></td></tr>
    <tr><td>不及格科目数</td><td><asp:Label ID="Label2" runat="server"></asp:Label></td></tr>
    <tr><td>类型16</td><td>证明人 <asp:Label ID="Label8" runat="server"></asp:Label>，加分 <asp:Label ID="Label9" runat="server"></asp:Label>，减分 <asp:Label ID="Label10" runat="server"></asp:Label>，小计 <asp:Label ID="Label7" runat="server"></asp:Label></td></tr>
    <tr><td>类型15</td><td id="td" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="Label3" runat="server"></asp:Label></td></tr>
    <tr><td>晚自习考勤</td><td id="SignInEvening" runat="server"></td></tr>
    <tr><td>上课自习考勤</td><td id="signStudy" runat="server"></td></tr>
    <tr><td>类型17（自习）</td><td><asp:Label ID="Label4" runat="server"></asp:Label></td></tr>
    <tr><td>合计</td><td><asp:Label ID="Label5" runat="server"></asp:Label></td></tr>
    <tr><td>×55%</td><td><asp:Label ID="Label6" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
