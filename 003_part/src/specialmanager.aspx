<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="SpecialManager" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>专业管理</h3>
    专业名称：<asp:TextBox ID="txtSpecial" runat="server"></asp:TextBox>
    <asp:Button ID="btnSave" runat="server" Text="保存" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtSpecial" ErrorMessage="*"></asp:RequiredFieldValidator>
    <asp:Label ID="Lblts" runat="server" ForeColor="Red"></asp:Label>
    <asp:GridView ID="GridViewSpecial" runat="server" AutoGenerateColumns="false" DataKeyNames="id" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="id" HeaderText="编号" />
            <asp:BoundField DataField="specialty" HeaderText="专业名称" />
            <asp:HyperLinkField HeaderText="编辑" Text="编辑" DataNavigateUrlFields="id" DataNavigateUrlFormatString="specialmanager.aspx?action=edit&amp;id={0}" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
