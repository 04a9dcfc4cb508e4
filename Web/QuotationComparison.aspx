<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="QuotationComparison" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/enquiry.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Quotation comparison</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
            <asp:Panel ID="pnlFilter" runat="server">
                Library <asp:DropDownList ID="ddlFilterLibNo" runat="server" />
                Project <asp:DropDownList ID="ddlProject" runat="server" />
                Enquiry no <asp:DropDownList ID="ddlEnquiryNo" runat="server" />
                Labour category <asp:DropDownList ID="ddlLabourCategory" runat="server" />
                From <asp:TextBox ID="txtFromDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Load" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Load" />
                <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" ValidationGroup="Load" />
                to <asp:TextBox ID="txtToDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Load" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Load" />
                Comparison no <asp:DropDownList ID="ddlQuotNo" runat="server" />
                <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" ValidationGroup="Load" />
            </asp:Panel>
            <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Quotations</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
            <asp:Panel ID="pnlAdd" runat="server">
                <div id="divGrid" runat="server">
                    <asp:GridView ID="gvQuote" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                        <Columns>
                            <asp:TemplateField HeaderText="Labour">
                                <ItemTemplate><asp:Label ID="lblLabourNo" runat="server" Text='<%# Eval("Labour_Id") %>' Visible="false" /><%# Eval("Labour_Name") %></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Quotations">
                                <ItemTemplate>
                                    <asp:GridView ID="gvQuotationContractor" runat="server" AutoGenerateColumns="false">
                                        <Columns>
                                            <asp:TemplateField><ItemTemplate><asp:CheckBox ID="chkSelect" runat="server" /></ItemTemplate></asp:TemplateField>
                                            <asp:TemplateField HeaderText="Quotation">
                                                <ItemTemplate>
                                                    <asp:Label ID="lblQuotId" runat="server" Text='<%# Eval("Quote_Id") %>' Visible="false" />
                                                    <asp:Label ID="lblQuotationDetail_ID" runat="server" Text='<%# Eval("QuotationDetail_ID") %>' Visible="false" />
                                                    <asp:LinkButton ID="lnkQuotation" runat="server" Text='<%# Eval("Quote_No") %>' OnClick="gvQuote_RowCommand" CausesValidation="false" />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                            <asp:BoundField DataField="ContNm" HeaderText="Contractor" />
                                            <asp:BoundField DataField="Qty" HeaderText="Qty" />
                                            <asp:BoundField DataField="Rate" HeaderText="Rate" />
                                            <asp:BoundField DataField="Amount" HeaderText="Amount" />
                                        </Columns>
                                    </asp:GridView>
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                        <EmptyDataTemplate>No quotation found.</EmptyDataTemplate>
                    </asp:GridView>
                    <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
                    <asp:Button ID="btnCompare" runat="server" Text="Compare" CausesValidation="false" />
                </div>
            </asp:Panel>
            <asp:Panel ID="pnlAddHead1" runat="server"><asp:Image ID="imgArrows4" runat="server" AlternateText="" /> Comparison</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender2" runat="server" TargetControlID="pnlAdd1" CollapseControlID="pnlAddHead1" ExpandControlID="pnlAddHead1" ImageControlID="imgArrows4" />
            <asp:Panel ID="pnlAdd1" runat="server">
                <div id="div1" runat="server">
                    Remark <asp:TextBox ID="txtRemarkDone" runat="server" />
                    <asp:GridView ID="gvComparison" runat="server" AutoGenerateColumns="false" ShowFooter="true">
                        <Columns>
                            <asp:TemplateField HeaderText="Labour"><ItemTemplate><%# Eval("Labour_Name") %></ItemTemplate><FooterTemplate><asp:Label ID="lblSubTitleFooter" runat="server" /></FooterTemplate></asp:TemplateField>
                            <asp:BoundField DataField="Unit_Name" HeaderText="Unit" />
                            <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty1" runat="server" Text='<%# Eval("Qty1") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblrate1" runat="server" Text='<%# Eval("Rate1") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Tax"><ItemTemplate><asp:Label ID="lblTaxAmount1" runat="server" Text='<%# Eval("TaxAmount1") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Net amount"><ItemTemplate><asp:Label ID="lblNetAmount1" runat="server" Text='<%# Eval("NetAmount1") %>' /></ItemTemplate><FooterTemplate><asp:Label ID="lblNETAmt1" runat="server" /></FooterTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty2" runat="server" Text='<%# Eval("Qty2") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblrate2" runat="server" Text='<%# Eval("Rate2") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Tax"><ItemTemplate><asp:Label ID="lblTaxAmount2" runat="server" Text='<%# Eval("TaxAmount2") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Net amount"><ItemTemplate><asp:Label ID="lblNetAmount2" runat="server" Text='<%# Eval("NetAmount2") %>' /></ItemTemplate><FooterTemplate><asp:Label ID="lblNETAmt2" runat="server" /></FooterTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty3" runat="server" Text='<%# Eval("Qty3") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblrate3" runat="server" Text='<%# Eval("Rate3") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Tax"><ItemTemplate><asp:Label ID="lblTaxAmount3" runat="server" Text='<%# Eval("TaxAmount3") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Net amount"><ItemTemplate><asp:Label ID="lblNetAmount3" runat="server" Text='<%# Eval("NetAmount3") %>' /></ItemTemplate><FooterTemplate><asp:Label ID="lblNETAmt3" runat="server" /></FooterTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty4" runat="server" Text='<%# Eval("Qty4") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblrate4" runat="server" Text='<%# Eval("Rate4") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Tax"><ItemTemplate><asp:Label ID="lblTaxAmount4" runat="server" Text='<%# Eval("TaxAmount4") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Net amount"><ItemTemplate><asp:Label ID="lblNetAmount4" runat="server" Text='<%# Eval("NetAmount4") %>' /></ItemTemplate><FooterTemplate><asp:Label ID="lblNETAmt4" runat="server" /></FooterTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty5" runat="server" Text='<%# Eval("Qty5") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblrate5" runat="server" Text='<%# Eval("Rate5") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Tax"><ItemTemplate><asp:Label ID="lblTaxAmount5" runat="server" Text='<%# Eval("TaxAmount5") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Net amount"><ItemTemplate><asp:Label ID="lblNetAmount5" runat="server" Text='<%# Eval("NetAmount5") %>' /></ItemTemplate><FooterTemplate><asp:Label ID="lblNETAmt5" runat="server" /></FooterTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty6" runat="server" Text='<%# Eval("Qty6") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblrate6" runat="server" Text='<%# Eval("Rate6") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Tax"><ItemTemplate><asp:Label ID="lblTaxAmount6" runat="server" Text='<%# Eval("TaxAmount6") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Net amount"><ItemTemplate><asp:Label ID="lblNetAmount6" runat="server" Text='<%# Eval("NetAmount6") %>' /></ItemTemplate><FooterTemplate><asp:Label ID="lblNETAmt6" runat="server" /></FooterTemplate></asp:TemplateField>
                            <asp:BoundField DataField="Est_Rate" HeaderText="Rate" />
                            <asp:BoundField DataField="Est_Amount" HeaderText="Amount" />
                        </Columns>
                    </asp:GridView>
                    <asp:Button ID="btnSave" runat="server" Text="Save" CausesValidation="false" />
                    <asp:Button ID="imagebtnPrint" runat="server" Text="Print" CausesValidation="false" OnClientClick="return QuotationComparisonPrint();" />
                </div>
            </asp:Panel>
            <asp:HiddenField ID="hdLibNo" runat="server" />
            <asp:HiddenField ID="hdProjNo" runat="server" />
            <asp:HiddenField ID="hdLabourCategory" runat="server" />
            <asp:HiddenField ID="hdEnquiryNo" runat="server" />
            <asp:HiddenField ID="hdQuotNo" runat="server" Value="0" />
            <asp:HiddenField ID="hdGuid" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
