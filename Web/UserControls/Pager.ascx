<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="Pager.ascx.vb" Inherits="Pager" %>
<div class="pager">
    <asp:LinkButton ID="lnkFirst" runat="server" CommandArgument="First" Text="First" CausesValidation="false" />
    <asp:LinkButton ID="lnkPrevious" runat="server" CommandArgument="Previous" Text="Previous" CausesValidation="false" />
    Page <asp:TextBox ID="txtPageNumber" runat="server" AutoPostBack="true" Columns="3" />
    <asp:Label ID="lblPageInfo" runat="server" />
    <asp:LinkButton ID="lnkNext" runat="server" CommandArgument="Next" Text="Next" CausesValidation="false" />
    <asp:LinkButton ID="lnkLast" runat="server" CommandArgument="Last" Text="Last" CausesValidation="false" />
    <asp:DropDownList ID="ddlPagerGridSize" runat="server" AutoPostBack="true">
        <asp:ListItem>10</asp:ListItem>
        <asp:ListItem>20</asp:ListItem>
        <asp:ListItem>50</asp:ListItem>
        <asp:ListItem>100</asp:ListItem>
    </asp:DropDownList>
</div>
