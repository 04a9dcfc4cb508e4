<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Culture="en-GB" Inherits="AdvanceAndDebit" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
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
    <asp:HiddenField ID="hdCriteria" runat="server" Value="0" />
    <asp:HiddenField ID="hdDrCr" runat="server" Value="0" />
    <asp:HiddenField ID="hdStatus" runat="server" Value="0" />
    <asp:HiddenField ID="hdGUID" runat="server" />
    <asp:Button ID="imgbtnNew" runat="server" Text="New" OnClientClick="window.location = 'advanceanddebitentry.aspx'; return false;" />
    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Advances, Debits and Credits</asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        Contractor <asp:DropDownList ID="ddlContract" runat="server" />
        Work order <asp:DropDownList ID="ddlWONo" runat="server" />
        Voucher type <asp:DropDownList ID="ddlFilter" runat="server" onchange="AdvanceAndDebitDrCr(this.value)">
            <asp:ListItem Value="0">All</asp:ListItem>
            <asp:ListItem Value="1">Debit Note</asp:ListItem>
            <asp:ListItem Value="2">Credit Note</asp:ListItem>
            <asp:ListItem Value="3">Advance</asp:ListItem>
            <asp:ListItem Value="4">Advance Recovered</asp:ListItem>
            <asp:ListItem Value="5">Retention Release</asp:ListItem>
            <asp:ListItem Value="6">Other Securities</asp:ListItem>
            <asp:ListItem Value="7">Payment Release Advice</asp:ListItem>
            <asp:ListItem Value="13">Material Advance</asp:ListItem>
            <asp:ListItem Value="16">Contractor Invoice</asp:ListItem>
        </asp:DropDownList>
        Debit/credit type <asp:DropDownList ID="ddlDebitCreditType" runat="server" />
        Status <asp:DropDownList ID="ddlApprovalStatus" runat="server" onchange="document.querySelector('[id$=hdStatus]').value = this.value">
            <asp:ListItem Value="0">All</asp:ListItem>
            <asp:ListItem Value="1">Approved</asp:ListItem>
            <asp:ListItem Value="2">Pending</asp:ListItem>
            <asp:ListItem Value="3">Deleted</asp:ListItem>
        </asp:DropDownList>
        From <asp:TextBox ID="txtFromDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" EnableClientScript="false" Display="Dynamic" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" EnableClientScript="false" Display="Dynamic" ValidationExpression=".{0,10}" ErrorMessage="Invalid date" />
        To <asp:TextBox ID="txtToDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" ValidationExpression=".{0,10}" ErrorMessage="Invalid date" />
        <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" Operator="DataTypeCheck" Type="String" ErrorMessage="Invalid date range" />
        <asp:CheckBox ID="chkUnbilledOnly" runat="server" Text="Unbilled only" />
        <asp:CheckBox ID="chkNormalOnly" runat="server" Text="Not deleted only" />
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Show" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" OnClientClick="return WCReset();" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" ExpandControlID="pnlAddHead" CollapseControlID="pnlAddHead" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrows1" runat="server" AlternateText="" /> Vouchers</asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        <asp:Button ID="btnUpdateStatus" runat="server" Text="Approve" />
        <asp:Button ID="btnDelete" runat="server" Text="Delete" />
        <span id="iBtnPrint" runat="server"></span>
        <asp:Button ID="btnPrint" runat="server" Text="Print" OnClientClick="return AdvanceAndDebitPrint();" />
        <span id="iBtnExcel" runat="server"></span>
        <asp:Button ID="btnExcel" runat="server" Text="Excel" OnClientClick="AdvanceAndDebitExcel(); return false;" />
        <uc:Pager ID="GridViewPager" runat="server" />
        <div id="divAdvanceDebitBrowse" runat="server">
            <asp:GridView ID="gvAdvAndDbtBrowse" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" EmptyDataText="No voucher found.">
                <Columns>
                    <asp:TemplateField HeaderText="">
                        <ItemTemplate>
                            <asp:CheckBox ID="cbSelect" runat="server" />
                            <asp:Label ID="lblcvoucher_Id" runat="server" Text='<%# Eval("CVoucher_Id") %>' Visible="false" />
                            <asp:Label ID="lblCVoucher_Type" runat="server" Text='<%# Eval("CVoucher_Type") %>' Visible="false" />
                            <asp:Label ID="lblIsApproved" runat="server" Text='<%# Eval("Is_Approved") %>' Visible="false" />
                            <asp:Label ID="lblStatus" runat="server" Text='<%# Eval("Status") %>' Visible="false" />
                            <asp:HiddenField ID="hdfTaskNo" runat="server" Value='<%# Eval("Task_No") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Error">
                        <ItemTemplate><asp:Label ID="lblError" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="CVoucher_TypeName" HeaderText="Type" />
                    <asp:BoundField DataField="CVoucher_No" HeaderText="Voucher No" />
                    <asp:BoundField DataField="CVoucher_Date" HeaderText="Date" />
                    <asp:BoundField DataField="contnm" HeaderText="Contractor" />
                    <asp:BoundField DataField="WO_SrNo" HeaderText="WO No" />
                    <asp:BoundField DataField="DrCr_Type" HeaderText="Debit/credit type" />
                    <asp:TemplateField HeaderText="Amount">
                        <ItemTemplate><asp:Label ID="lblAmt" runat="server" Text='<%# Eval("Amount") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Narration" HeaderText="Narration" />
                    <asp:TemplateField HeaderText="Approval">
                        <ItemTemplate><asp:Label ID="lblIsApprovedName" runat="server" Text='<%# Eval("IsApprovedName") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Status">
                        <ItemTemplate><asp:Label ID="lblstatusName" runat="server" Text='<%# Eval("StatusName") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Approved by">
                        <ItemTemplate><asp:Label ID="lblAppBy" runat="server" Text='<%# Eval("Approved_By") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Approved on">
                        <ItemTemplate><asp:Label ID="lblAppDate" runat="server" Text='<%# Eval("Approved_Date") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Accounts voucher">
                        <ItemTemplate><asp:Label ID="lblAccVNo" runat="server" Text='<%# Eval("Acc_VNo") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Voucher">
                        <ItemTemplate><asp:Label ID="lblAdvVNo" runat="server" Text='<%# Eval("AdvVNo") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Print">
                        <ItemTemplate><asp:Button ID="btnPrintDebit" runat="server" Text="Print" OnClick="btnPrintDebit_Click" /></ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </div>
        <div id="detailView" runat="server"></div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderResult" runat="server" TargetControlID="pnlSearch" ExpandControlID="pnlSearchHead" CollapseControlID="pnlSearchHead" />
    <uc:SearchModalPopup ID="SearchModalPopup1" runat="server" />
</ContentTemplate>
<Triggers><asp:PostBackTrigger ControlID="btnUpdateStatus" /><asp:PostBackTrigger ControlID="btnDelete" /></Triggers>
</asp:UpdatePanel>
</asp:Content>
