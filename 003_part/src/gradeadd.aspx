<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="gradeAdd" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>录入成绩</h3>
    学号：<asp:TextBox ID="txtstudyNum" runat="server" ReadOnly="true"></asp:TextBox>
    <asp:GridView ID="GridViewCourse" runat="server" AutoGenerateColumns="false" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="id" HeaderText="编号" />
            <asp:BoundField DataField="termyear" HeaderText="学年" />
            <asp:BoundField DataField="termdate" HeaderText="学期" />
            <asp:BoundField DataField="classcourseid" HeaderText="课程编号" />
            <asp:BoundField DataField="course" HeaderText="课程" />
            <asp:TemplateField HeaderText="成绩"><ItemTemplate><asp:TextBox ID="txtGrade" runat="server" Width="50" Text='<%# Eval("grade") %>'></asp:TextBox>
                <asp:RequiredFieldValidator ID="rfvGrade" runat="server" ControlToValidate="txtGrade" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:CompareValidator ID="cvGrade" runat="server" ControlToValidate="txtGrade" Operator="DataTypeCheck" Type="Integer" ErrorMessage="*"></asp:CompareValidator></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
    <asp:Button ID="btnsave" runat="server" Text="保存" />
    <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label>
</asp:Content>
