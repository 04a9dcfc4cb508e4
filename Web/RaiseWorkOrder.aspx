<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="RaiseWorkOrder" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/WBSTreePopup.ascx" TagName="WBSTreePopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/GSTRegistration.ascx" TagName="GSTRegistration" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
<script src="/Scripts/workorders.js" type="text/javascript"></script>
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" Value="0" />
    <asp:HiddenField ID="hdLabourCategory" runat="server" Value="0" />
    <asp:HiddenField ID="hdLabourList" runat="server" Value="0" />
    <asp:HiddenField ID="hdState" runat="server" Value="0" />
    <asp:HiddenField ID="hdWOTYpe" runat="server" Value="0" />
    <asp:HiddenField ID="hdNewWoorder" runat="server" Value="-1" />
    <asp:HiddenField ID="hdTDS" runat="server" Value="0" />
    <asp:HiddenField ID="hdTaxScheme" runat="server" Value="0" />
    <asp:HiddenField ID="hdWCTTDS" runat="server" Value="0" />

    <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Raise Work Order</asp:Panel>
    <asp:Panel ID="pnlFilter" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        Contractor <asp:DropDownList ID="ddlContract" runat="server" />
        Labour category <asp:DropDownList ID="ddlLabourCategory" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        Labour <asp:DropDownList ID="ddlLabour" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        <div id="divWbsFilter" runat="server">
            WBS <asp:Label ID="lblWBSFilterInfo" runat="server" />
            <asp:ImageButton ID="imgbtnWBSFilter" runat="server" AlternateText="WBS" ImageUrl="~/Images/search.png" />
        </div>
        <uc:WBSTreePopup ID="WBSTreePopUp" runat="server" />
        <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
        <asp:Button ID="imgBtnReset" runat="server" Text="Reset" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" ExpandControlID="pnlFilterHead" CollapseControlID="pnlFilterHead" />

    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Tasks <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server" Visible="false">
        <div id="divGrid" runat="server" visible="false">
            <asp:DropDownList ID="ddlApplyAll" runat="server">
                <asp:ListItem Value="0">All</asp:ListItem>
                <asp:ListItem Value="1">Ret %</asp:ListItem>
                <asp:ListItem Value="2">Service Tax %</asp:ListItem>
                <asp:ListItem Value="3">Service Tax On %</asp:ListItem>
                <asp:ListItem Value="4">Work Tax %</asp:ListItem>
                <asp:ListItem Value="5">Work Tax On %</asp:ListItem>
                <asp:ListItem Value="6">Payment Schedule</asp:ListItem>
            </asp:DropDownList>
            <asp:Button ID="imgbtnApplyAll" runat="server" Text="Apply to all" />
            <asp:GridView ID="gvWorkOrder" runat="server" AutoGenerateColumns="false" CssClass="gridview_style">
                <Columns>
                    <asp:TemplateField HeaderText="">
                        <ItemTemplate><asp:CheckBox ID="chkSelect" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Task">
                        <ItemTemplate>
                            <asp:Label ID="lblTask_No" runat="server" Text='<%# Eval("Task_No") %>' Visible="false" />
                            <asp:Label ID="lblTaskName" runat="server" Text='<%# Eval("TaskNm") %>' />
                            <asp:HiddenField ID="hdfBudgetHeadId" runat="server" Value='<%# Eval("BudgetHeadId") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Labour">
                        <ItemTemplate>
                            <asp:Label ID="lblLabour_No" runat="server" Text='<%# Eval("Labour_No") %>' Visible="false" />
                            <asp:Label ID="lblLabourName" runat="server" Text='<%# Eval("Labour_Name") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Est. Qty">
                        <ItemTemplate><asp:Label ID="lblEstQty" runat="server" Text='<%# Eval("Est_Qty") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Ordered">
                        <ItemTemplate>
                            <asp:LinkButton ID="lnkWODetails" runat="server" CommandName="WODetails" Text="WOs" />
                            <asp:Label ID="lblTotalApprovedQty" runat="server" />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="WO Qty">
                        <ItemTemplate><asp:TextBox ID="txtWOQty" runat="server" Columns="8" data-task='<%# Eval("Task_No") %>' data-labour='<%# Eval("Labour_No") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Rate">
                        <ItemTemplate>
                            <asp:DropDownList ID="ddlRateList" runat="server" AutoPostBack="true" OnSelectedIndexChanged="ddlRateList_SelectedIndexChanged" />
                            <asp:LinkButton ID="lnkRateList" runat="server" OnClick="lnkRateList_Click" Text="Rates" />
                            <asp:LinkButton ID="lblRate1" runat="server" OnClick="lblRate1_OnClick" Text="Select Rate" />
                            <asp:Label ID="lblLRMDetail_Id" runat="server" Visible="false" />
                            <asp:Label ID="lblSelectedConversion_Factor" runat="server" Visible="false" />
                            <asp:Label ID="lblWoDetailID" runat="server" Visible="false" />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Taxes">
                        <ItemTemplate>
                            <asp:LinkButton ID="lnkTaxSchemeName" runat="server" />
                            <asp:HiddenField ID="hdfSelectedTotalTax" runat="server" Value="0" />
                            <asp:HiddenField ID="hdfSelectedTax_Scheme_Id" runat="server" Value="0" />
                            <asp:Label ID="lblHead1" runat="server" /> <asp:Label ID="lblET1" runat="server" />
                            <asp:Label ID="lblHead2" runat="server" /> <asp:Label ID="lblSTax1" runat="server" />
                            <asp:Label ID="lblHead3" runat="server" /> <asp:Label ID="lblVat121" runat="server" />
                            <asp:Label ID="lblHead4" runat="server" /> <asp:Label ID="lblV41" runat="server" />
                            <asp:Label ID="lblHead5" runat="server" /> <asp:Label ID="lblOct31" runat="server" />
                            <asp:Label ID="lblHead6" runat="server" /> <asp:Label ID="lblSRTX1" runat="server" />
                            <asp:Label ID="lblHead7" runat="server" /> <asp:Label ID="lblWCT1" runat="server" />
                            <asp:Label ID="lblHead8" runat="server" /> <asp:Label ID="lblT81" runat="server" />
                            Unit tax <asp:Label ID="lblTotalTax1" runat="server" />
                            Total tax <asp:Label ID="lblTotalTax" runat="server" />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Ret %">
                        <ItemTemplate><asp:TextBox ID="txtRetPer" runat="server" Columns="4" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Service Tax % / On %">
                        <ItemTemplate><asp:TextBox ID="txtServiceTaxPer" runat="server" Columns="4" /> <asp:TextBox ID="txtSTOnPer" runat="server" Columns="4" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Work Tax % / On %">
                        <ItemTemplate><asp:TextBox ID="txtVATPer" runat="server" Columns="4" /> <asp:TextBox ID="txtVATOnPer" runat="server" Columns="4" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Payment Schedule">
                        <ItemTemplate><asp:DropDownList ID="ddlPaymentSchedule" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Specification">
                        <ItemTemplate><asp:TextBox ID="txtSpecification" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Start / Finish">
                        <ItemTemplate>
                            <asp:TextBox ID="lblTaskStartDt" runat="server" Columns="10" Text='<%# Eval("Start_Date") %>' />
                            <asp:TextBox ID="lblTaskFinishDt" runat="server" Columns="10" Text='<%# Eval("Finish_Date") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" />
        </div>

        <asp:Panel ID="Panel1" runat="server">
            <div id="div1" runat="server">
                <asp:Button ID="btnAddRate" runat="server" Text="Add Rate" />
                <asp:LinkButton ID="LinkButton1" runat="server" Text="Close" />
                <asp:GridView ID="gvContractorRateList" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" EmptyDataText="No rate found." ShowHeaderWhenEmpty="true">
                    <Columns>
                        <asp:TemplateField HeaderText="">
                            <ItemTemplate>
                                <asp:RadioButton ID="rbtnSelect" runat="server" AutoPostBack="true" OnCheckedChanged="rbtnSelect_OnCheckedChanged" />
                                <asp:Label ID="lblRMDetail_Id" runat="server" Text='<%# Eval("LRMDetail_Id") %>' Visible="false" />
                                <asp:HiddenField ID="hdfTax_Scheme_Id" runat="server" Value='<%# Eval("Tax_Scheme_Id") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:BoundField DataField="LRM_Name" HeaderText="Rate List" />
                        <asp:BoundField DataField="contnm" HeaderText="Contractor" />
                        <asp:TemplateField HeaderText="Rate">
                            <ItemTemplate><asp:Label ID="lblRate" runat="server" Text='<%# Eval("Net_Rate") %>' /></ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Conv. Factor">
                            <ItemTemplate><asp:Label ID="lblConvFact" runat="server" Text='<%# Eval("Conversion_Factor") %>' /></ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Tax Scheme">
                            <ItemTemplate><asp:LinkButton ID="lnkTaxSchemeName1" runat="server" Text='<%# Eval("Tax_Scheme_Name") %>' /></ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Taxes per unit">
                            <ItemTemplate>
                                <asp:Label ID="lblHead11" runat="server" Text='<%# Eval("TaxHeadName1") %>' /> <asp:Label ID="lblET" runat="server" Text='<%# Eval("T1") %>' />
                                <asp:Label ID="lblHead21" runat="server" Text='<%# Eval("TaxHeadName2") %>' /> <asp:Label ID="lblStax" runat="server" Text='<%# Eval("T2") %>' />
                                <asp:Label ID="lblHead31" runat="server" Text='<%# Eval("TaxHeadName3") %>' /> <asp:Label ID="lblV125" runat="server" Text='<%# Eval("T3") %>' />
                                <asp:Label ID="lblHead41" runat="server" Text='<%# Eval("TaxHeadName4") %>' /> <asp:Label ID="lblV4" runat="server" Text='<%# Eval("T4") %>' />
                                <asp:Label ID="lblHead51" runat="server" Text='<%# Eval("TaxHeadName5") %>' /> <asp:Label ID="lblOCT3" runat="server" Text='<%# Eval("T5") %>' />
                                <asp:Label ID="lblHead61" runat="server" Text='<%# Eval("TaxHeadName6") %>' /> <asp:Label ID="lblSRTX" runat="server" Text='<%# Eval("T6") %>' />
                                <asp:Label ID="lblHead71" runat="server" Text='<%# Eval("TaxHeadName7") %>' /> <asp:Label ID="lblWCT" runat="server" Text='<%# Eval("T7") %>' />
                                <asp:Label ID="lblHead81" runat="server" Text='<%# Eval("TaxHeadName8") %>' /> <asp:Label ID="lblOther" runat="server" Text='<%# Eval("T8") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Total tax">
                            <ItemTemplate><asp:Label ID="lblTotTax" runat="server" Text='<%# Eval("TotTax") %>' /></ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                </asp:GridView>
            </div>
        </asp:Panel>
        <asp:HyperLink ID="HiddenModalSearchPopupLink" runat="server" />
        <ajaxToolkit:ModalPopupExtender ID="ModalRatelistPopup" runat="server" TargetControlID="HiddenModalSearchPopupLink" PopupControlID="Panel1" CancelControlID="LinkButton1" />

        <asp:Panel ID="Panel2" runat="server">
            <div id="div4" runat="server">
                <asp:LinkButton ID="LinkButton2" runat="server" Text="Close" />
                <asp:GridView ID="gvWorkOrderList" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" EmptyDataText="No work order yet." ShowHeaderWhenEmpty="true">
                    <Columns>
                        <asp:BoundField DataField="WO_SrNo" HeaderText="WO No" />
                        <asp:BoundField DataField="Wo_Date" HeaderText="Date" />
                        <asp:BoundField DataField="contnm" HeaderText="Contractor" />
                        <asp:BoundField DataField="Rate" HeaderText="Rate" />
                        <asp:TemplateField HeaderText="Qty">
                            <ItemTemplate>
                                <asp:Label ID="lblComQty" runat="server" Text='<%# Eval("ComQty") %>' /> x
                                <asp:Label ID="lblConversion_factor" runat="server" Text='<%# Eval("Conversion_factor") %>' /> =
                                <asp:Label ID="lblQty" runat="server" />
                            </ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                </asp:GridView>
            </div>
        </asp:Panel>
        <asp:HyperLink ID="HiddenModalSearchPopupLink11" runat="server" />
        <ajaxToolkit:ModalPopupExtender ID="modelPopWorkOrderList" runat="server" TargetControlID="HiddenModalSearchPopupLink11" PopupControlID="Panel2" CancelControlID="LinkButton2" />

        <div>
            Contractor state <asp:DropDownList ID="ddlstateContractorwise" runat="server" />
            <asp:Button ID="imgbtnGstRegistration" runat="server" Text="GST" />
            WO type <asp:DropDownList ID="ddlWoType" runat="server" />
            <asp:CheckBox ID="chkNewWorkOrder" runat="server" Text="New work order" AutoPostBack="true" Checked="true" />
            Work order <asp:DropDownList ID="ddlWO" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
            <asp:CheckBox ID="chkNewRevision" runat="server" Text="New revision" />
            WO No <asp:Label ID="lblWoNo" runat="server" />
            WO date <asp:TextBox ID="txtWoDate" runat="server" />
            Valid till <asp:TextBox ID="txtValidTill" runat="server" />
            Commencement <asp:TextBox ID="txtCommencementDate" runat="server" />
            Completion <asp:TextBox ID="txtCompletionDate" runat="server" />
            Max advance % <asp:TextBox ID="txtMaxAdvance" runat="server" />
            Max retention % <asp:TextBox ID="txtMaxRetention" runat="server" />
            TDS account <asp:DropDownList ID="ddlDeductTDS" runat="server" />
            Service tax scheme <asp:DropDownList ID="ddlServiceTaxScheme" runat="server" />
            WCT TDS account <asp:DropDownList ID="ddlWCTTDSAccount" runat="server" />
            WCT TDS on % <asp:TextBox ID="txtWCTTDSOnPer" runat="server" />
            Title <asp:TextBox ID="txtWorkOrderTitle" runat="server" />
            Remark <asp:TextBox ID="txtRemark" runat="server" />
            Insurance % <asp:TextBox ID="txtInsuranceESI" runat="server" />
            Labour cess on % <asp:TextBox ID="txtLabourCessOn" runat="server" />
            Labour cess % <asp:TextBox ID="txtLabourCess" runat="server" />
            <asp:CheckBox ID="chkPFApplicability" runat="server" Text="PF" />
            PF employee % <asp:TextBox ID="txtPFEmplPer" runat="server" />
            PF employer % <asp:TextBox ID="txtPFEmprPer" runat="server" />
            <asp:CheckBox ID="chkESIApplicability" runat="server" Text="ESI" />
            ESI employee % <asp:TextBox ID="txtESIEmployee" runat="server" />
            ESI employer % <asp:TextBox ID="txtESIEmployer" runat="server" />
            <asp:Button ID="btnSave" runat="server" Text="Save" />
            <asp:Button ID="btnAddNew" runat="server" Text="New" />
        </div>
        <asp:UpdatePanel ID="UpGst" runat="server"><ContentTemplate><uc:GSTRegistration ID="GSTRegistration1" runat="server" /></ContentTemplate></asp:UpdatePanel>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" ExpandControlID="pnlAddHead" CollapseControlID="pnlAddHead" />
</asp:Content>
