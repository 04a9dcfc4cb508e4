<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="WorkCompletionBrowse" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/measurementbook.ascx" TagName="MeasurementBook" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/wc.js" type="text/javascript"></script>
    <asp:HiddenField ID="hdProjectSearchType" runat="server" />
    <asp:HiddenField ID="hdContractorSearchType" runat="server" />
    <asp:HiddenField ID="hdWOSearchType" runat="server" />
    <asp:HiddenField ID="hdLabourSearchType" runat="server" />
    <asp:HiddenField ID="hdExecutedbySearchType" runat="server" />
    <asp:HiddenField ID="hdnSearchList" runat="server" Value="-1" />
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdLabourNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdContractorId" runat="server" Value="0" />
    <asp:HiddenField ID="hdWONo" runat="server" Value="0" />
    <asp:HiddenField ID="hdExeBy" runat="server" Value="0" />
    <asp:HiddenField ID="hdWORevision" runat="server" Value="0" />
    <asp:HiddenField ID="hdFilePath" runat="server" />
    <asp:HiddenField ID="hdExtension" runat="server" />
    <asp:HiddenField ID="hidWCID" runat="server" />
    <asp:HiddenField ID="hidQuantity" runat="server" />
    <asp:HiddenField ID="hidAmount" runat="server" />
    <asp:HiddenField ID="hidWCRate" runat="server" />
    <asp:HiddenField ID="hidWONo" runat="server" />
    <asp:HiddenField ID="hidExeBy" runat="server" />
    <asp:HiddenField ID="hdWoDetail_Id" runat="server" />

    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Work Completion Browse</asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        Contractor <asp:DropDownList ID="ddlContract" runat="server" />
        Labour <asp:DropDownList ID="ddlLabour" runat="server" />
        WO No <asp:DropDownList ID="ddlWONo" runat="server" />
        Revision <asp:DropDownList ID="ddlWORevNo" runat="server" />
        Executed by <asp:DropDownList ID="ddlExecutedBy" runat="server" />
        From <asp:TextBox ID="txtFromDate" runat="server" />
        To <asp:TextBox ID="txtToDate" runat="server" />
        <asp:RadioButtonList ID="rdbtnStatuslst" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="0">Unbilled</asp:ListItem>
            <asp:ListItem Value="1">Billed</asp:ListItem>
            <asp:ListItem Value="2">All</asp:ListItem>
        </asp:RadioButtonList>
        <asp:RadioButtonList ID="rdbtnApprovedlst" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="0">All</asp:ListItem>
            <asp:ListItem Value="1">Approved</asp:ListItem>
            <asp:ListItem Value="2">Unapproved</asp:ListItem>
        </asp:RadioButtonList>
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Refresh" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" OnClientClick="return WCReset();" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrows1" runat="server" AlternateText="" /> Result</asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        <div id="detailView" runat="server">
            <span id="iBtnPrint" runat="server"><asp:Button ID="btnPrint" runat="server" Text="Print" OnClientClick="return WCBrowsePrint();" /></span>
            <span id="iBtnExcel" runat="server"><asp:Button ID="btnExcel" runat="server" Text="Excel" OnClientClick="return WCBrowseExcel();" /></span>
            <asp:LinkButton ID="imgbtnApprove" runat="server" Text="Approve" />
            <asp:Button ID="btnUpdatePR" runat="server" Text="Update payment schedule" />
            <asp:LinkButton ID="btnImport" runat="server" Text="Import" />
            <asp:LinkButton ID="btnExport" runat="server" Text="Export" />
            <asp:Label ID="lblErrorMsg" runat="server" />
            <asp:GridView ID="gvWCBrowse" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:TemplateField HeaderText="">
                        <ItemTemplate>
                            <asp:CheckBox ID="cbSelect" runat="server" />
                            <asp:HiddenField ID="hdWCID" runat="server" />
                            <asp:HiddenField ID="hdWODetailId" runat="server" />
                            <asp:HiddenField ID="hdWoDetailId1" runat="server" Value='<%# Eval("WODetail_Id") %>' />
                            <asp:HiddenField ID="hdWONO" runat="server" Value='<%# Eval("WO_No") %>' />
                            <asp:HiddenField ID="hidBy" runat="server" Value='<%# Eval("Exec_by") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="WC Id"><ItemTemplate><asp:Label ID="lblWCID" runat="server" Text='<%# Eval("WC_Id") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:BoundField HeaderText="Date" DataField="WC_Date" DataFormatString="{0:dd/MM/yyyy}" />
                    <asp:TemplateField HeaderText="WO No"><ItemTemplate><asp:Label ID="lblWONO" runat="server" Text='<%# Eval("WO_SrNo") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="WO Detail"><ItemTemplate><asp:Label ID="lblWODetail_ID" runat="server" Text='<%# Eval("WODetail_Id") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:BoundField HeaderText="Labour" DataField="Labour_Name" />
                    <asp:BoundField HeaderText="Contractor" DataField="Contractor" />
                    <asp:TemplateField HeaderText="Payment stage">
                        <ItemTemplate>
                            <asp:Label ID="lblPSID" runat="server" Text='<%# Eval("PS_Id") %>' />
                            <asp:Label ID="lblSpecification" runat="server" Text='<%# Eval("PS_Description") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Stage %"><ItemTemplate><asp:Label ID="lblPS" runat="server" Text='<%# Eval("Ps_Percent") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblRate" runat="server" Text='<%# Eval("Rate") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Part rate"><ItemTemplate><asp:Label ID="lblPartRate" runat="server" Text='<%# Eval("Part_Rate") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblQty" runat="server" Text='<%# Eval("Qty_completed") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:BoundField HeaderText="Amount" DataField="Amount" DataFormatString="{0:0.00}" />
                    <asp:TemplateField HeaderText="Balance qty"><ItemTemplate><asp:Label ID="lblBalancedQty" runat="server" Text='<%# Eval("Balanced_Qty") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Status">
                        <ItemTemplate>
                            <asp:Label ID="lblStatusID" runat="server" Text='<%# Eval("status") %>' Style="display:none" />
                            <asp:Label ID="lblStatus" runat="server" Text='<%# Eval("StatusName") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="RA Bill"><ItemTemplate><asp:Label ID="lblRABillSrNO" runat="server" Text='<%# Eval("RABill_SrNo") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="">
                        <ItemTemplate>
                            <asp:ImageButton ID="imgBtnAddMeasurement" runat="server" AlternateText="MB" CommandName="MBDetails" CommandArgument='<%# Container.DataItemIndex %>' />
                            <asp:Button ID="btnDebit" runat="server" Text="Dr/Cr" CommandName="btnDebit" />
                            <asp:Button ID="btnDelete" runat="server" Text="Delete" CommandName="Remove" OnClientClick="return confirm('Delete this work completion?');" />
                            <asp:Label ID="lblWCDeleteMessage" runat="server" />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" />
        </div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderResult" runat="server" TargetControlID="pnlSearch" />

    <asp:HyperLink ID="HiddenHL" runat="server" />
    <asp:Panel ID="pnlImportWC" runat="server">
        <asp:LinkButton ID="imgbtnClose" runat="server" Text="Close" />
        <asp:FileUpload ID="FileUploadWC" runat="server" />
        <asp:Label ID="Label7" runat="server" Text="Excel workbook" />
        <asp:Button ID="btnUpload" runat="server" Text="Upload" />
        Sheet <asp:DropDownList ID="ddlExcelSheet" runat="server" />
        <asp:CheckBox ID="cbCummulative" runat="server" Text="Cumulative quantity" />
        Start row <asp:TextBox ID="txtStartRow" runat="server" />
        End row <asp:TextBox ID="txtEndRow" runat="server" />
        <asp:Label ID="lblImportErrorMessage" runat="server" />
        <asp:GridView ID="GvImport" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:TemplateField HeaderText="WO Detail"><ItemTemplate><asp:Label ID="lblWODetail_ID" runat="server" Text='<%# Eval("WODetail_ID") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="PS"><ItemTemplate><asp:Label ID="lblPSID" runat="server" Text='<%# Eval("PS_Id") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Description"><ItemTemplate><asp:Label ID="lblDescription" runat="server" Text='<%# Eval("Description") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="No"><ItemTemplate><asp:Label ID="lblNumber" runat="server" Text='<%# Eval("Number") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="L"><ItemTemplate><asp:Label ID="lblLength" runat="server" Text='<%# Eval("Length") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="B"><ItemTemplate><asp:Label ID="lblBreadth" runat="server" Text='<%# Eval("breadth") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="D"><ItemTemplate><asp:Label ID="lblDepth" runat="server" Text='<%# Eval("Depth") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblQty" runat="server" Text='<%# Eval("Qty") %>' /></ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
        <asp:Button ID="ExcelImport" runat="server" Text="Show" />
        <asp:Button ID="imgbtnSave" runat="server" Text="Save" />
    </asp:Panel>
    <ajaxToolkit:ModalPopupExtender ID="ModalPopupImportWC" runat="server" TargetControlID="HiddenHL" PopupControlID="pnlImportWC" CancelControlID="imgbtnClose" />

    <asp:HyperLink ID="HiddenModalSearchPopupLink" runat="server" />
    <asp:Panel ID="pnlMeasurementBook" runat="server">
        <asp:LinkButton ID="LinkButton1" runat="server" Text="Close" />
        <uc:MeasurementBook ID="MeasurementBook" runat="server" />
    </asp:Panel>
    <ajaxToolkit:ModalPopupExtender ID="ModalMBPopup" runat="server" TargetControlID="HiddenModalSearchPopupLink" PopupControlID="pnlMeasurementBook" CancelControlID="LinkButton1" />

    <asp:HyperLink ID="HiddenModalSearchPopupLink1" runat="server" />
    <asp:Panel ID="pnlWorkCompletionBrowse" runat="server">
        <asp:LinkButton ID="LinkButton2" runat="server" Text="Close" />
        <asp:RadioButtonList ID="rbldrcr" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
            <asp:ListItem Value="1" Selected="True">Debit</asp:ListItem>
            <asp:ListItem Value="2">Credit</asp:ListItem>
        </asp:RadioButtonList>
        <asp:UpdatePanel ID="UpPaymentSchedule" runat="server"><ContentTemplate>
        <asp:GridView ID="gvWorkCompletionBrowse" runat="server" AutoGenerateColumns="false" ShowFooter="true">
            <Columns>
                <asp:TemplateField HeaderText="WO No">
                    <ItemTemplate><%# Eval("CVoucher_No") %></ItemTemplate>
                    <FooterTemplate><asp:Label ID="lblWO_NOFooter" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="WC Id / Date">
                    <ItemTemplate><%# Eval("CVoucher_Date", "{0:dd/MM/yyyy}") %></ItemTemplate>
                    <FooterTemplate><asp:Label ID="lblWC_IdFooter" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Qty / Rate / Balance">
                    <ItemTemplate></ItemTemplate>
                    <FooterTemplate><asp:Label ID="lblQtyFooter" runat="server" /> <asp:Label ID="lblrateFooter" runat="server" /> <asp:Label ID="lblWCRateFooter" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Type">
                    <ItemTemplate><asp:HiddenField ID="hidDRType" runat="server" Value='<%# Eval("DrCrType_Id") %>' /><asp:Label ID="lbDRType" runat="server" /></ItemTemplate>
                    <FooterTemplate><asp:DropDownList ID="ddlDrCrType_Id" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Narration">
                    <ItemTemplate><%# Eval("Narration") %></ItemTemplate>
                    <FooterTemplate><asp:TextBox ID="txtNarration" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Remark">
                    <ItemTemplate><%# Eval("Remark") %></ItemTemplate>
                    <FooterTemplate><asp:TextBox ID="txtRemark" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Amount">
                    <ItemTemplate><%# Eval("Amount") %></ItemTemplate>
                    <FooterTemplate><asp:TextBox ID="txtAmount" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Status">
                    <ItemTemplate><asp:HiddenField ID="hidStatus" runat="server" Value='<%# Eval("Is_Approved") %>' /><asp:Label ID="lblStatus" runat="server" /></ItemTemplate>
                    <FooterTemplate><asp:Button ID="btnAdd" runat="server" Text="Add" CommandName="btnAdd" /></FooterTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        </ContentTemplate></asp:UpdatePanel>
    </asp:Panel>
    <ajaxToolkit:ModalPopupExtender ID="ModalWorkCompletionBrowsePopup" runat="server" TargetControlID="HiddenModalSearchPopupLink1" PopupControlID="pnlWorkCompletionBrowse" CancelControlID="LinkButton2" />
</asp:Content>
