<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="QuotationComparisonBrowse" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/enquiry.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Quotation comparisons</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
            <asp:Panel ID="pnlFilter" runat="server">
                Library <asp:DropDownList ID="ddlFilterLibNo" runat="server" />
                Project <asp:DropDownList ID="ddlProject" runat="server" />
                Contractor <asp:DropDownList ID="ddlFilterContractor" runat="server" />
                Labour category <asp:DropDownList ID="ddlLabourCategory" runat="server" />
                Labour <asp:DropDownList ID="ddlLabour" runat="server" />
                Comparison no <asp:DropDownList ID="ddlCompareId" runat="server" />
                From <asp:TextBox ID="txtFromDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" />
                to <asp:TextBox ID="txtToDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
                <input type="button" value="Print" onclick="return QuotationComparisonBrowsePrint();" />
                <asp:Button ID="imgBtnReset" runat="server" Text="Reset" CausesValidation="false" OnClientClick="this.form.reset(); return false;" />
            </asp:Panel>
            <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Comparisons
                <asp:Button ID="btnApprove" runat="server" Text="Approve" CausesValidation="false" />
            </asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
            <asp:Panel ID="pnlAdd" runat="server">
                <div id="divGrid" runat="server">
                    <asp:GridView ID="gvCompareHeader" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                        <Columns>
                            <asp:TemplateField HeaderText="Comparison no"><ItemTemplate><asp:Label ID="lblQuotComp_Id" runat="server" Text='<%# Eval("QuotComp_Id") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:BoundField DataField="Compare_date" HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}" />
                            <asp:BoundField DataField="Projnm" HeaderText="Project" />
                            <asp:BoundField DataField="Remark" HeaderText="Remark" />
                            <asp:TemplateField HeaderText="Lines">
                                <ItemTemplate>
                                    <asp:GridView ID="gvCompareDetail" runat="server" AutoGenerateColumns="false">
                                        <Columns>
                                            <asp:TemplateField>
                                                <ItemTemplate>
                                                    <asp:CheckBox ID="chkSelect" runat="server" />
                                                    <asp:Label ID="lblCompareIdD" runat="server" Text='<%# Eval("QuotComp_Id") %>' Visible="false" />
                                                    <asp:Label ID="lblQuotCompDetailIDD" runat="server" Text='<%# Eval("QuotCompDetail_ID") %>' Visible="false" />
                                                    <asp:Label ID="lblStatusD" runat="server" Text='<%# Eval("Status") %>' Visible="false" />
                                                    <asp:Label ID="lblError" runat="server" />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                            <asp:BoundField DataField="ContNm" HeaderText="Contractor" />
                                            <asp:BoundField DataField="Labour_Name" HeaderText="Labour" />
                                            <asp:BoundField DataField="Quote_No" HeaderText="Quotation" />
                                            <asp:BoundField DataField="Comparison_Qty" HeaderText="Qty" />
                                            <asp:BoundField DataField="Rate" HeaderText="Rate" />
                                            <asp:TemplateField HeaderText="Status"><ItemTemplate><asp:Label ID="lblStatusDetails" runat="server" Text='<%# Eval("Status_Text") %>' /></ItemTemplate></asp:TemplateField>
                                            <asp:TemplateField HeaderText="Approved by"><ItemTemplate><asp:Label ID="lblApprovedBy" runat="server" Text='<%# Eval("Approved_By") %>' /></ItemTemplate></asp:TemplateField>
                                            <asp:TemplateField HeaderText="Approved on"><ItemTemplate><asp:Label ID="lblApprovedDate" runat="server" Text='<%# Eval("Approval_Date", "{0:dd/MM/yyyy}") %>' /></ItemTemplate></asp:TemplateField>
                                        </Columns>
                                    </asp:GridView>
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                        <EmptyDataTemplate>No comparison found.</EmptyDataTemplate>
                    </asp:GridView>
                    <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
                </div>
            </asp:Panel>
            <asp:HiddenField ID="hdLibNo" runat="server" />
            <asp:HiddenField ID="hdProjNo" runat="server" />
            <asp:HiddenField ID="hdFilterContId" runat="server" />
            <asp:HiddenField ID="hdLabourCategory" runat="server" />
            <asp:HiddenField ID="hdLabourid" runat="server" />
            <asp:HiddenField ID="hdCompareId" runat="server" />
            <asp:HiddenField ID="hdGuid" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
