<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="ClassCourseView" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>班级课程</h3>
    <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
    <asp:DropDownList ID="ddlspecial" runat="server" AutoPostBack="true"></asp:DropDownList>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
        <asp:DropDownList ID="ddlgrade" runat="server" AutoPostBack="true" OnSelectedIndexChanged="ddlgrade_SelectedIndexChanged"></asp:DropDownList>
    </ContentTemplate></asp:UpdatePanel>
    <asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate>
        <asp:DropDownList ID="ddlclass" runat="server"></asp:DropDownList>
    </ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label>
    <asp:Button ID="btnSearch" runat="server" Text="查询" />
    <asp:GridView ID="GridViewCourses" runat="server" AutoGenerateColumns="false" DataKeyNames="id" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="course" HeaderText="课程" />
            <asp:BoundField DataField="termyear" HeaderText="学年" />
            <asp:BoundField DataField="termdate" HeaderText="学期" />
            <asp:BoundField DataField="teacher" HeaderText="任课教师" />
            <asp:BoundField DataField="telphone" HeaderText="联系电话" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
