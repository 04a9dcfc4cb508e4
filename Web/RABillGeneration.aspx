<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Culture="en-IN" Inherits="RABillGeneration" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/WBSTreePopup.ascx" TagName="WBSTreePopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/appimagegallery.ascx" TagName="AppImageGallery" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/FileAttachment.ascx" TagName="FileAttachment" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/rabills.js" type="text/javascript"></script>
    <asp:HiddenField ID="hidBal" runat="server" Value="0" />
    <asp:HiddenField ID="hidDebit" runat="server" Value="0" />
    <asp:HiddenField ID="hdWOtype" runat="server" Value="0" />
    <asp:HiddenField ID="TDSPER" runat="server" Value="0" />
    <asp:HiddenField ID="TDSAC" runat="server" Value="0" />
    <asp:HiddenField ID="WCTACNO" runat="server" Value="0" />
    <asp:HiddenField ID="WCTPER" runat="server" Value="0" />
    <asp:HiddenField ID="WCTONPER" runat="server" Value="0" />
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdWONo" runat="server" Value="0" />
    <asp:HiddenField ID="hdExeBy" runat="server" Value="0" />
    <asp:HiddenField ID="hdState" runat="server" Value="0" />
    <asp:HiddenField ID="hdbilltype" runat="server" Value="0" />
    <asp:HiddenField ID="hdtypebillDrCr" runat="server" Value="0" />
    <asp:HiddenField ID="hdrecoverybal" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" Value="0" />
    <asp:HiddenField ID="hdAdvBalval" runat="server" Value="0" />
    <asp:HiddenField ID="hdTotalAmount" runat="server" Value="0" />
    <asp:HiddenField ID="hdlDeductTDS" runat="server" Value="0" />
    <asp:HiddenField ID="hdfPFESIIsActive" runat="server" Value="0" />
    <asp:HiddenField ID="hdfPFEmpEmpr" runat="server" Value="0" />
    <asp:HiddenField ID="hdfESIEmpEmpr" runat="server" Value="0" />
    <asp:HiddenField ID="hdfLABOURCESSamt" runat="server" Value="0" />
    <asp:HiddenField ID="hdfLABOURCESSONPERVal" runat="server" Value="0" />
    <asp:HiddenField ID="hdfLABOURCESSPERVal" runat="server" Value="0" />
    <asp:HiddenField ID="hdfINSURANCEamt" runat="server" Value="0" />
    <asp:HiddenField ID="hdfINSURANCEPERVal" runat="server" Value="0" />
    <asp:HiddenField ID="hdftotalamtPFEMP" runat="server" Value="0" />
    <asp:HiddenField ID="hdftotalamtPFEMPR" runat="server" Value="0" />
    <asp:HiddenField ID="hdftotalamtesiEMP" runat="server" Value="0" />
    <asp:HiddenField ID="hdftotalamtesiEMPR" runat="server" Value="0" />
    <asp:HiddenField ID="hdWOTypeId" runat="server" Value="0" />
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait...</ProgressTemplate></asp:UpdateProgress>
    <asp:Label ID="xyz" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
    <asp:HiddenField ID="SERVICEPROVIDER_PERCENT" runat="server" Value="100" />
    <asp:HiddenField ID="SERVICERECEIVER_PERCENT" runat="server" Value="0" />
    <asp:HiddenField ID="SERVICETAX_SCHEME_ID" runat="server" Value="0" />
    <asp:HiddenField ID="hdTAXAFTERDRCR" runat="server" Value="0" />
    <asp:HiddenField ID="hdContractor" runat="server" Value="0" />
    <asp:HiddenField ID="hdRaBillId" runat="server" Value="0" />
    <asp:HiddenField ID="hdDocTypeID" runat="server" Value="0" />
    <asp:HiddenField ID="hdGUID" runat="server" Value="0" />

    <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> RA Bill Generation</asp:Panel>
    <asp:Panel ID="pnlFilter" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        Contractor <asp:DropDownList ID="ddlContract" runat="server" />
        WO No <asp:DropDownList ID="ddlWONo" runat="server" />
        <span id="liExecutedBy" runat="server">Executed by <asp:DropDownList ID="ddlExecutedBy" runat="server" /></span>
        <div id="divWbsFilter" runat="server">
            WBS <asp:Label ID="lblWBSFilterInfo" runat="server" />
            <asp:ImageButton ID="imgbtnWBSFilter" runat="server" AlternateText="WBS" ImageUrl="~/Images/search.png" />
            <asp:UpdatePanel ID="UpdatePanel111" runat="server"><ContentTemplate>
                <uc:WBSTreePopup ID="WBSTreePopUp" runat="server" />
            </ContentTemplate></asp:UpdatePanel>
        </div>
        State <asp:DropDownList ID="ddlstateContractorwise" runat="server" />
        Deduct TDS <asp:DropDownList ID="ddlDeductTDS" runat="server" />
        <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
        <asp:Button ID="imgBtnReset" runat="server" Text="Reset" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" />

    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Bill <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
        Bill type <asp:DropDownList ID="ddlBillType" runat="server" />
        Dr/Cr posting <asp:DropDownList ID="ddlBillTypeDrCr" runat="server" />
        Bill date <asp:TextBox ID="txtBillDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator5" runat="server" ControlToValidate="txtBillDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" Display="Dynamic" /> <asp:RegularExpressionValidator ID="RegularExpressionValidator6" runat="server" ControlToValidate="txtBillDate" ValidationExpression="^.{0,10}$" ErrorMessage="Invalid date" Display="Dynamic" />
        Due date <asp:TextBox ID="txtDueDate" runat="server" />
        <asp:RegularExpressionValidator ID="rev1DueDate" runat="server" ControlToValidate="txtDueDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" Display="Dynamic" /> <asp:RegularExpressionValidator ID="rev2DueDate" runat="server" ControlToValidate="txtDueDate" ValidationExpression="^.{0,10}$" ErrorMessage="Invalid date" Display="Dynamic" />
        <asp:CompareValidator ID="cvDueDate" runat="server" ControlToValidate="txtDueDate" ControlToCompare="txtBillDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="Due date before bill date" Display="Dynamic" />
        Contractor bill no <asp:TextBox ID="txtContBillNo" runat="server" />
        Ref no <asp:TextBox ID="txtrefno" runat="server" />
        Contractor bill date <asp:TextBox ID="txtContBillDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator7" runat="server" ControlToValidate="txtContBillDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" Display="Dynamic" /> <asp:RegularExpressionValidator ID="RegularExpressionValidator8" runat="server" ControlToValidate="txtContBillDate" ValidationExpression="^.{0,10}$" ErrorMessage="Invalid date" Display="Dynamic" />
        Site inward <asp:TextBox ID="txtSiteInvertDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator9" runat="server" ControlToValidate="txtSiteInvertDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" Display="Dynamic" /> <asp:RegularExpressionValidator ID="RegularExpressionValidator10" runat="server" ControlToValidate="txtSiteInvertDate" ValidationExpression="^.{0,10}$" ErrorMessage="Invalid date" Display="Dynamic" />
        Office inward <asp:TextBox ID="txtOfficeInvertDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator11" runat="server" ControlToValidate="txtOfficeInvertDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" Display="Dynamic" /> <asp:RegularExpressionValidator ID="RegularExpressionValidator12" runat="server" ControlToValidate="txtOfficeInvertDate" ValidationExpression="^.{0,10}$" ErrorMessage="Invalid date" Display="Dynamic" />
        Remark <asp:TextBox ID="txtRemarkDone" runat="server" />
        <div id="divGrid" runat="server">
            <asp:GridView ID="gvWorkOrder" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:TemplateField HeaderText=""><ItemTemplate><asp:CheckBox ID="chkSelect" runat="server" Checked="true" /> <asp:LinkButton ID="lnkViewAttachments" runat="server" Text="Photos" CommandArgument='<%# Eval("WC_Id") %>' OnClick="lnkViewAttachments_Click" /> <asp:Label ID="lblWCId" runat="server" Text='<%# Eval("WC_Id") %>' />
                        <asp:HiddenField ID="hdfBudgetHeadId" runat="server" Value='<%# Eval("BudgetHeaderId") %>' />
                        <span style="display:none"><asp:Label ID="lblPSId" runat="server" Text='<%# Eval("PS_Id") %>' /> <asp:Label ID="lblWODetId" runat="server" Text='<%# Eval("WODetail_Id") %>' /> <asp:Label ID="lblPSPer" runat="server" Text='<%# Eval("PS_Percent") %>' /> <asp:Label ID="lblRate" runat="server" Text='<%# Eval("Rate") %>' /> <asp:Label ID="lblPrevQty" runat="server" Text='<%# Eval("Prev_Qty") %>' /> <asp:Label ID="lblCurrQty" runat="server" Text='<%# Eval("Qty_completed") %>' /> <asp:Label ID="lblRetaintion" runat="server" Text='<%# Eval("Retaintion") %>' /> <asp:Label ID="lblmax_ret" runat="server" Text='<%# Eval("max_ret") %>' /> <asp:Label ID="lblTotRet" runat="server" Text='<%# Eval("Tot_Ret") %>' /> <asp:Label ID="lblWork_tax" runat="server" Text='<%# Eval("Work_tax") %>' /> <asp:Label ID="lblVAT_On_Per" runat="server" Text='<%# Eval("VAT_On_Per") %>' /> <asp:Label ID="lblCOL_VATONRATEVAR" runat="server" Text='<%# Eval("VAT_On_RateVar") %>' /> <asp:Label ID="lblCOL_VATONQTYVAR" runat="server" Text='<%# Eval("VAT_On_QtyVar") %>' /> <asp:Label ID="lblSTPer" runat="server" Text='<%# Eval("ST_Per") %>' /> <asp:Label ID="lblCOL_WCSTPER" runat="server" Text='<%# Eval("ST_Per") %>' /> <asp:Label ID="lblSTOnPer" runat="server" Text='<%# Eval("ST_On_Per") %>' /> <asp:Label ID="lblCOL_WCSTONPER" runat="server" Text='<%# Eval("ST_On_Per") %>' /> <asp:Label ID="lblCOL_STONRATEVAR" runat="server" Text='<%# Eval("ST_On_RateVar") %>' /> <asp:Label ID="lblCOL_STONQTYVAR" runat="server" Text='<%# Eval("ST_On_QtyVar") %>' /> <asp:Label ID="lblSTProvider_contribution" runat="server" Text='<%# Eval("ServiceProvider_Contribution") %>' /> <asp:Label ID="lblSTReceiver_contribution" runat="server" Text='<%# Eval("ServiceReceiver_Contribution") %>' /> <asp:Label ID="lblDebit" runat="server" Text='<%# Eval("Debit") %>' /> <asp:Label ID="lblDebitQual" runat="server" Text='<%# Eval("DebitQual") %>' /> <asp:Label ID="lblCreditQual" runat="server" Text='<%# Eval("CreditQual") %>' /> <asp:Label ID="lblTaskCredit" runat="server" Text='<%# Eval("TaskCredit") %>' /> <asp:Label ID="lblTotalTaxP" runat="server" Text='<%# Eval("TotalTaxP") %>' /> <asp:Label ID="lblMatC" runat="server" Text="0" /> <asp:Label ID="lblMatCRateVar" runat="server" Text="0" /> <asp:Label ID="lblMatCQtyVar" runat="server" Text="0" /> <asp:Label ID="lblVATinner" runat="server" Text="0" /> <asp:Label ID="lblCOL_WCSTSRCONTRIB" runat="server" Text="0" /> <asp:Label ID="lblNetAmtinner" runat="server" Text="0" /> <asp:Label ID="lblCOL_WCRET" runat="server" Text="0" /></span></ItemTemplate></asp:TemplateField>
                    <asp:BoundField HeaderText="WO No" DataField="WO_SrNo" />
                    <asp:BoundField HeaderText="Task" DataField="tasknm" />
                    <asp:BoundField HeaderText="Labour" DataField="Labour_Name" />
                    <asp:BoundField HeaderText="Stage" DataField="PS_Description" />
                    <asp:BoundField HeaderText="Stage %" DataField="PS_Percent" />
                    <asp:BoundField HeaderText="Rate" DataField="Rate" />
                    <asp:BoundField HeaderText="Prev qty" DataField="Prev_Qty" />
                    <asp:BoundField HeaderText="Qty" DataField="Qty_completed" />
                    <asp:BoundField HeaderText="Balance budget" DataField="BalanceBudget" />
                    <asp:TemplateField HeaderText="Prev amount"><ItemTemplate><asp:Label ID="lblPrevAmt" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Prev net"><ItemTemplate><asp:Label ID="lblPrevRet" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Amount"><ItemTemplate><asp:Label ID="lblCurrAmt" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Retention"><ItemTemplate><asp:Label ID="lblCurrRet" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="WCT"><ItemTemplate><asp:Label ID="lblVAT" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Service tax"><ItemTemplate><asp:Label ID="lblSTax" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Net"><ItemTemplate><asp:Label ID="lblNetAmt" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Tax"><ItemTemplate>
                        <asp:HiddenField ID="hdSelectedTax" runat="server" Value='<%# Eval("Tax_Scheme_Id") %>' />
                        <asp:DropDownList ID="ddlTaxScheme" runat="server" />
                        <asp:GridView ID="tbldetailsTax" runat="server" AutoGenerateColumns="false">
                            <Columns>
                                <asp:BoundField HeaderText="Tax" DataField="TaxScheme_Name" />
                                <asp:TemplateField HeaderText="Amount"><ItemTemplate><asp:HiddenField ID="hdTax_Amount" runat="server" Value='<%# Eval("Tax_Amt") %>' /><%# Eval("Tax_Amt") %></ItemTemplate></asp:TemplateField>
                                <asp:BoundField HeaderText="Provider" DataField="ProviderTax_Amt" />
                                <asp:BoundField HeaderText="Receiver" DataField="ReceiverTax_Amt" />
                            </Columns>
                        </asp:GridView>
                        <table id="tbllabourrate" runat="server"></table></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Other"><ItemTemplate><asp:TextBox ID="txtOtherAmt" runat="server" Text="0" /></ItemTemplate></asp:TemplateField>
                </Columns>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" />
            <asp:GridView ID="gvdetail" runat="server" AutoGenerateColumns="true" />
        </div>
        <asp:GridView ID="grdConf" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
            <Columns>
                <asp:TemplateField HeaderText="Sr"><ItemTemplate><asp:Label ID="lblSrNo" runat="server" Text='<%# Eval("SrNo") %>' /><asp:HiddenField ID="hdVouchIds" runat="server" /></ItemTemplate></asp:TemplateField>
                <asp:BoundField HeaderText="Description" DataField="Description" />
                <asp:BoundField HeaderText="%" DataField="Percent" />
                <asp:BoundField HeaderText="+/-" DataField="Add_Less" />
                <asp:TemplateField HeaderText="Amount"><ItemTemplate><asp:TextBox ID="txtAmount" runat="server" Text='<%# Eval("Amount") %>' />
                    <asp:Label ID="lblEmployeePF" runat="server" /> <asp:Label ID="lblEmployerPF" runat="server" />
                    <asp:Label ID="lblEmployeeESI" runat="server" /> <asp:Label ID="lblEmployerESI" runat="server" />
                    <asp:GridView ID="grdlabourrate" runat="server" AutoGenerateColumns="false">
                        <Columns>
                            <asp:TemplateField HeaderText="Labour"><ItemTemplate><asp:CheckBox ID="chklabour" runat="server" /><asp:HiddenField ID="hdfEmpId" runat="server" Value='<%# Eval("Emp_Id") %>' /><asp:Label ID="lblLABOURNAME" runat="server" Text='<%# Eval("Emp_Name") %>' /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Days"><ItemTemplate><asp:TextBox ID="txtAttendanceDay" runat="server" /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:TextBox ID="txtRate" runat="server" /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Amount"><ItemTemplate><asp:TextBox ID="txtAmount" runat="server" /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="PF employee"><ItemTemplate><asp:Label ID="lblPFEmployeeRate" runat="server" Text='<%# Eval("PF_EMPL_PER") %>' /><asp:TextBox ID="txtPFEmployeeAmount" runat="server" /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="PF employer"><ItemTemplate><asp:Label ID="lblPFEmployerRate" runat="server" Text='<%# Eval("PF_EMPR_PER") %>' /><asp:TextBox ID="txtPFEmployerAmount" runat="server" /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="ESI employee"><ItemTemplate><asp:Label ID="lblESIEmployeeRate" runat="server" Text='<%# Eval("ESI_EMPL_PER") %>' /><asp:TextBox ID="txtESIEmployeeAmount" runat="server" /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="ESI employer"><ItemTemplate><asp:Label ID="lblESIEmployerRate" runat="server" Text='<%# Eval("ESI_EMPR_PER") %>' /><asp:TextBox ID="txtESIEmployerAmount" runat="server" /></ItemTemplate></asp:TemplateField>
                            <asp:TemplateField HeaderText="Remark"><ItemTemplate><asp:TextBox ID="txtRemark" runat="server" /></ItemTemplate></asp:TemplateField>
                        </Columns>
                    </asp:GridView></ItemTemplate></asp:TemplateField>
                <asp:BoundField HeaderText="Basis" DataField="Expression" />
            </Columns>
        </asp:GridView>
        <asp:Button ID="btnAddNew" runat="server" Text="New" />
        <span id="iBtnSave" runat="server" style="display:none"><asp:Button ID="btnSave" runat="server" Text="Save" /></span>
        <asp:Button ID="btnAttachment" runat="server" Text="Attachments" OnClientClick="return false;" />
        <uc:FileAttachment ID="FileAttachment1" runat="server" RefField="hdRaBillId" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" />

    <asp:Panel ID="pnlRABill" runat="server">
        <asp:LinkButton ID="imgbtnClose" runat="server" Text="Close" />
        Advance balance is pending and no advance is recovered in this bill. Save it anyway?
        <asp:Button ID="btnYes" runat="server" Text="Yes" />
        <asp:Button ID="btnNo" runat="server" Text="No" />
    </asp:Panel>
    <ajaxToolkit:ModalPopupExtender ID="ModalPopupBill" runat="server" TargetControlID="lnkfake" PopupControlID="pnlRABill" />
    <asp:LinkButton ID="lnkfake" runat="server" />
    <asp:Panel ID="pnlPop" runat="server" Visible="false">
        <uc:AppImageGallery ID="AppImageGallery1" runat="server" />
    </asp:Panel>
    <ajaxToolkit:ModalPopupExtender ID="mdlPop" runat="server" TargetControlID="lnkfake" PopupControlID="pnlPop" />
    </ContentTemplate>
    <Triggers><asp:PostBackTrigger ControlID="gvWorkOrder" /></Triggers>
    </asp:UpdatePanel>
</asp:Content>
