<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="Quotation" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/enquiry.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Enquiries floated</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
            <asp:Panel ID="pnlFilter" runat="server">
                Library <asp:DropDownList ID="ddlFilterLibNo" runat="server" />
                Enquiry no <asp:DropDownList ID="ddlEnquiryNo" runat="server" />
                Contractor <asp:DropDownList ID="ddlFilterContractor" runat="server" />
                From <asp:TextBox ID="txtFromDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Load" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Load" />
                <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" ValidationGroup="Load" />
                to <asp:TextBox ID="txtToDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Load" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Load" />
                <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" ValidationGroup="Load" />
                <asp:Button ID="imgBtnReset" runat="server" Text="Reset" CausesValidation="false" OnClientClick="this.form.reset(); return false;" />
            </asp:Panel>
            <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
            <asp:Panel ID="pnlAdd" runat="server">
                <div id="divGrid" runat="server">
                    <asp:Label ID="lblSetPosition" runat="server" />
                    <asp:GridView ID="gvEnquiry" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                        <Columns>
                            <asp:TemplateField HeaderText="Enquiry">
                                <ItemTemplate>
                                    <asp:Label ID="lblEnquiryId" runat="server" Text='<%# Eval("Enquiry_Id") %>' Visible="false" />
                                    <asp:Label ID="lblEnquiryNo" runat="server" Text='<%# Eval("Enquiry_No") %>' />
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="Enquiry_Date" HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}" />
                            <asp:TemplateField HeaderText="Contractor">
                                <ItemTemplate>
                                    <asp:HiddenField ID="hdfContractorId" runat="server" Value='<%# Eval("Contractor_Id") %>' />
                                    <asp:Label ID="lblContractorName" runat="server" Text='<%# Eval("Contractor_Name") %>' />
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Quotations">
                                <ItemTemplate>
                                    <asp:GridView ID="gvQuotation" runat="server" AutoGenerateColumns="false">
                                        <Columns>
                                            <asp:TemplateField HeaderText="Quotation">
                                                <ItemTemplate>
                                                    <asp:Label ID="lblQuotationid" runat="server" Text='<%# Eval("Quote_Id") %>' Visible="false" />
                                                    <asp:LinkButton ID="lnkQuotation" runat="server" Text='<%# Eval("Quote_No") %>' OnClick="LoadDrCrType" CausesValidation="false" />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                            <asp:BoundField DataField="Quote_Date" HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}" />
                                        </Columns>
                                    </asp:GridView>
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnkAddQuotation" runat="server" CommandName="AddQuotation" Text="Add quotation" CausesValidation="false" /></ItemTemplate></asp:TemplateField>
                        </Columns>
                        <EmptyDataTemplate>No floated enquiry found.</EmptyDataTemplate>
                    </asp:GridView>
                    <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
                </div>
            </asp:Panel>
            <asp:Panel ID="pnlFloatTo" runat="server">
                Enquiry <asp:Label ID="lblenquiryid1" runat="server" /> <asp:Label ID="lblenquiryNo" runat="server" Visible="false" />
                Contractor <asp:Label ID="lblContractor" runat="server" /> <asp:Label ID="lblContractorQuot" runat="server" Visible="false" />
                <asp:Label ID="lblLibQuot" runat="server" Visible="false" /> <asp:Label ID="lblQuotNo" runat="server" Visible="false" /> <asp:Label ID="lblQuotId" runat="server" Visible="false" />
                <asp:LinkButton ID="LinkButton1" runat="server" Text="Close" CausesValidation="false" />
                Quotation no <asp:TextBox ID="txtQuotationNo" runat="server" />
                Date <asp:TextBox ID="txtDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator5" runat="server" ControlToValidate="txtDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Save" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator6" runat="server" ControlToValidate="txtDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Save" />
                Valid till <asp:TextBox ID="txtValidtilldate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator7" runat="server" ControlToValidate="txtValidtilldate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Save" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator8" runat="server" ControlToValidate="txtValidtilldate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Save" />
                Advance % <asp:TextBox ID="txtAdvance" runat="server" Text="0" />
                Remark <asp:TextBox ID="txtRemarkDone" runat="server" />
                <asp:GridView ID="gvQuote" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                    <Columns>
                        <asp:TemplateField HeaderText="Labour">
                            <ItemTemplate>
                                <asp:Label ID="lblEnquiryDetail_id" runat="server" Text='<%# Eval("EnquiryDetail_id") %>' Visible="false" />
                                <asp:Label ID="lblQuotationDetaiId" runat="server" Text='<%# Eval("QuotationDetail_ID") %>' Visible="false" />
                                <asp:Label ID="lblRefID" runat="server" Text='<%# Eval("Ref_Id") %>' Visible="false" />
                                <asp:Label ID="lblLabourNo" runat="server" Text='<%# Eval("Labour_No") %>' Visible="false" />
                                <asp:Label ID="lblUnitNo" runat="server" Text='<%# Eval("Unit_No") %>' Visible="false" />
                                <%# Eval("Labour_Name") %>
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:TextBox ID="txtQty" runat="server" Text='<%# Eval("Qty") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:TextBox ID="txtrate" runat="server" Text='<%# Eval("Rate") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Discount"><ItemTemplate><asp:TextBox ID="txtDisc" runat="server" Text='<%# Eval("Discount") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Tax">
                            <ItemTemplate>
                                <asp:DropDownList ID="ddlTaxScheme" runat="server" />
                                <asp:HiddenField ID="hdSelectedTax" runat="server" Value='<%# Eval("TaxScheme_Id") %>' />
                                <asp:HiddenField ID="hdTotalTax" runat="server" Value='<%# Eval("Tax_Amount") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Retention"><ItemTemplate><asp:TextBox ID="txtretaintion" runat="server" Text='<%# Eval("Retaintion") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Payment schedule">
                            <ItemTemplate>
                                <asp:DropDownList ID="ddlPaymentSchedule" runat="server" />
                                <asp:HiddenField ID="hdSelectpayment" runat="server" Value='<%# Eval("PST_Id") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Specification"><ItemTemplate><asp:TextBox ID="txtSpecification" runat="server" Text='<%# Eval("Specification") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Remark"><ItemTemplate><asp:TextBox ID="txtRemark" runat="server" Text='<%# Eval("Remark") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Credit days"><ItemTemplate><asp:TextBox ID="txtCredit" runat="server" Text='<%# Eval("Credit_Days") %>' /></ItemTemplate></asp:TemplateField>
                    </Columns>
                </asp:GridView>
                <uc:Pager ID="GridViewPager1" runat="server" Visible="false" />
                <asp:Button ID="btnSaveQuotation" runat="server" Text="Save quotation" ValidationGroup="Save" />
            </asp:Panel>
            <asp:HiddenField ID="hdLibNo" runat="server" />
            <asp:HiddenField ID="hdProjNo" runat="server" />
            <asp:HiddenField ID="hdFilterContId" runat="server" />
            <asp:HiddenField ID="hdEnquiryNo" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
