<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="gradeview" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>学生成绩</h3>
    学生：<asp:DropDownList ID="ddlstudynum" runat="server"></asp:DropDownList>
    学年：<asp:TextBox ID="txtStart" runat="server" Width="60"></asp:TextBox>
    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtStart" ErrorMessage="*"></asp:RequiredFieldValidator>
    <asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="txtStart" Type="Integer" MinimumValue="1900" MaximumValue="2100" ErrorMessage="请输入四位年份"></asp:RangeValidator>
    学期：<asp:DropDownList ID="ddlTerm" runat="server"></asp:DropDownList>
    <asp:Button ID="btnSearch" runat="server" Text="查询" />
    <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label>
    <asp:GridView ID="GridViewGrades" runat="server" AutoGenerateColumns="false" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="studynum" HeaderText="学号" />
            <asp:BoundField DataField="name" HeaderText="姓名" />
            <asp:BoundField DataField="termyear" HeaderText="学年" />
            <asp:BoundField DataField="termdate" HeaderText="学期" />
            <asp:BoundField DataField="course" HeaderText="课程" />
            <asp:BoundField DataField="grade" HeaderText="成绩" />
        </Columns>
    </asp:GridView>
</asp:Content>
