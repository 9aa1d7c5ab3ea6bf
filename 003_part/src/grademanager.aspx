<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="GradeManager" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>年级管理</h3>
    专业：<asp:DropDownList ID="ddlspecial" runat="server"></asp:DropDownList>
    年级：<asp:TextBox ID="txtgrade" runat="server" Width="40"></asp:TextBox>
    <asp:Button ID="btnSave" runat="server" Text="保存" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtgrade" ErrorMessage="*"></asp:RequiredFieldValidator>
    <asp:Label ID="Lblts" runat="server" ForeColor="Red"></asp:Label>
    <asp:GridView ID="GridViewUsers" runat="server" AutoGenerateColumns="false" DataKeyNames="gradeid" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="specialty" HeaderText="专业" />
            <asp:BoundField DataField="gradename" HeaderText="年级" />
            <asp:HyperLinkField HeaderText="编辑" Text="编辑" DataNavigateUrlFields="gradeid" DataNavigateUrlFormatString="grademanager.aspx?action=edit&amp;id={0}" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
