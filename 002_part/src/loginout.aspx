<%@ Page Language="C#" AutoEventWireup="false" Inherits="loginout" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>退出登录</title></head>
<body>
<form id="form1" runat="server"></form>
</body>
</html>
