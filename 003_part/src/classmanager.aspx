<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="classManager" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>班级管理</h3>
    专业：<asp:DropDownList ID="ddlspecial" runat="server" AutoPostBack="true"></asp:DropDownList>
    年级：<asp:DropDownList ID="ddlgrade" runat="server"></asp:DropDownList>
    班级：<asp:TextBox ID="txtclass" runat="server"></asp:TextBox>
    <asp:Button ID="btnSave" runat="server" Text="保存" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtclass" ErrorMessage="*"></asp:RequiredFieldValidator>
    <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label>
    <asp:GridView ID="GridViewUsers" runat="server" AutoGenerateColumns="false" DataKeyNames="classid" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="specialty" HeaderText="专业" />
            <asp:BoundField DataField="gradename" HeaderText="年级" />
            <asp:BoundField DataField="classname" HeaderText="班级" />
            <asp:HyperLinkField HeaderText="编辑" Text="编辑" DataNavigateUrlFields="classid" DataNavigateUrlFormatString="classmanager.aspx?action=edit&amp;id={0}" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
