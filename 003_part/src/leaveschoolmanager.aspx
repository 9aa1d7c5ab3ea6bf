<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="LeaveSchoolManager" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>请假记录</h3>
    <asp:GridView ID="GridViewUsers" runat="server" AutoGenerateColumns="false" DataKeyNames="id" CellPadding="4">
        <Columns>
            <asp:BoundField DataField="studynum" HeaderText="学号" />
            <asp:BoundField DataField="name" HeaderText="姓名" />
            <asp:BoundField DataField="starttime" HeaderText="开始日期" />
            <asp:BoundField DataField="endtime" HeaderText="结束日期" />
            <asp:BoundField DataField="reason" HeaderText="请假原因" />
            <asp:TemplateField HeaderText="删除"><ItemTemplate><asp:LinkButton ID="btnDelete" runat="server" CommandName="del" CausesValidation="false" Text="删除"></asp:LinkButton></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Content>
