<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="EnquiryBrowse" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/WBSTreePopup.ascx" TagName="WBSTreePopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/enquiry.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel2" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Enquiries</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
            <asp:Panel ID="pnlFilter" runat="server">
                Library <asp:DropDownList ID="ddlFilterLibNo" runat="server" />
                Project <asp:DropDownList ID="ddlProject" runat="server" />
                Contractor <asp:DropDownList ID="ddlFilterContractor" runat="server" />
                Labour category <asp:DropDownList ID="ddlLabourCategory" runat="server" />
                Labour <asp:DropDownList ID="ddlLabour" runat="server" />
                Status <asp:DropDownList ID="ddlStatus" runat="server">
                    <asp:ListItem Value="0">All</asp:ListItem>
                    <asp:ListItem Value="1">Not floated</asp:ListItem>
                    <asp:ListItem Value="2">Floated</asp:ListItem>
                </asp:DropDownList>
                Date of <asp:DropDownList ID="ddlSearchFor" runat="server">
                    <asp:ListItem Value="0">Enquiry</asp:ListItem>
                    <asp:ListItem Value="1">Due</asp:ListItem>
                    <asp:ListItem Value="2">Expiry</asp:ListItem>
                </asp:DropDownList>
                Enquiry no <asp:DropDownList ID="ddlEnquiryNo" runat="server" />
                <div id="divWbsFilter" runat="server">
                    WBS <asp:Label ID="lblWBSFilterInfo" runat="server" />
                    <asp:ImageButton ID="imgbtnWBSFilter" runat="server" AlternateText="WBS filter" ImageUrl="~/Images/search.png" CausesValidation="false" />
                </div>
                <uc:WBSTreePopup ID="WBSTreePopUp" runat="server" />
                From <asp:TextBox ID="txtFromDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" />
                to <asp:TextBox ID="txtToDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
                <asp:Button ID="imgBtnReset" runat="server" Text="Reset" CausesValidation="false" OnClientClick="this.form.reset(); return false;" />
            </asp:Panel>
        </ContentTemplate>
    </asp:UpdatePanel>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
            <asp:Panel ID="pnlAdd" runat="server">
                <div id="divGrid" runat="server">
                    <asp:GridView ID="gvEnquiry" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                        <Columns>
                            <asp:TemplateField HeaderText="Enquiry">
                                <ItemTemplate>
                                    <asp:Label ID="lblEnquiryId" runat="server" Text='<%# Eval("Enquiry_Id") %>' Visible="false" />
                                    <asp:Label ID="lblEnquiryNo" runat="server" Text='<%# Eval("Enquiry_No") %>' />
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="Enquiry_Date" HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}" />
                            <asp:BoundField DataField="Due_Date" HeaderText="Due" DataFormatString="{0:dd/MM/yyyy}" />
                            <asp:BoundField DataField="Expiry_Date" HeaderText="Expiry" DataFormatString="{0:dd/MM/yyyy}" />
                            <asp:BoundField DataField="Projnm" HeaderText="Project" />
                            <asp:BoundField DataField="Remark" HeaderText="Remark" />
                            <asp:TemplateField HeaderText="Labour">
                                <ItemTemplate>
                                    <asp:GridView ID="gvEnquiryrequisition" runat="server" AutoGenerateColumns="false">
                                        <Columns>
                                            <asp:BoundField DataField="Labour_Name" HeaderText="Labour" />
                                            <asp:BoundField DataField="Qty" HeaderText="Qty" />
                                            <asp:BoundField DataField="Specifications" HeaderText="Specification" />
                                        </Columns>
                                    </asp:GridView>
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="Float_Count" HeaderText="Floated to" />
                            <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnkFloat" runat="server" CommandName="Float" Text="Float" CausesValidation="false" /></ItemTemplate></asp:TemplateField>
                        </Columns>
                        <EmptyDataTemplate>No enquiry found.</EmptyDataTemplate>
                    </asp:GridView>
                    <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
                </div>
            </asp:Panel>
            <asp:HyperLink ID="HiddenModalSearchPopupLink11" runat="server" NavigateUrl="#" />
            <ajaxToolkit:ModalPopupExtender ID="modelPopWorkOrderList" runat="server" TargetControlID="HiddenModalSearchPopupLink11" PopupControlID="pnlFloatTo" CancelControlID="LinkButton1" />
            <asp:Panel ID="pnlFloatTo" runat="server">
                Float enquiry <asp:Label ID="hdfilterEnquiryNo" runat="server" /> <asp:Label ID="hdfilterEnquiryId" runat="server" Style="display:none" />
                <asp:LinkButton ID="LinkButton1" runat="server" Text="Close" CausesValidation="false" />
                Labour category <asp:DropDownList ID="ddlLabourCat" runat="server" />
                Contractor <asp:DropDownList ID="ddlContractorname" runat="server" />
                <asp:Button ID="floatbtnserach" runat="server" Text="Search" CausesValidation="false" />
                <asp:Button ID="imagebuttonPrint" runat="server" Text="Print" CausesValidation="false" OnClientClick="return EnquiryFloatPrint();" />
                <asp:GridView ID="gvfloat" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                    <Columns>
                        <asp:TemplateField><ItemTemplate><asp:CheckBox ID="chkListContractor" runat="server" /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Contractor">
                            <ItemTemplate>
                                <asp:Label ID="lblContractorNo" runat="server" Text='<%# Eval("Contractor_Id") %>' Style="display:none" />
                                <%# Eval("Contractor_Name") %>
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:BoundField DataField="Mobile" HeaderText="Mobile" />
                        <asp:BoundField DataField="Email" HeaderText="Email" />
                        <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnkAddQuotation" runat="server" CommandName="AddQuote" Text="Add quotation" CausesValidation="false" /></ItemTemplate></asp:TemplateField>
                    </Columns>
                    <EmptyDataTemplate>No contractor found.</EmptyDataTemplate>
                </asp:GridView>
                <uc:Pager ID="GridViewPager1" runat="server" Visible="false" />
                <asp:Button ID="btnSaveFloatHistory" runat="server" Text="Float" CausesValidation="false" />
            </asp:Panel>
            <asp:HiddenField ID="hdLibNo" runat="server" />
            <asp:HiddenField ID="hdProjNo" runat="server" />
            <asp:HiddenField ID="hdFilterContId" runat="server" />
            <asp:HiddenField ID="hdLabourCategory" runat="server" />
            <asp:HiddenField ID="hdLabourid" runat="server" />
            <asp:HiddenField ID="hdStatus" runat="server" />
            <asp:HiddenField ID="hdSearchFor" runat="server" />
            <asp:HiddenField ID="hdEnquiryNo" runat="server" Value="0" />
            <asp:HiddenField ID="hdLabourCategoryfloat" runat="server" />
            <asp:HiddenField ID="hdContractorFloat" runat="server" />
            <asp:HiddenField ID="hdContractorType" runat="server" />
            <asp:HiddenField ID="hdGuid" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
