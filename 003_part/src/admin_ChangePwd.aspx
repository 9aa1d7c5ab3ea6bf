<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="admin_ChangePwd" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3><asp:Image ID="Image1" runat="server" ImageUrl="~/images/blank.gif" Width="16" Height="16" />
        <asp:Label ID="lbltitle" runat="server" Text="修改密码"></asp:Label></h3>
    <table>
        <tr><td>原密码：</td><td><asp:TextBox ID="TxtPwdOld" runat="server" TextMode="Password"></asp:TextBox></td></tr>
        <tr><td>新密码：</td><td><asp:TextBox ID="TxtPwdNew1" runat="server" TextMode="Password"></asp:TextBox></td></tr>
        <tr><td>确认新密码：</td><td><asp:TextBox ID="TxtPwdNew2" runat="server" TextMode="Password"></asp:TextBox></td></tr>
        <tr>
            <td colspan="2">
                <asp:Button ID="BtnModySec" runat="server" Text="修改" />
                <asp:Label ID="lblTs" runat="server" ForeColor="Red"></asp:Label>
            </td>
        </tr>
    </table>
</asp:Content>
