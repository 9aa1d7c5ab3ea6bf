<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="signIn" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>考勤</h3>
    <asp:MultiView ID="MultiView1" runat="server">
        <asp:View ID="View1" runat="server">
            学号：<asp:TextBox ID="txtstudynum" runat="server" ReadOnly="true"></asp:TextBox>
            学年：<asp:TextBox ID="txtStart" runat="server" Width="60"></asp:TextBox>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtStart" ErrorMessage="*"></asp:RequiredFieldValidator>
            <asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="txtStart" Type="Integer" MinimumValue="1900" MaximumValue="2100" ErrorMessage="请输入四位年份"></asp:RangeValidator>
            学期：<asp:DropDownList ID="ddlTerm" runat="server"></asp:DropDownList>
            <asp:Button ID="btnNext" runat="server" Text="下一步" />
            <asp:Label ID="Label1" runat="server" ForeColor="Red"></asp:Label>
        </asp:View>
        <asp:View ID="View2" runat="server">
            <asp:GridView ID="GridViewUsers" runat="server" AutoGenerateColumns="false" CellPadding="4">
                <Columns>
                    <asp:BoundField DataField="id" HeaderText="编号" />
                    <asp:BoundField DataField="signtype" HeaderText="考勤类型" />
                    <asp:BoundField DataField="signweek" HeaderText="周次" />
                    <asp:TemplateField HeaderText="分数"><ItemTemplate><asp:TextBox ID="txtmark" runat="server" Width="50" Text='<%# Eval("mark") %>'></asp:TextBox></ItemTemplate></asp:TemplateField>
                </Columns>
            </asp:GridView>
            <asp:Button ID="btnUp" runat="server" Text="上一步" CausesValidation="false" />
            <asp:Button ID="btnOk" runat="server" Text="保存" />
            <asp:Label ID="lblts" runat="server" ForeColor="Red"></asp:Label>
        </asp:View>
    </asp:MultiView>
</asp:Content>
