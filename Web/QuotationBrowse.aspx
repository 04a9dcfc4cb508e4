<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="QuotationBrowse" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/enquiry.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Quotations</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
            <asp:Panel ID="pnlFilter" runat="server">
                Library <asp:DropDownList ID="ddlFilterLibNo" runat="server" />
                <asp:RequiredFieldValidator ID="validationlibrary" runat="server" ControlToValidate="ddlFilterLibNo" ErrorMessage="Select a library" Display="Dynamic" ValidationGroup="Library" />
                Enquiry no <asp:DropDownList ID="ddlEnquiryNo" runat="server" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="ddlEnquiryNo" ErrorMessage="Select an enquiry" Display="Dynamic" ValidationGroup="Library" />
                Contractor <asp:DropDownList ID="ddlFilterContractor" runat="server" />
                Labour category <asp:DropDownList ID="ddlLabourCat" runat="server" />
                Labour <asp:DropDownList ID="ddlLabour" runat="server" />
                From <asp:TextBox ID="txtFromDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" />
                to <asp:TextBox ID="txtToDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
            </asp:Panel>
            <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> <asp:Label ID="lblRateListName" runat="server" />
                <asp:Button ID="imgbtnExportToExcel" runat="server" Text="Export to Excel" CausesValidation="false" />
            </asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
            <asp:Panel ID="pnlAdd" runat="server">
                <div id="divGrid" runat="server">
                    <asp:GridView ID="gvQuotation" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                        <Columns>
                            <asp:TemplateField HeaderText="Quotation">
                                <ItemTemplate>
                                    <asp:Label ID="lblQuotationid" runat="server" Text='<%# Eval("Quote_Id") %>' Visible="false" />
                                    <asp:Label ID="lblRefid" runat="server" Text='<%# Eval("Ref_Id") %>' Visible="false" />
                                    <%# Eval("Quote_No") %>
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="Quote_Date" HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}" />
                            <asp:BoundField DataField="ContNm" HeaderText="Contractor" />
                            <asp:BoundField DataField="Enquiry_No" HeaderText="Enquiry" />
                            <asp:BoundField DataField="Remark" HeaderText="Remark" />
                            <asp:BoundField DataField="Amount" HeaderText="Amount" />
                            <asp:TemplateField HeaderText="Lines">
                                <ItemTemplate>
                                    <asp:GridView ID="gvQuote" runat="server" AutoGenerateColumns="false">
                                        <Columns>
                                            <asp:BoundField DataField="Labour_Name" HeaderText="Labour" />
                                            <asp:BoundField DataField="Qty" HeaderText="Qty" />
                                            <asp:BoundField DataField="Rate" HeaderText="Rate" />
                                            <asp:BoundField DataField="Discount" HeaderText="Discount" />
                                            <asp:BoundField DataField="Tax_Scheme_Name" HeaderText="Tax scheme" />
                                            <asp:BoundField DataField="Tax_Amount" HeaderText="Tax" />
                                            <asp:BoundField DataField="T_Name" HeaderText="Payment schedule" />
                                            <asp:BoundField DataField="Specification" HeaderText="Specification" />
                                            <asp:BoundField DataField="Credit_Days" HeaderText="Credit days" />
                                            <asp:BoundField DataField="Amount" HeaderText="Amount" />
                                        </Columns>
                                    </asp:GridView>
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                        <EmptyDataTemplate>No quotation found.</EmptyDataTemplate>
                    </asp:GridView>
                    <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
                </div>
            </asp:Panel>
            <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
            <asp:HiddenField ID="hdEnquiryNo" runat="server" Value="0" />
            <asp:HiddenField ID="hdLabourCategory" runat="server" Value="0" />
            <asp:HiddenField ID="hdFilterContId" runat="server" Value="0" />
            <asp:HiddenField ID="hdLabourid" runat="server" />
        </ContentTemplate>
        <Triggers><asp:PostBackTrigger ControlID="imgbtnExportToExcel" /></Triggers>
    </asp:UpdatePanel>
</asp:Content>
