<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="paras" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>学院名称</h3>
    <table>
        <tr>
            <td>学院名称：</td>
            <td><asp:TextBox ID="txtschool" runat="server" Width="300"></asp:TextBox>
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtschool" ErrorMessage="*"></asp:RequiredFieldValidator></td>
        </tr>
        <tr>
            <td colspan="2">
                <asp:Button ID="btnSave" runat="server" Text="保存" />
                <asp:Button ID="btnClear" runat="server" Text="取消" CausesValidation="false" />
                <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label>
            </td>
        </tr>
    </table>
</asp:Content>
