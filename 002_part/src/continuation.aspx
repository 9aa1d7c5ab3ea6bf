<%@ Page Language="C#" AutoEventWireup="false" Inherits="continuation" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>附加部分</title>
<style>body{font-family:宋体,serif;font-size:14px} td{vertical-align:top}</style></head>
<body>
<form id="form1" runat="server">
<h3 align="center">附加部分（<%= strStart %>--<%= strEnd %>学年<%= strTerm %>，学号 <%= strNum %>）</h3>
<table id="tb" runat="server" width="100%" border="1" cellspacing="0" cellpadding="4">
    <tr><td width="15%">班干部任职（类型12）</td><td id="td1" runat="server"></td></tr>
    <tr><td>评优秀集体（类型13）</td><td id="td2" runat="server"></td></tr>
    <tr><td>参加并获奖（类型14）</td><td id="td3" runat="server"></td></tr>
    <tr><td>班主任评分（类型20）</td><td><asp:Label ID="Label2" runat="server"></asp:Label></td></tr>
    <tr><td>附加部分合计</td><td><asp:Label ID="Label1" runat="server"></asp:Label></td></tr>
    <tr><td>综合测评总分</td><td><asp:Label ID="lblsum" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
