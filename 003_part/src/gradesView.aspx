<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="gradesView" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>班级成绩</h3>
    <asp:GridView ID="GridViewGrades" runat="server" AutoGenerateColumns="false" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="studynum" HeaderText="学号" />
            <asp:BoundField DataField="name" HeaderText="姓名" />
            <asp:BoundField DataField="avggrade" HeaderText="平均成绩" />
        </Columns>
    </asp:GridView>
</asp:Content>
