<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="userManager" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>用户管理</h3>
    <table>
        <tr><td>专业：</td><td><asp:DropDownList ID="ddlspecial" runat="server" AutoPostBack="true"></asp:DropDownList></td></tr>
        <tr><td>年级：</td><td><asp:DropDownList ID="ddlgrade" runat="server" AutoPostBack="true"></asp:DropDownList></td></tr>
        <tr><td>班级：</td><td><asp:DropDownList ID="ddlclass" runat="server"></asp:DropDownList></td></tr>
        <tr><td>用户名：</td><td><asp:TextBox ID="txtusername" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtusername" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>管理员：</td><td><asp:DropDownList ID="ddlauthor" runat="server"></asp:DropDownList></td></tr>
        <tr><td>姓名：</td><td><asp:TextBox ID="txtrealname" runat="server"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtrealname" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
        <tr><td>地址：</td><td><asp:TextBox ID="txtaddress" runat="server"></asp:TextBox></td></tr>
        <tr><td colspan="2"><asp:Button ID="btnSave" runat="server" Text="添加" />
            <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label></td></tr>
    </table>
    <p>新用户的密码为 123456。</p>
    <asp:GridView ID="GridViewUsers" runat="server" AutoGenerateColumns="false" DataKeyNames="adm_id" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="username" HeaderText="用户名" />
            <asp:BoundField DataField="realname" HeaderText="姓名" />
            <asp:BoundField DataField="specialty" HeaderText="专业" />
            <asp:BoundField DataField="gradename" HeaderText="年级" />
            <asp:BoundField DataField="classname" HeaderText="班级" />
            <asp:BoundField DataField="author" HeaderText="管理员" />
            <asp:HyperLinkField HeaderText="密码" Text="重置" DataNavigateUrlFields="adm_id" DataNavigateUrlFormatString="usermanager.aspx?id={0}" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
