<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="CommonPage" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>综合测评</h3>
    <table>
        <tr><td>学生：</td><td><asp:DropDownList ID="ddlstudynum" runat="server"></asp:DropDownList>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="ddlstudynum" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>学年：</td><td><asp:TextBox ID="txtStart" runat="server" Width="60"></asp:TextBox>
            <asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="txtStart" Type="Integer" MinimumValue="1900" MaximumValue="2100" ErrorMessage="请输入四位年份"></asp:RangeValidator>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtStart" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>学期：</td><td><asp:DropDownList ID="ddlTerm" runat="server"></asp:DropDownList></td></tr>
        <tr><td colspan="2">
            <asp:Button ID="btnDetail" runat="server" Text="测评明细" />
            <asp:Button ID="btnStatistic" runat="server" Text="成绩公示表" />
            <asp:Button ID="btnBurse" runat="server" Text="奖学金审批表" />
            <asp:Button ID="btnNoBurse" runat="server" Text="未享受奖学金名册" />
        </td></tr>
    </table>
</asp:Content>
