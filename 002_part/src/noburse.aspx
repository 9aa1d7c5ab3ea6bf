<%@ Page Language="C#" AutoEventWireup="false" Inherits="noBurse" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>未享受奖学金、生活补助费名册</title>
<style>body{font-family:宋体,serif;font-size:14px} td{vertical-align:top}</style></head>
<body>
<form id="form1" runat="server">
<h3 align="center"><asp:Label ID="lbltitle" runat="server"></asp:Label></h3>
<p>班级：<asp:Label ID="lblclass" runat="server"></asp:Label></p>
<table width="100%" border="1" cellspacing="0" cellpadding="4">
    <tr><td id="td" runat="server"></td></tr>
</table>
<p>班级人数：<asp:Label ID="lblAll" runat="server"></asp:Label>　未享受人数：<asp:Label ID="lblNo" runat="server"></asp:Label></p>
</form>
</body>
</html>
