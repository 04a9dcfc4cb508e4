<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Culture="en-GB" Inherits="WorkOrderBrowse" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/WBSTreePopup.ascx" TagName="WBSTreePopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/FileAttachment.ascx" TagName="FileAttachment" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
<script src="/Scripts/workorders.js" type="text/javascript"></script>
<asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
<asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
<ContentTemplate>
    <asp:HiddenField ID="hdnWBSFilterInfo" runat="server" />
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjID" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdProjName" runat="server" />
    <asp:HiddenField ID="hdLabourList" runat="server" Value="0" />
    <asp:HiddenField ID="hdContractor" runat="server" Value="0" />
    <asp:HiddenField ID="hdWoNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdWORevision" runat="server" Value="0" />
    <asp:HiddenField ID="hdWOType" runat="server" Value="0" />
    <asp:HiddenField ID="hdWOStatus" runat="server" Value="-999" />
    <asp:HiddenField ID="hdWBSTreeid" runat="server" />
    <asp:HiddenField ID="hdwbstaskno" runat="server" Value="0" />
    <asp:HiddenField ID="hddoc" runat="server" Value="0" />
    <asp:HiddenField ID="hdGuid" runat="server" />
    <asp:HiddenField ID="hdDocTypeId" runat="server" />
    <asp:HiddenField ID="hdfPCUSERId" runat="server" />
    <asp:HiddenField ID="hdUserName" runat="server" />
    <asp:HiddenField ID="hdDev" runat="server" />
    <asp:HiddenField ID="hdfWO_No" runat="server" />

    <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrow" runat="server" AlternateText="" /> Work Order Browse</asp:Panel>
    <asp:Panel ID="pnlFilter" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        <div id="divWbsFilter" runat="server">
            WBS <asp:Label ID="lblWBSFilterInfo" runat="server" />
            <asp:ImageButton ID="imgbtnWBSFilter" runat="server" AlternateText="WBS" ImageUrl="~/Images/search.png" />
        </div>
        <uc:WBSTreePopup ID="WBSTreePopUp" runat="server" />
        <asp:UpdatePanel ID="UpdatePanel111" runat="server"><ContentTemplate>
            Contractor <asp:DropDownList ID="ddlContract" runat="server" />
            Labour <asp:DropDownList ID="ddlLabour" runat="server" />
            Work order <asp:DropDownList ID="ddlWONo" runat="server" />
            Revision <asp:DropDownList ID="ddlWORevNo" runat="server" />
        </ContentTemplate></asp:UpdatePanel>
        From <asp:TextBox ID="txtFromDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" EnableClientScript="false" Display="Dynamic" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$|^\d{4}-\d{2}-\d{2}$" ErrorMessage="Invalid date" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" EnableClientScript="false" Display="Dynamic" ValidationExpression=".{0,10}" ErrorMessage="Invalid date" />
        To <asp:TextBox ID="txtToDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$|^\d{4}-\d{2}-\d{2}$" ErrorMessage="Invalid date" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" ValidationExpression=".{0,10}" ErrorMessage="Invalid date" />
        <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" Operator="DataTypeCheck" Type="String" ErrorMessage="Invalid date range" />
        WO type <asp:DropDownList ID="ddlWOType" runat="server" />
        Status <asp:DropDownList ID="ddlStatus" runat="server" />
        User <asp:TextBox ID="txtUserName" runat="server" />
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Show" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlFilter" ExpandControlID="pnlFilterHead" CollapseControlID="pnlFilterHead" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrow1" runat="server" AlternateText="" /> Work Orders</asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        <asp:DropDownList ID="ddlPrintSelectedItemWise" runat="server">
            <asp:ListItem Value="1">Project wise</asp:ListItem>
            <asp:ListItem Value="2">Labour wise</asp:ListItem>
            <asp:ListItem Value="3">Contractor wise</asp:ListItem>
            <asp:ListItem Value="4">Selected project wise</asp:ListItem>
        </asp:DropDownList>
        <span id="iImgBtnPrint" runat="server" visible="false"></span>
        <asp:Button ID="imgbtnPrint" runat="server" Text="Print" Visible="false" />
        <span id="iBtnExcel" runat="server" visible="false"></span>
        <asp:Button ID="btnExcel" runat="server" Text="Excel" Visible="false" />
        <uc:Pager ID="GridViewPager" runat="server" />
        <div id="divGrid1" runat="server">
        <ajaxToolkit:TabContainer ID="TabContainer1" runat="server" AutoPostBack="true">
            <ajaxToolkit:TabPanel ID="tbpnlWOHeader" runat="server" HeaderText="Work Order">
                <ContentTemplate>
                    <asp:GridView ID="gvWOHeaderBrowse" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" EmptyDataText="No work order found.">
                        <Columns>
                            <asp:TemplateField HeaderText="WO No">
                                <ItemTemplate>
                                    <asp:LinkButton ID="lnkWODWoNo" runat="server" Text='<%# Eval("WO_SrNo") %>' CommandArgument='<%# Eval("WO_No") %>' OnClick="lnkWODWoNo_Click" />
                                    <asp:HiddenField ID="hdcotractorid" runat="server" Value='<%# Eval("Contractor_Id") %>' />
                                    <asp:Label ID="lblWONo" runat="server" Text='<%# Eval("WO_No") %>' Visible="false" />
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="Projnm" HeaderText="Project" />
                            <asp:BoundField DataField="contnm" HeaderText="Contractor" />
                            <asp:BoundField DataField="WOType_Name" HeaderText="Type" />
                            <asp:BoundField DataField="Last_Revision" HeaderText="Revision" />
                            <asp:BoundField DataField="WO_Amount" HeaderText="Amount" />
                            <asp:BoundField DataField="User_Name" HeaderText="User" />
                            <asp:TemplateField HeaderText="Other details">
                                <ItemTemplate>
                                    Date <asp:TextBox ID="txtWODate" runat="server" Columns="10" Text='<%# Eval("Wo_Date") %>' />
                                    Valid till <asp:TextBox ID="txtValidTillDate" runat="server" Columns="10" Text='<%# Eval("ValidTill_Date") %>' />
                                    Commencement <asp:TextBox ID="txtCommencementDate" runat="server" Columns="10" Text='<%# Eval("Commencement_Date") %>' />
                                    Completion <asp:TextBox ID="txtCompletionDate" runat="server" Columns="10" Text='<%# Eval("Completion_Date") %>' />
                                    Title <asp:TextBox ID="txtWOTitle" runat="server" Text='<%# Eval("WO_Title") %>' />
                                    Remark <asp:TextBox ID="txtWORemark" runat="server" Text='<%# Eval("Remark") %>' />
                                    <asp:Button ID="lnlBtnSaveOtherDetailRemark" runat="server" Text="Save" OnClick="lnlBtnSaveOtherDetailRemark_Click" />
                                    <span id="lblWOOtherDetailsSuccessMsg" runat="server" visible="false"></span>
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </ajaxToolkit:TabPanel>
            <ajaxToolkit:TabPanel ID="tbpnlWODetails" runat="server" HeaderText="Work Order Details">
                <ContentTemplate>
                    <asp:GridView ID="gvWoDetailBrowse" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" EmptyDataText="No work order line found.">
                        <Columns>
                            <asp:TemplateField HeaderText="">
                                <ItemTemplate>
                                    <asp:CheckBox ID="cbSelect" runat="server" />
                                    <asp:Label ID="lblWODWoNo1" runat="server" Text='<%# Eval("WO_No") %>' Visible="false" />
                                    <asp:Label ID="lblWoDetailID" runat="server" Text='<%# Eval("WODetail_Id") %>' Visible="false" />
                                    <asp:HiddenField ID="hdfBudgetHeadId" runat="server" Value='<%# Eval("BudgetHeadId") %>' />
                                    <asp:HiddenField ID="hdfGridProject_Id" runat="server" Value='<%# Eval("Project_Id") %>' />
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Error">
                                <ItemTemplate><asp:Label ID="lblError" runat="server" /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="WO_SrNo" HeaderText="WO No" />
                            <asp:BoundField DataField="Revision" HeaderText="Revision" />
                            <asp:BoundField DataField="tasknm" HeaderText="Task" />
                            <asp:BoundField DataField="Labour_Name" HeaderText="Labour" />
                            <asp:TemplateField HeaderText="Qty">
                                <ItemTemplate><asp:Label ID="lblWODQty" runat="server" Text='<%# Eval("Qty") %>' /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Rate">
                                <ItemTemplate><asp:Label ID="lblWODRate" runat="server" Text='<%# Eval("Rate") %>' /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Work Tax % / On %">
                                <ItemTemplate><asp:Label ID="lblWODDVATPer" runat="server" Text='<%# Eval("Work_Tax") %>' /> / <asp:Label ID="lblWODDVATON" runat="server" Text='<%# Eval("VAT_ON_Per") %>' /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Service Tax % / On %">
                                <ItemTemplate><asp:Label ID="lblWODDSTPer" runat="server" Text='<%# Eval("Service_Tax") %>' /> / <asp:Label ID="lblWODDSTOn" runat="server" Text='<%# Eval("ST_ON_Per") %>' /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Tax">
                                <ItemTemplate><asp:Label ID="lblTottax" runat="server" Text='<%# Eval("TotTax") %>' /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Status">
                                <ItemTemplate><asp:Label ID="lblWODStatus" runat="server" Text='<%# Eval("Status") %>' /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Material">
                                <ItemTemplate>
                                    <asp:Label ID="lblWOWODetail_Id" runat="server" Text='<%# Eval("WODetail_Id") %>' Visible="false" />
                                    <asp:CheckBox ID="cbMatForWO" runat="server" Text="Entire WO" AutoPostBack="true" OnCheckedChanged="cbMatForWO_CheckedChanged" />
                                    <asp:DropDownList ID="ddlMaterial" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
                                    <asp:DropDownList ID="ddlSupplyType" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">Supplied by company</asp:ListItem><asp:ListItem Value="2">Supplied by contractor</asp:ListItem></asp:DropDownList>
                                    <asp:DropDownList ID="ddlRateType" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">Free</asp:ListItem><asp:ListItem Value="2">Chargeable</asp:ListItem></asp:DropDownList>
                                    <asp:DropDownList ID="ddlDebitType" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">Debit</asp:ListItem><asp:ListItem Value="2">No debit</asp:ListItem></asp:DropDownList>
                                    <asp:DropDownList ID="ddlDebitRateType" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">Issue rate</asp:ListItem><asp:ListItem Value="2">Fixed rate</asp:ListItem></asp:DropDownList>
                                    <asp:DropDownList ID="ddlMaterialBillFrom" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">Company</asp:ListItem><asp:ListItem Value="2">Contractor</asp:ListItem></asp:DropDownList>
                                    <asp:LinkButton ID="imgbtnGetMaterialDetails" runat="server" Text="Get" OnClick="imgbtnGetMaterialDetails_Click" />
                                    <asp:LinkButton ID="imgbtnMaterialDetailsReset" runat="server" Text="Reset" OnClick="imgbtnMaterialDetailsReset_Click" />
                                    <asp:LinkButton ID="imgbtnMaterialDetailsPrint" runat="server" Text="Print" OnClick="imgbtnMaterialDetailsPrint_Click" />
                                    <asp:GridView ID="gvWOMaterialDetails" runat="server" AutoGenerateColumns="true" CssClass="gridview_style" />
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </ajaxToolkit:TabPanel>
        </ajaxToolkit:TabContainer>
        </div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderResult" runat="server" TargetControlID="pnlSearch" ExpandControlID="pnlSearchHead" CollapseControlID="pnlSearchHead" />

    <div id="secWOHeader" runat="server">
        Summary of <asp:Label ID="lblWOSummaryHeading" runat="server" /> work orders
        <asp:GridView ID="gvWOSummary" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" OnRowDataBound="gvSummay_RowDataBound">
            <Columns>
                <asp:TemplateField HeaderText="WO No">
                    <ItemTemplate><%# Eval("WO_SrNo") %><asp:HiddenField ID="hdWONo" runat="server" Value='<%# Eval("WO_No") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Labour"><ItemTemplate><asp:Label ID="lblLabour_Amount" runat="server" Text='<%# Eval("Labour_Amount") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Material"><ItemTemplate><asp:Label ID="lblMaterial_Amount" runat="server" Text='<%# Eval("Material_Amount") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Total"><ItemTemplate><asp:Label ID="lblTot_amt" runat="server" Text='<%# Eval("Tot_amt") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Labour billed"><ItemTemplate><asp:Label ID="lblLABAmt" runat="server" Text='<%# Eval("LABAmt") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Material billed"><ItemTemplate><asp:Label ID="lblMatAmt" runat="server" Text='<%# Eval("MatAmt") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Total billed"><ItemTemplate><asp:Label ID="lbltotal_bill" runat="server" Text='<%# Eval("total_bill") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Debit notes"><ItemTemplate><asp:Label ID="lblDebitNotes_Total" runat="server" /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Credit notes"><ItemTemplate><asp:Label ID="lblCreditNotes_Total" runat="server" /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Advance"><ItemTemplate><asp:Label ID="lblTot_Advance" runat="server" /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Advance recovered"><ItemTemplate><asp:Label ID="lblTot_AdvanceRecovered" runat="server" /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Unbilled debit balance"><ItemTemplate><asp:Label ID="lblAdvance_Current_Balance" runat="server" /></ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>
    <div id="secWODetails" runat="server" visible="false">
        Summary of work order <asp:Label ID="lblWOSummaryHeadingDetails" runat="server" />
        <asp:GridView ID="gvWOSummaryDetails" runat="server" AutoGenerateColumns="true" CssClass="gridview_style" />
    </div>

    <asp:Panel ID="Panel2" runat="server"><asp:Image ID="Image1" runat="server" AlternateText="" /> <span id="lblUpdateStatus" runat="server">Change Status</span></asp:Panel>
    <asp:Panel ID="Panel1" runat="server">
        <asp:DropDownList ID="ddlChangeStatus" runat="server" />
        Remark <asp:TextBox ID="txtStatusChangeRemark" runat="server" />
        <asp:Button ID="btnUpdateStatus" runat="server" Text="Update Status" Enabled="false" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderUpdateStatus" runat="server" TargetControlID="Panel1" ExpandControlID="Panel2" CollapseControlID="Panel2" />

    <asp:Panel ID="pnlMoreRemark" runat="server" Visible="false">
        <div id="div5" runat="server"><asp:Image ID="imgArrows5" runat="server" AlternateText="" /> Remarks</div>
        <asp:Panel ID="pnlremark" runat="server">
            <div id="div1" runat="server">
                <asp:DropDownList ID="ddlHeaderName" runat="server" />
                <asp:GridView ID="gvRemark" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" OnRowDataBound="gvRemark_RowDataBound">
                    <Columns>
                        <asp:TemplateField HeaderText="Remark">
                            <ItemTemplate>
                                <asp:Label ID="lblHeaderID" runat="server" Text='<%# Eval("Header_ID") %>' Visible="false" />
                                <asp:Label ID="lblDetailid" runat="server" Text='<%# Eval("Detail_ID") %>' Visible="false" />
                                <asp:HiddenField ID="hdparentid" runat="server" Value='<%# Eval("Parent_Id") %>' />
                                <asp:Label ID="lblHeadername" runat="server" Text='<%# Eval("Header_Name") %>' />
                                <asp:TextBox ID="txtRemark" runat="server" Text='<%# Eval("Description") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                </asp:GridView>
                <asp:Button ID="btnSaveRemark" runat="server" Text="Save Remark" />
            </div>
        </asp:Panel>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender6" runat="server" TargetControlID="pnlremark" ExpandControlID="div5" CollapseControlID="div5" />

    <span id="lblErrorPopupMsg" runat="server"></span>
    <uc:FileAttachment ID="FileAttachment1" runat="server" RefField="hdfWO_No" />
</ContentTemplate>
</asp:UpdatePanel>
    <asp:FileUpload ID="FileUpload2" runat="server" />
    Document remark <asp:TextBox ID="txtDocRemark" runat="server" />
</asp:Content>
