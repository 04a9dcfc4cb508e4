<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Culture="en-GB" Inherits="AdvanceandDebitEntry" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
<script src="/Scripts/wc.js" type="text/javascript"></script>
<asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
<asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
<ContentTemplate>
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" Value="0" />
    <asp:HiddenField ID="hdWONo" runat="server" Value="0" />
    <asp:HiddenField ID="hdExecby" runat="server" Value="0" />
    <asp:Button ID="imgbtnBrowse" runat="server" Text="Browse" OnClientClick="window.location = 'AdvanceAndDebit.aspx'; return false;" />
    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Work order</asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        Contractor <asp:DropDownList ID="ddlContract" runat="server" />
        Work order <asp:DropDownList ID="ddlWONo" runat="server" />
        <span id="liExecutedby" runat="server" visible="false"><asp:Label ID="Lbl_ExecBy" runat="server" />
            <asp:DropDownList ID="ddlExecutedBy" runat="server" onchange="document.querySelector('[id$=hdExecby]').value = this.value" /></span>
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Show" />
        <asp:Button ID="ImgbtnReset" runat="server" Text="Reset" OnClientClick="return WCReset();" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" ExpandControlID="pnlAddHead" CollapseControlID="pnlAddHead" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrows1" runat="server" AlternateText="" /> Position</asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        <div id="detailView" runat="server">
            Labour amount <asp:Label ID="Lbl_WoLabAmt" runat="server" />
            Advance balance <asp:Label ID="Lbl_AdvBal" runat="server" />
            Maximum advance <asp:Label ID="Lbl_MaxAdv" runat="server" />
            Net retention <asp:Label ID="Lbl_NetRet" runat="server" />
            Billed (WO) <asp:Label ID="lbl_BilledAmount_wo" runat="server" />
            Paid (WO) <asp:Label ID="lbl_PaidAmount_wo" runat="server" />
            Balance (WO) <asp:Label ID="lbl_BalBillAmt_wo" runat="server" />
            Billed (RA bill) <asp:Label ID="lbl_BilledAmount_ra" runat="server" />
            Paid (RA bill) <asp:Label ID="lbl_PaidAmount_ra" runat="server" />
            Balance (RA bill) <asp:Label ID="lbl_BalBillAmt_ra" runat="server" />
        </div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderSummary" runat="server" TargetControlID="pnlSearch" ExpandControlID="pnlSearchHead" CollapseControlID="pnlSearchHead" />

    <asp:Panel ID="Panel1" runat="server"><asp:Image ID="Image1" runat="server" AlternateText="" /> Voucher</asp:Panel>
    <asp:Panel ID="Panel2" runat="server">
        <div id="Div1" runat="server">
            Type <asp:DropDownList ID="ddlFilter" runat="server" AutoPostBack="true">
                <asp:ListItem Value="0">--Select--</asp:ListItem>
                <asp:ListItem Value="1">Debit</asp:ListItem>
                <asp:ListItem Value="2">Credit</asp:ListItem>
                <asp:ListItem Value="3">Advance sanction</asp:ListItem>
                <asp:ListItem Value="4">Advance recovered</asp:ListItem>
                <asp:ListItem Value="5">Retention release</asp:ListItem>
                <asp:ListItem Value="6">Other securities</asp:ListItem>
                <asp:ListItem Value="7">Payment release advice</asp:ListItem>
                <asp:ListItem Value="13">Material advance</asp:ListItem>
                <asp:ListItem Value="16">Invoice</asp:ListItem>
            </asp:DropDownList>
            Debit/credit type <asp:DropDownList ID="ddlDebitCreditType" runat="server" />
            Amount <asp:TextBox ID="Txt_Amt" runat="server" />
            Date <asp:TextBox ID="txtDate" runat="server" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtDate" EnableClientScript="false" Display="Dynamic" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtDate" EnableClientScript="false" Display="Dynamic" ValidationExpression=".{0,10}" ErrorMessage="Invalid date" />
            <span id="liBank" runat="server" visible="false">Bank <asp:DropDownList ID="ddlBank" runat="server" /></span>
            <span id="liRABill" runat="server" visible="false">RA bill <asp:DropDownList ID="ddlRabill" runat="server" AutoPostBack="true" /></span>
            <span id="liAdvance" runat="server" visible="false">Advance <asp:DropDownList ID="ddladvanceTaken" runat="server" /></span>
            <span id="liTaxScheme" runat="server" visible="false">Tax scheme <asp:DropDownList ID="ddlTaxScheme" runat="server" /></span>
            <span id="liTotalTax" runat="server" visible="false">Tax <asp:Label ID="lblTotalTax" runat="server" /><asp:HiddenField ID="hdTotaltax" runat="server" /></span>
            <span id="liSacCode" runat="server" visible="false">SAC code <asp:TextBox ID="txtSacCode" runat="server" /></span>
            <span id="listate" runat="server" visible="false">State <asp:DropDownList ID="ddlstate" runat="server" /></span>
            Narration <asp:TextBox ID="Txt_Nar" runat="server" />
            Remark <asp:TextBox ID="Txt_Remark" runat="server" />
            <asp:Button ID="imgbtnSave" runat="server" Text="Save" />
            <asp:Button ID="imgbtnNew" runat="server" Text="New" />
        </div>
        <div id="divAdvanceDebitBrowse" runat="server"></div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderEntry" runat="server" TargetControlID="Panel2" ExpandControlID="Panel1" CollapseControlID="Panel1" />
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
</ContentTemplate>
</asp:UpdatePanel>
</asp:Content>
