<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="InfoDetails" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:Label ID="Label1" runat="server" Text="测评项目："></asp:Label>
    <asp:DropDownList ID="ddlType" runat="server" AutoPostBack="true"></asp:DropDownList>
    <asp:Button ID="btnPrint" runat="server" Text="打印" />
    <br />
    <iframe id="detail" src="<%= myPage %>" width="100%" height="600" frameborder="0"></iframe>
</asp:Content>
