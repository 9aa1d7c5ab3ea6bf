<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="CourseSet" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>课程安排</h3>
    <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
    <table>
        <tr><td>专业：</td><td><asp:DropDownList ID="ddlspecial" runat="server" AutoPostBack="true"></asp:DropDownList></td></tr>
        <tr><td>年级：</td><td><asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
            <asp:DropDownList ID="ddlgrade" runat="server" AutoPostBack="true"></asp:DropDownList>
        </ContentTemplate></asp:UpdatePanel></td></tr>
        <tr><td>班级：</td><td><asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate>
            <asp:DropDownList ID="ddlclass" runat="server"></asp:DropDownList>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="ddlclass" ErrorMessage="*"></asp:RequiredFieldValidator>
        </ContentTemplate></asp:UpdatePanel></td></tr>
        <tr><td>学年：</td><td><asp:TextBox ID="txtStart" runat="server" Width="60"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtStart" ErrorMessage="*"></asp:RequiredFieldValidator>
            <asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="txtStart" Type="Integer" MinimumValue="1900" MaximumValue="2100" ErrorMessage="请输入四位年份"></asp:RangeValidator></td></tr>
        <tr><td>学期：</td><td><asp:DropDownList ID="ddlTerm" runat="server"></asp:DropDownList>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="ddlTerm" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>课程：</td><td><asp:DropDownList ID="ddlcourse" runat="server"></asp:DropDownList>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator5" runat="server" ControlToValidate="ddlcourse" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>任课教师：</td><td><asp:TextBox ID="txtTeacher" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="txtTeacher" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>联系电话：</td><td><asp:TextBox ID="txtTelPhone" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator7" runat="server" ControlToValidate="txtTelPhone" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td colspan="2"><asp:Button ID="btnSave" runat="server" Text="保存" />
            <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label></td></tr>
    </table>
</asp:Content>
