<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="EnquiryGeneration" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/WBSTreePopup.ascx" TagName="WBSTreePopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/enquiry.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel2" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Labour requirement</asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
            <asp:Panel ID="pnlFilter" runat="server">
                Project <asp:DropDownList ID="ddlProject" runat="server" />
                Labour category <asp:DropDownList ID="ddlLabourCategory" runat="server" />
                <div id="divWbsFilter" runat="server">
                    WBS <asp:Label ID="lblWBSFilterInfo" runat="server" />
                    <asp:ImageButton ID="imgbtnWBSFilter" runat="server" AlternateText="WBS filter" ImageUrl="~/Images/search.png" CausesValidation="false" />
                </div>
                <uc:WBSTreePopup ID="WBSTreePopUp" runat="server" />
                Requisition from <asp:TextBox ID="txtFromDateRequisition" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator7" runat="server" ControlToValidate="txtFromDateRequisition" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator8" runat="server" ControlToValidate="txtFromDateRequisition" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                to <asp:TextBox ID="txtToDateRequisition" runat="server" />
                <asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="txtToDateRequisition" ControlToCompare="txtFromDateRequisition" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator13" runat="server" ControlToValidate="txtToDateRequisition" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator14" runat="server" ControlToValidate="txtToDateRequisition" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:CheckBox ID="chkApplyRequireDate" runat="server" Text="Requirement dates" Checked="true" />
                Requirement from <asp:TextBox ID="txtFromDateRequirement" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDateRequirement" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDateRequirement" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDateRequirement" ControlToCompare="txtFromDateRequirement" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" />
                to <asp:TextBox ID="txtToDateRequirement" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDateRequirement" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDateRequirement" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
                <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
                <asp:Button ID="imgBtnReset" runat="server" Text="Reset" CausesValidation="false" OnClientClick="this.form.reset(); return false;" />
            </asp:Panel>
        </ContentTemplate>
    </asp:UpdatePanel>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Enquiry <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
            <asp:Panel ID="pnlAdd" runat="server">
                Enquiry no <asp:TextBox ID="txtEnquiryNo" runat="server" /> <asp:Label ID="lblEnquiryId" runat="server" Text="0" />
                Date <asp:TextBox ID="txtEnqDAte" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator5" runat="server" ControlToValidate="txtEnqDAte" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Save" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator6" runat="server" ControlToValidate="txtEnqDAte" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Save" />
                Due <asp:TextBox ID="txtDueDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator9" runat="server" ControlToValidate="txtDueDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Save" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator10" runat="server" ControlToValidate="txtDueDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Save" />
                Expiry <asp:TextBox ID="txtExpiryDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator11" runat="server" ControlToValidate="txtExpiryDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" ValidationGroup="Save" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator12" runat="server" ControlToValidate="txtExpiryDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" ValidationGroup="Save" />
                Remark <asp:TextBox ID="txtRemarkDone" runat="server" />
            </asp:Panel>
            <div id="divGrid" runat="server">
                <asp:GridView ID="gvEnquiry" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                    <Columns>
                        <asp:TemplateField><ItemTemplate><asp:CheckBox ID="chkSelect" runat="server" /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Labour">
                            <ItemTemplate>
                                <asp:Label ID="lblLabourId" runat="server" Text='<%# Eval("Labour_no") %>' />
                                <asp:Label ID="lblLabourName" runat="server" Text='<%# Eval("Labour_Name") %>' />
                                <asp:Label ID="EnquiryDetail_Id" runat="server" Text='<%# Eval("EnquiryDetail_Id") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Specification"><ItemTemplate><asp:Label ID="lblSpecification" runat="server" Text='<%# Eval("Specification") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Requirement">
                            <ItemTemplate>
                                <asp:GridView ID="gvEnquiryrequirement" runat="server" AutoGenerateColumns="false">
                                    <Columns>
                                        <asp:TemplateField HeaderText="Task"><ItemTemplate><asp:Label ID="lblTaskNoRequirement" runat="server" Text='<%# Eval("Task_No") %>' /> <%# Eval("Task_Name") %></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Qty"><ItemTemplate><%# Eval("Qty") %><asp:HiddenField ID="hdRequirementQty" runat="server" Value='<%# Eval("Qty") %>' /></ItemTemplate></asp:TemplateField>
                                    </Columns>
                                </asp:GridView>
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Requisition">
                            <ItemTemplate>
                                <asp:GridView ID="gvEnquiryrequisition" runat="server" AutoGenerateColumns="false">
                                    <Columns>
                                        <asp:TemplateField HeaderText="Requisition"><ItemTemplate><asp:Label ID="lblRequisitionId" runat="server" Text='<%# Eval("Requisition_Id") %>' /> <%# Eval("Requisition_Date", "{0:dd/MM/yyyy}") %></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Qty"><ItemTemplate><%# Eval("Qty") %><asp:HiddenField ID="hdRequisitionQty" runat="server" Value='<%# Eval("Qty") %>' /></ItemTemplate></asp:TemplateField>
                                    </Columns>
                                </asp:GridView>
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Extra qty"><ItemTemplate><asp:TextBox ID="txtextraqty" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Total">
                            <ItemTemplate>
                                <asp:Label ID="lblTot" runat="server" Text='<%# Eval("Total_Qty") %>' />
                                <asp:HiddenField ID="hdTotalId" runat="server" Value='<%# Eval("Total_Qty") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                    <EmptyDataTemplate>No labour requirement found.</EmptyDataTemplate>
                </asp:GridView>
                <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
            </div>
            <asp:Button ID="btnSaveEnquiry" runat="server" Text="Save enquiry" ValidationGroup="Save" />
            <asp:HiddenField ID="hdLibNo" runat="server" />
            <asp:HiddenField ID="hdProjNo" runat="server" />
            <asp:HiddenField ID="hdLabourCategory" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
