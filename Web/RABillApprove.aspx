<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Culture="en-IN" Inherits="RABillApprove" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/FileAttachment.ascx" TagName="FileAttachment" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/rabills.js" type="text/javascript"></script>
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdWONO" runat="server" Value="0" />
    <asp:HiddenField ID="hdWONORABillNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdDocTypeID" runat="server" />
    <asp:HiddenField ID="hdGUID" runat="server" />
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpPaymentSchedule" runat="server"><ContentTemplate>
    <asp:HiddenField ID="hdRef" runat="server" />

    <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrow" runat="server" AlternateText="" /> RA Bill Approve</asp:Panel>
    <asp:Panel ID="pnlFilter" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        WO No <asp:DropDownList ID="ddlWONo" runat="server" />
        RA Bill <asp:DropDownList ID="ddlRABillNo" runat="server" />
        <asp:CheckBox ID="chkPending" runat="server" Text="Pending only" Checked="true" />
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Show" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlFilter" ExpandControlID="pnlFilterHead" CollapseControlID="pnlFilterHead" ImageControlID="imgArrow" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrow1" runat="server" AlternateText="" /> Work completions</asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        Date <asp:TextBox ID="txtDate" runat="server" ReadOnly="true" />
        Due date <asp:TextBox ID="txtDueDate" runat="server" ReadOnly="true" />
        <div id="divGrid1" runat="server">
            <asp:GridView ID="gvRABillBrowse" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:TemplateField HeaderText="WC Id"><ItemTemplate><asp:Label ID="lblWcID" runat="server" Text='<%# Eval("WC_Id") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:BoundField HeaderText="WO No" DataField="WO_SrNo" />
                    <asp:BoundField HeaderText="Task" DataField="tasknm" />
                    <asp:BoundField HeaderText="Labour" DataField="Labour_Name" />
                    <asp:BoundField HeaderText="Stage" DataField="PS_Description" />
                    <asp:BoundField HeaderText="Stage %" DataField="Ps_Percent" />
                    <asp:BoundField HeaderText="Rate" DataField="Rate" />
                    <asp:BoundField HeaderText="Prev qty" DataField="PQTY" />
                    <asp:BoundField HeaderText="Prev amount" DataField="PAmt" />
                    <asp:BoundField HeaderText="Qty" DataField="Qty_completed" />
                    <asp:BoundField HeaderText="Amount" DataField="WCAMT" />
                    <asp:BoundField HeaderText="Retention" DataField="WCRET" />
                    <asp:BoundField HeaderText="WCT" DataField="WCWCT" />
                    <asp:BoundField HeaderText="Service tax" DataField="WCSTAX" />
                    <asp:TemplateField HeaderText="Tax"><ItemTemplate><asp:Label ID="lblTotalTaxP" runat="server" Text='<%# Eval("Total_Tax") %>' />
                        <table id="tbldetailsTax" runat="server"></table></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Net"><ItemTemplate><asp:Label ID="Label9" runat="server" Text='<%# Eval("WCNETAMT") %>' /></ItemTemplate></asp:TemplateField>
                </Columns>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" />
        </div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderResult" runat="server" TargetControlID="pnlSearch" />

    <asp:Panel ID="pnlApproveHead" runat="server"><asp:Image ID="Image1" runat="server" AlternateText="" /> <span id="lblUpdateStatus" runat="server">Approve</span></asp:Panel>
    <asp:Panel ID="pnlApproveContent" runat="server">
        Total <asp:TextBox ID="txtTotalAmount" runat="server" />
        Material composite <asp:TextBox ID="txtMaterialComposite" runat="server" />
        Credit <asp:TextBox ID="txtCredit" runat="server" />
        Debit <asp:TextBox ID="txtDebit" runat="server" />
        Advance recovery <asp:TextBox ID="txtAdvRec" runat="server" />
        Retention <asp:TextBox ID="txtRetentino" runat="server" />
        WCT <asp:TextBox ID="txtVAT" runat="server" />
        Others <asp:TextBox ID="txtOthers" runat="server" />
        Service tax <asp:TextBox ID="txtSTax" runat="server" />
        Service tax (receiver) <asp:TextBox ID="txtSTaxReceiver" runat="server" />
        Less WCT TDS <asp:TextBox ID="txtLessWctTds" runat="server" />
        Less TDS <asp:TextBox ID="txtLessTDS" runat="server" />
        Provider tax <asp:TextBox ID="txtPTax" runat="server" />
        Receiver tax <asp:TextBox ID="txtRTax" runat="server" />
        Material bill credit <asp:TextBox ID="txtMaterialBillCredit" runat="server" />
        Net <asp:TextBox ID="txtNetAmount" runat="server" />
        Status <asp:Label ID="lblStatus" runat="server" /><asp:HiddenField ID="hdfStatus" runat="server" />
        Remarks <asp:TextBox ID="txtRemarks" runat="server" TextMode="MultiLine" />
        <asp:Button ID="btnApprove" runat="server" Text="Approve" />
        <asp:Button ID="btnAttachment" runat="server" Text="Attachments" OnClientClick="return false;" />
        <uc:FileAttachment ID="FileAttachment1" runat="server" RefField="hdWONORABillNo" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderUpdateStatus" runat="server" TargetControlID="pnlApproveContent" />
    </ContentTemplate></asp:UpdatePanel>
</asp:Content>
