<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="WBSTreePopup.ascx.vb" Inherits="WBSTreePopup" %>
<%@ Register Src="~/UserControls/UCSyroTecTreeview.ascx" TagName="UCSyroTecTreeview" TagPrefix="uc" %>
<asp:Panel ID="pnlWBSTree" runat="server" Visible="false" CssClass="popup">
    <asp:LinkButton ID="lnkClose" runat="server" Text="Close" CausesValidation="false" />
    <uc:UCSyroTecTreeview ID="tvWBS" runat="server" />
</asp:Panel>
