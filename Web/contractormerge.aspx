<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="ContractorMerge" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <asp:HiddenField ID="hdfContractorTobeMerge" runat="server" />
    <asp:HiddenField ID="hdfContractorMergeInto" runat="server" />
    <asp:HiddenField ID="hdfUserName" runat="server" />
    <asp:HiddenField ID="hdfCompName" runat="server" />
    <asp:Panel ID="pnlAddHead" runat="server">Merge contractors</asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" ExpandControlID="pnlAddHead" CollapseControlID="pnlAddHead" />
    <asp:Panel ID="pnlAdd" runat="server">
        Contractor to be merged <asp:DropDownList ID="ddlContractorTobeMerge" runat="server" />
        Merge into <asp:DropDownList ID="ddlContractorMergeInto" runat="server" />
        <asp:Button ID="imgbtnMerge" runat="server" Text="Merge" OnClientClick="return MergeContractor();" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" />
    </asp:Panel>
</asp:Content>
