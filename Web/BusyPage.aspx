<%@ Page Language="VB" MasterPageFile="~/waterdrop.master" AutoEventWireup="false" Inherits="BusyPage" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <p><asp:Label ID="lblErrorMsgPart1" runat="server" Text="The server could not complete the request." /></p>
    <p><asp:Label ID="lbllblErrorMessge" runat="server" /></p>
    <p><asp:Label ID="lblLogTime" runat="server" /></p>
    <p><asp:LinkButton ID="lbtnLoginAgain" runat="server" Text="Log in again" /></p>
</asp:Content>
