<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="AccountsLinkages" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" Value="0" />
    <asp:HiddenField ID="hdDebitAcc" runat="server" Value="0" />
    <asp:HiddenField ID="hdCreditAcc" runat="server" Value="0" />
    <asp:HiddenField ID="hdRetaintion" runat="server" Value="0" />
    <asp:HiddenField ID="hdWatAccount" runat="server" Value="0" />
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:Panel ID="pnlAddHead" runat="server">Account Linkages</asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" onchange="AccLinkProject();" />
        Contractor <asp:DropDownList ID="ddlContract" runat="server" onchange="AccLinkContractor();" />
        Debit Account <asp:DropDownList ID="DDLDebitAcc" runat="server" />
        Credit Account <asp:DropDownList ID="DDLCreditAcc" runat="server" />
        Retention Account <asp:DropDownList ID="DDLRetention" runat="server" />
        VAT/WCT Account <asp:DropDownList ID="DDLVATWCTAcc" runat="server" />
        <asp:Button ID="imgbtnSave" runat="server" Text="Save" OnClientClick="return AccLinkSave();" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" OnClientClick="location.href = location.href; return false;" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" ExpandControlID="pnlAddHead" CollapseControlID="pnlAddHead" />
</asp:Content>
