<%@ Page Language="C#" AutoEventWireup="false" Inherits="statistics" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>综合测评成绩公示表</title>
<style>body{font-family:宋体,serif;font-size:14px} td{vertical-align:top}</style></head>
<body>
<form id="form1" runat="server">
<h3 align="center"><asp:Label ID="lblSchool" runat="server"></asp:Label></h3>
<p>班级：<asp:Label ID="lblClass" runat="server"></asp:Label></p>
<table width="100%" border="1" cellspacing="0" cellpadding="4">
    <tr><td id="td" runat="server"></td></tr>
</table>
</form>
</body>
</html>
