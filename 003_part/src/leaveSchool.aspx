<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="leaveSchool" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>请假</h3>
    <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
    <table>
        <tr><td>学号：</td><td><asp:TextBox ID="txtstudynum" runat="server" ReadOnly="true"></asp:TextBox></td></tr>
        <tr><td>开始日期：</td><td><asp:TextBox ID="txtstarttime" runat="server"></asp:TextBox> (yyyy-MM-dd)
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtstarttime" ErrorMessage="*"></asp:RequiredFieldValidator>
            <asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="txtstarttime" Operator="DataTypeCheck" Type="Date" ErrorMessage="日期格式不正确"></asp:CompareValidator>
            <ajaxToolkit:CalendarExtender ID="ceExamDate" runat="server" TargetControlID="txtstarttime" Format="yyyy-MM-dd" /></td></tr>
        <tr><td>结束日期：</td><td><asp:TextBox ID="txtendtime" runat="server"></asp:TextBox> (yyyy-MM-dd)
            <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtendtime" ErrorMessage="*"></asp:RequiredFieldValidator>
            <asp:CompareValidator ID="CompareValidator2" runat="server" ControlToValidate="txtendtime" Operator="DataTypeCheck" Type="Date" ErrorMessage="日期格式不正确"></asp:CompareValidator>
            <ajaxToolkit:CalendarExtender ID="CalendarExtender2" runat="server" TargetControlID="txtendtime" Format="yyyy-MM-dd" /></td></tr>
        <tr><td>请假原因：</td><td><asp:TextBox ID="txtreason" runat="server" TextMode="MultiLine"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtreason" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td colspan="2"><asp:Button ID="btnOk" runat="server" Text="保存" />
            <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label></td></tr>
    </table>
</asp:Content>
