<%@ Page Language="C#" AutoEventWireup="false" Inherits="Login" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>用户登录</title></head>
<body>
<form id="form1" runat="server">
<table align="center" style="margin-top:120px">
    <tr><td colspan="3"><h2>学生综合测评系统</h2></td></tr>
    <tr>
        <td>用户名：</td>
        <td><asp:TextBox ID="TxtName" runat="server"></asp:TextBox></td>
        <td><asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="TxtName" ErrorMessage="*" EnableClientScript="false"></asp:RequiredFieldValidator></td>
    </tr>
    <tr>
        <td>密　码：</td>
        <td><asp:TextBox ID="Txtpassword" runat="server" TextMode="Password"></asp:TextBox></td>
        <td><asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="Txtpassword" ErrorMessage="*" EnableClientScript="false"></asp:RequiredFieldValidator></td>
    </tr>
    <tr>
        <td colspan="3" align="center">
            <asp:ImageButton ID="BtnOk" runat="server" ImageUrl="~/images/blank.gif" AlternateText="登录" Width="60" Height="24" BorderStyle="Solid" BorderWidth="1" />
            <asp:Label ID="Lblts" runat="server" ForeColor="Red"></asp:Label>
        </td>
    </tr>
</table>
</form>
</body>
</html>
