<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="StudentView" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>学生信息</h3>
    <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
    <table>
        <tr>
            <td><asp:Label ID="Label1" runat="server" Text="专业："></asp:Label></td>
            <td><asp:DropDownList ID="ddlspecial" runat="server" AutoPostBack="true"></asp:DropDownList></td>
            <td><asp:Label ID="Label2" runat="server" Text="年级："></asp:Label></td>
            <td><asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
                <asp:DropDownList ID="ddlgrade" runat="server" AutoPostBack="true"></asp:DropDownList>
            </ContentTemplate></asp:UpdatePanel></td>
            <td><asp:Label ID="Label3" runat="server" Text="班级："></asp:Label></td>
            <td><asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate>
                <asp:DropDownList ID="ddlclass" runat="server"></asp:DropDownList>
            </ContentTemplate></asp:UpdatePanel></td>
            <td><asp:Button ID="btnSearch" runat="server" Text="查询" /></td>
        </tr>
    </table>
    <asp:GridView ID="GridViewUsers" runat="server" AutoGenerateColumns="false" DataKeyNames="studynum" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="studynum" HeaderText="学号" />
            <asp:BoundField DataField="name" HeaderText="姓名" />
            <asp:BoundField DataField="classname" HeaderText="班级" />
            <asp:BoundField DataField="nation" HeaderText="民族" />
            <asp:HyperLinkField HeaderText="信息" Text="查看" DataNavigateUrlFields="studynum" DataNavigateUrlFormatString="studentadd.aspx?action=edit&amp;snum={0}" />
            <asp:HyperLinkField HeaderText="成绩" Text="录入成绩" DataNavigateUrlFields="studynum" DataNavigateUrlFormatString="gradeadd.aspx?snum={0}" />
            <asp:HyperLinkField HeaderText="考勤" Text="考勤" DataNavigateUrlFields="studynum" DataNavigateUrlFormatString="SignIn.aspx?snum={0}" />
            <asp:HyperLinkField HeaderText="查看考勤" Text="查看考勤" DataNavigateUrlFields="studynum" DataNavigateUrlFormatString="SignIn.aspx?snum={0}&amp;action=view" />
            <asp:HyperLinkField HeaderText="请假" Text="请假" DataNavigateUrlFields="studynum" DataNavigateUrlFormatString="leaveSchool.aspx?snum={0}" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
