<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="StudentAdd" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>学生信息</h3>
    <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
    <asp:Panel ID="panel1" runat="server">
    <table>
        <tr><td>学号：</td><td><asp:TextBox ID="txtStudyNum" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtStudyNum" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>姓名：</td><td><asp:TextBox ID="txtName" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtName" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>民族：</td><td><asp:DropDownList ID="ddlNation" runat="server"></asp:DropDownList></td></tr>
        <tr><td>性别：</td><td><asp:DropDownList ID="ddlSex" runat="server"></asp:DropDownList></td></tr>
        <tr><td>出生日期：</td><td><asp:TextBox ID="txtBirth" runat="server"></asp:TextBox> (yyyy-MM-dd)
            <asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="txtBirth" Operator="DataTypeCheck" Type="Date" ErrorMessage="日期格式不正确"></asp:CompareValidator>
            <ajaxToolkit:CalendarExtender ID="ceExamDate" runat="server" TargetControlID="txtBirth" Format="yyyy-MM-dd" /></td></tr>
        <tr><td>家庭住址：</td><td><asp:TextBox ID="txtAddress" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtAddress" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>专业：</td><td><asp:DropDownList ID="ddlSpecialty" runat="server" AutoPostBack="true"></asp:DropDownList></td></tr>
        <tr><td>年级：</td><td><asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
            <asp:DropDownList ID="ddlGrade" runat="server" AutoPostBack="true" OnSelectedIndexChanged="ddlGrade_SelectedIndexChanged"></asp:DropDownList>
        </ContentTemplate></asp:UpdatePanel></td></tr>
        <tr><td>班级：</td><td><asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate>
            <asp:DropDownList ID="ddlclass" runat="server"></asp:DropDownList>
        </ContentTemplate></asp:UpdatePanel></td></tr>
        <tr><td>宿舍：</td><td><asp:TextBox ID="txtDorm" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="txtDorm" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>联系方式：</td><td><asp:TextBox ID="txtContact" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator5" runat="server" ControlToValidate="txtContact" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>家庭地址：</td><td><asp:TextBox ID="txtFamilyAddress" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator7" runat="server" ControlToValidate="txtFamilyAddress" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>家庭情况：</td><td><asp:TextBox ID="txtFamilyDetail" runat="server" TextMode="MultiLine"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="txtFamilyDetail" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
    </table>
    </asp:Panel>
    <asp:Button ID="btnEdit" runat="server" Text="编辑" CausesValidation="false" />
    <asp:Button ID="btnSave" runat="server" Text="保存" />
    <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label>
</asp:Content>
