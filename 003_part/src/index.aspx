<%@ Page Language="C#" MasterPageFile="~/semovement.master" AutoEventWireup="false" Inherits="index" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>欢迎使用学生综合测评系统</h3>
    <p>请从左侧菜单选择功能。</p>
</asp:Content>
