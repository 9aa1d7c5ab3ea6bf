<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="courseview" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>科目管理</h3>
    科目：<asp:TextBox ID="txtCourse" runat="server"></asp:TextBox>
    <asp:Button ID="btnSave" runat="server" Text="保存" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtCourse" ErrorMessage="*"></asp:RequiredFieldValidator>
    <asp:GridView ID="GridViewCourses" runat="server" AutoGenerateColumns="false" DataKeyNames="id" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="id" HeaderText="编号" />
            <asp:BoundField DataField="course" HeaderText="科目" />
            <asp:HyperLinkField HeaderText="编辑" Text="编辑" DataNavigateUrlFields="id" DataNavigateUrlFormatString="courseview.aspx?action=edit&amp;id={0}" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
