<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="RABillBrowse" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/WBSTreePopup.ascx" TagName="WBSTreePopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/FileAttachment.ascx" TagName="FileAttachment" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/rabills.js" type="text/javascript"></script>
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" Value="0" />
    <asp:HiddenField ID="hdLabourList" runat="server" Value="0" />
    <asp:HiddenField ID="hdWONo" runat="server" Value="0" />
    <asp:HiddenField ID="hdWORevision" runat="server" Value="0" />
    <asp:HiddenField ID="hdRabillNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdExeBy" runat="server" Value="0" />
    <asp:HiddenField ID="hdStatus" runat="server" Value="0" />
    <asp:HiddenField ID="hdWBSTreeid" runat="server" />
    <asp:HiddenField ID="hdGUID" runat="server" />
    <asp:HiddenField ID="hdDocTypeID" runat="server" />
    <asp:HiddenField ID="hdfPCUSERId" runat="server" />
    <asp:HiddenField ID="hdUserName" runat="server" />
    <asp:HiddenField ID="hdProjName" runat="server" />
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpPaymentSchedule" runat="server"><ContentTemplate>
    <asp:HiddenField ID="hdViewRANO" runat="server" />
    <asp:HiddenField ID="hdViewContractor" runat="server" />
    <asp:HiddenField ID="hdViewWONO" runat="server" />

    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> RA Bill Browse</asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        <div id="divWbsFilter" runat="server">
            WBS <asp:Label ID="lblWBSFilterInfo" runat="server" />
            <asp:ImageButton ID="imgbtnWBSFilter" runat="server" AlternateText="WBS" ImageUrl="~/Images/search.png" />
            <asp:UpdatePanel ID="UpdatePanel111" runat="server"><ContentTemplate>
                <uc:WBSTreePopup ID="WBSTreePopUp" runat="server" />
            </ContentTemplate></asp:UpdatePanel>
        </div>
        Contractor <asp:DropDownList ID="ddlContract" runat="server" />
        Labour <asp:DropDownList ID="ddlLabour" runat="server" />
        WO No <asp:DropDownList ID="ddlWONo" runat="server" />
        Revision <asp:DropDownList ID="ddlWORevNo" runat="server" />
        RA Bill <asp:DropDownList ID="ddlRABillNo" runat="server" />
        Executed by <asp:DropDownList ID="ddlExeBy" runat="server" />
        From <asp:TextBox ID="txtFromDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" Display="Dynamic" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression="^.{0,10}$" ErrorMessage="Invalid date" Display="Dynamic" />
        <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtFromDate" ControlToCompare="txtToDate" Operator="LessThanEqual" Type="Date" ErrorMessage="From date after to date" Display="Dynamic" />
        To <asp:TextBox ID="txtToDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$" ErrorMessage="Invalid date" Display="Dynamic" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression="^.{0,10}$" ErrorMessage="Invalid date" Display="Dynamic" />
        Status <asp:DropDownList ID="rdbtnApprovedlst" runat="server">
            <asp:ListItem Value="0">All</asp:ListItem>
            <asp:ListItem Value="1">Approved</asp:ListItem>
            <asp:ListItem Value="2">Unapproved</asp:ListItem>
        </asp:DropDownList>
        User <asp:TextBox ID="txtUserName" runat="server" />
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Show" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrows1" runat="server" AlternateText="" /> Result
        <asp:Label ID="lblRABillSummaryHeading" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        <div id="detailView" runat="server">
            <span id="btnPrintIcon" runat="server"><asp:Button ID="btnPrint" runat="server" Text="Print" OnClientClick="return false;" /></span>
            <span id="I1" runat="server"><asp:Button ID="btnExport" runat="server" Text="Export" /></span>
            <span id="iBtnExcel" runat="server"><asp:Button ID="btnExcel" runat="server" Text="Excel" OnClientClick="return false;" /></span>
            <span id="btnPrintMatIcon" runat="server"><asp:Button ID="btnPrintMat" runat="server" Text="Material" OnClientClick="return false;" /></span>
            Amount <asp:Label ID="lblAmount" runat="server" />
            Retention <asp:Label ID="lblRetentionSum" runat="server" />
            <ajaxToolkit:TabContainer ID="TabContainer1" runat="server">
                <ajaxToolkit:TabPanel ID="tbpnlRABillHeader" runat="server" HeaderText="RA Bills">
                    <ContentTemplate>
                        <asp:GridView ID="gvRABillHeaderBrowse" runat="server" AutoGenerateColumns="false">
                            <Columns>
                                <asp:TemplateField HeaderText="RA Bill">
                                    <ItemTemplate>
                                        <asp:LinkButton ID="lnkRABillNo" runat="server" Text='<%# Eval("RABill_SrNo") %>' CommandArgument='<%# Eval("RA_BillNo") %>' OnClick="lnkRABillNo_Click" />
                                        <asp:Label ID="lblHRA_BillNo" runat="server" Text='<%# Eval("RA_BillNo") %>' Style="display:none" />
                                        <asp:Label ID="lblWono1" runat="server" Text='<%# Eval("WO_No") %>' Style="display:none" />
                                        <asp:Label ID="lblprojid1" runat="server" Text='<%# Eval("Proj_No") %>' Style="display:none" />
                                        <asp:Label ID="lblContid1" runat="server" Text='<%# Eval("Cont_No") %>' Style="display:none" />
                                        <asp:HiddenField ID="hdfStatus" runat="server" Value='<%# Eval("Is_Approved") %>' />
                                    </ItemTemplate>
                                </asp:TemplateField>
                                <asp:TemplateField HeaderText="Date"><ItemTemplate><asp:TextBox ID="txtDate" runat="server" Text='<%# Eval("Date") %>' /></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField HeaderText="Due date"><ItemTemplate><asp:TextBox ID="txtDueDate" runat="server" Text='<%# Eval("Due_Date") %>' /></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField HeaderText="Contractor bill no"><ItemTemplate><asp:TextBox ID="txtContBillNo" runat="server" Text='<%# Eval("ContBill_No") %>' /></ItemTemplate></asp:TemplateField>
                                <asp:BoundField HeaderText="Project" DataField="Projnm" />
                                <asp:BoundField HeaderText="Contractor" DataField="contnm" />
                                <asp:BoundField HeaderText="WO No" DataField="WO_SrNo" />
                                <asp:BoundField HeaderText="Amount" DataField="Tot_Amt" />
                                <asp:BoundField HeaderText="Retention" DataField="Ret_Amt" />
                                <asp:TemplateField HeaderText="Others"><ItemTemplate><asp:Label ID="lblRABillOtherAmount" runat="server" Text='<%# Eval("Others") %>' /></ItemTemplate></asp:TemplateField>
                                <asp:BoundField HeaderText="Net" DataField="Net_Amt" />
                                <asp:BoundField HeaderText="Status" DataField="Status" />
                                <asp:TemplateField HeaderText="">
                                    <ItemTemplate>
                                        <asp:Button ID="btnSave" runat="server" Text="Save" CommandName="Save" />
                                        <asp:Button ID="btnRemove" runat="server" Text="Delete" CommandName="Remove" OnClientClick="return confirm('Delete this RA bill?');" />
                                    </ItemTemplate>
                                </asp:TemplateField>
                            </Columns>
                        </asp:GridView>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
                <ajaxToolkit:TabPanel ID="tbpnlRABillDetails" runat="server" HeaderText="RA Bill Details">
                    <ContentTemplate>
                        <asp:GridView ID="gvRABillDetailBrowse" runat="server" AutoGenerateColumns="false">
                            <Columns>
                                <asp:TemplateField HeaderText="RA Bill"><ItemTemplate><asp:Label ID="lblDRANo" runat="server" Text='<%# Eval("RA_BillNo") %>' Style="display:none" /><%# Eval("RABill_SrNo") %></ItemTemplate></asp:TemplateField>
                                <asp:BoundField HeaderText="Date" DataField="Date" DataFormatString="{0:dd/MM/yyyy}" />
                                <asp:BoundField HeaderText="Project" DataField="Projnm" />
                                <asp:BoundField HeaderText="Contractor" DataField="contnm" />
                                <asp:BoundField HeaderText="WO No" DataField="WO_SrNo" />
                                <asp:BoundField HeaderText="Labour" DataField="Labour_Name" />
                                <asp:BoundField HeaderText="Task" DataField="tasknm" />
                                <asp:BoundField HeaderText="Stage" DataField="PS_Description" />
                                <asp:BoundField HeaderText="Stage %" DataField="PS_Percent" />
                                <asp:BoundField HeaderText="Amount" DataField="Tot_amt" />
                                <asp:TemplateField HeaderText="Tax"><ItemTemplate><%# Eval("Tax_Scheme_Name") %> <%# Eval("Total_Tax") %>
                                    <table id="tbldetailsTax" runat="server"></table></ItemTemplate></asp:TemplateField>
                            </Columns>
                        </asp:GridView>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
            </ajaxToolkit:TabContainer>
            <uc:Pager ID="GridViewPager" runat="server" />
            <asp:GridView ID="gvRABillSummary" runat="server" AutoGenerateColumns="true" />
        </div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderResult" runat="server" TargetControlID="pnlSearch" />

    <asp:HyperLink ID="HiddenHL" runat="server" />
    <asp:Panel ID="pnlImportWC" runat="server">
        <asp:LinkButton ID="imgbtnClose" runat="server" Text="Close" />
        <asp:FileUpload ID="FileUploadWC" runat="server" />
        <asp:Label ID="Label7" runat="server" Text="Excel workbook" />
        Sheet <asp:DropDownList ID="ddlExcelSheet" runat="server" />
        <asp:CheckBox ID="cbCummulative" runat="server" Text="Cumulative quantity" />
        Start row <asp:TextBox ID="txtStartRow" runat="server" />
        End row <asp:TextBox ID="txtEndRow" runat="server" />
        <asp:Label ID="lblErrorMsg" runat="server" />
        <asp:Label ID="lblImportErrorMessage" runat="server" />
        <asp:GridView ID="GvImport" runat="server" />
        <asp:Button ID="ExcelImport" runat="server" Text="Show" />
        <asp:Button ID="imgbtnSave" runat="server" Text="Save" />
    </asp:Panel>
    <ajaxToolkit:ModalPopupExtender ID="ModalPopupImportWC" runat="server" TargetControlID="HiddenHL" PopupControlID="pnlImportWC" CancelControlID="imgbtnClose" />
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
    <uc:FileAttachment ID="FileAttachment1" runat="server" RefField="hdViewRANO" />
    </ContentTemplate></asp:UpdatePanel>
</asp:Content>
