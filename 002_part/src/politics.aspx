<%@ Page Language="C#" AutoEventWireup="false" Inherits="politics" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>思想政治素质测评</title>
<style>body{font-family:宋体,serif;font-size:14px} td{vertical-align:top}</style></head>
<body>
<form id="form1" runat="server">
<h3 align="center">思想政治素质测评（<%= strStart %>--<%= strEnd %>学年<%= strTerm %>，学号 <%= strNum %>）</h3>
<table id="tb" runat="server" width="100%" border="1" cellspacing="0" cellpadding="4">
    <tr><td width="15%">类型1</td><td id="td1" runat="server"></td></tr>
    <tr><td>类型2</td><td id="td2" runat="server"></td></tr>
    <tr><td>类型1、2小计</td><td><asp:Label ID="lbl1" runat="server"></asp:Label></td></tr>
    <tr><td>类型3</td><td id="td3" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="lbl2" runat="server"></asp:Label></td></tr>
    <tr><td>类型4</td><td id="td4" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="lbl3" runat="server"></asp:Label></td></tr>
    <tr><td>类型5</td><td id="td5" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="lbl4" runat="server"></asp:Label></td></tr>
    <tr><td>类型6</td><td id="td6" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="lbl5" runat="server"></asp:Label></td></tr>
    <tr><td>类型7</td><td id="td7" runat="server"></td></tr>
    <tr><td>小计</td><td><asp:Label ID="lbl6" runat="server"></asp:Label></td></tr>
    <tr><td>合计（75+各项）</td><td><asp:Label ID="Label1" runat="server"></asp:Label></td></tr>
    <tr><td>×20%</td><td><asp:Label ID="lbl7" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
