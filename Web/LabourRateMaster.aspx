<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/MainMaster.master" Inherits="LabourRateMaster" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
<script src="/Scripts/labour.js" type="text/javascript"></script>
<asp:ObjectDataSource ID="odsLibrary" runat="server" TypeName="DataAccessLayer.RateMasterDL" SelectMethod="GetLibraryList">
    <SelectParameters><asp:SessionParameter Name="GUID" SessionField="GUID" Type="Int32" /></SelectParameters>
</asp:ObjectDataSource>
<asp:ObjectDataSource ID="odsTaxScheme" runat="server" TypeName="DataAccessLayer.RateMasterDL" SelectMethod="GetTaxScheme">
    <SelectParameters><asp:SessionParameter Name="GUID" SessionField="GUID" Type="Int32" /></SelectParameters>
</asp:ObjectDataSource>
<asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
<ContentTemplate>
    <h2>Labour Rate Master</h2>
    <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" ImageUrl="~/Images/minusnew.gif" /> Filter</asp:Panel>
    <asp:Panel ID="pnlFilter" runat="server">
        Library <asp:DropDownList ID="ddlFilterLibNo" runat="server" AutoPostBack="true" DataSourceID="odsLibrary" DataTextField="Lib_Name" DataValueField="Lib_No" AppendDataBoundItems="true" onchange="CopyTo('hdFilterLibId', this.value)"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        Rate list <asp:Label ID="lblRateList" runat="server" />
        <asp:ImageButton ID="btnRateList" runat="server" AlternateText="Rate lists" ImageUrl="~/Images/search.png" />
        Labour category <asp:DropDownList ID="ddlFilterLabourCat" runat="server" AutoPostBack="true" />
        Labour <asp:DropDownList ID="ddlFilterLabour" runat="server" AutoPostBack="true" />
        Contractor <asp:DropDownList ID="ddlFilterContractor" runat="server" AutoPostBack="true" />
        <asp:CheckBox ID="chkShowAll" runat="server" Text="Show all" />
        <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
        <asp:Button ID="imgBtnReset" runat="server" Text="Reset" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />

    <asp:HyperLink ID="HiddenModalSearchPopupLink" runat="server" />
    <asp:Panel ID="Panel1" runat="server">
        <asp:UpdatePanel ID="UpdatePanel111" runat="server">
        <ContentTemplate>
            <asp:TreeView ID="tvLabourRate" runat="server" ShowLines="true" />
            New rate list <asp:TextBox ID="txtNameNew" runat="server" />
            <asp:Button ID="btnAdd" runat="server" Text="Add" />
            <asp:Button ID="btnOk" runat="server" Text="OK" />
            <asp:Button ID="SaveRateList" runat="server" Text="Save" Visible="false" />
            <asp:LinkButton ID="LinkButton1" runat="server" Text="Close" />
        </ContentTemplate>
        </asp:UpdatePanel>
    </asp:Panel>
    <ajaxToolkit:ModalPopupExtender ID="ModalRatelistPopup" runat="server" TargetControlID="HiddenModalSearchPopupLink" PopupControlID="Panel1" CancelControlID="LinkButton1" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrow1" runat="server" ImageUrl="~/Images/minusnew.gif" /> Rates <asp:Label ID="lblRateListName1" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        <span id="btnCopyicon" runat="server" visible="false"></span><asp:Button ID="btnCopy" runat="server" Text="Copy" Visible="false" />
        <span id="btnInvalidateicon" runat="server" visible="false"></span><asp:Button ID="btnInvalidate" runat="server" Text="Invalidate" Visible="false" />
        <span id="btnApproveicon" runat="server"></span><asp:Button ID="btnApprove" runat="server" Text="Approve" />
        <span id="btnSaveicon" runat="server" visible="false"></span><asp:Button ID="btnSave" runat="server" Text="Save copies" Visible="false" />
        <span id="imgBtnPrinticon" runat="server"></span><asp:Button ID="imgBtnPrint" runat="server" Text="Print" />
        <span id="imgBtnExporticon" runat="server"></span><asp:Button ID="imgBtnExcel" runat="server" Text="Excel" />
        <asp:ImageButton ID="imgbtnViewModal" runat="server" Visible="false" />
        <div id="divGrid" runat="server">
            <asp:GridView ID="gvLabourRateList" runat="server" AutoGenerateColumns="false" CssClass="gridview_style">
                <Columns>
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:CheckBox ID="chkselect" runat="server" />
                            <asp:Label ID="lblLRMDetail_Id" runat="server" Text='<%# Eval("LRMDetail_Id") %>' Visible="false" />
                            <asp:Label ID="lblLRMid" runat="server" Text='<%# Eval("LRM_Id") %>' Visible="false" />
                            <asp:Label ID="lblLabour_Id" runat="server" Text='<%# Eval("Labour_Id") %>' Visible="false" />
                            <asp:Label ID="lblcontractor_Id" runat="server" Text='<%# Eval("contractor_Id") %>' Visible="false" />
                            <asp:HiddenField ID="hdfContractor" runat="server" Value='<%# Eval("contno") %>' />
                            <asp:Label ID="lblComId" runat="server" Text='<%# Eval("Unit_Commercial") %>' Visible="false" />
                            <asp:Label ID="lblControltype" runat="server" Text='<%# Eval("Control_Type") %>' Visible="false" />
                            <asp:Label ID="lblquotationDet" runat="server" Text='<%# Eval("QuotationDetail_Id") %>' Visible="false" />
                            <asp:Label ID="lblTaxSchemeid" runat="server" Text='<%# Eval("Tax_Scheme_Id") %>' Visible="false" />
                            <asp:Label ID="lblDetail_Status" runat="server" Text='<%# Eval("Detail_Status") %>' Visible="false" />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Labour"><ItemTemplate><asp:Label ID="lblLabour" runat="server" Text='<%# Eval("Labour_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Unit"><ItemTemplate><asp:Label ID="lblEstUnit" runat="server" Text='<%# Eval("Unit_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Conv."><ItemTemplate><asp:Label ID="lblConvFact" runat="server" Text='<%# Eval("Conversion_Factor") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Comm. unit"><ItemTemplate><asp:Label ID="lblComUnit" runat="server" Text='<%# Eval("Comm_Unit_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Contractor"><ItemTemplate><asp:Label ID="lblContractor" runat="server" Text='<%# Eval("contnm") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:Label ID="lblRate" runat="server" Text='<%# Eval("Net_Rate") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Disc."><ItemTemplate><asp:Label ID="lbldisc" runat="server" Text='<%# Eval("Discount") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Credit days"><ItemTemplate><asp:Label ID="lblCrDays" runat="server" Text='<%# Eval("Credit") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Material rate"><ItemTemplate><asp:Label ID="lblMaterialRate" runat="server" Text='<%# Eval("mat_rate") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Tax scheme"><ItemTemplate><asp:LinkButton ID="lnkTaxSchemeName" runat="server" Text='<%# Eval("Tax_Scheme_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Taxes">
                        <ItemTemplate>
                            <asp:Label ID="lblHead1" runat="server" Text='<%# Eval("T1_Name") %>' /> <asp:Label ID="lblET1" runat="server" Text='<%# Eval("T1_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead2" runat="server" Text='<%# Eval("T2_Name") %>' /> <asp:Label ID="lblSTax1" runat="server" Text='<%# Eval("T2_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead3" runat="server" Text='<%# Eval("T3_Name") %>' /> <asp:Label ID="lblVat121" runat="server" Text='<%# Eval("T3_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead4" runat="server" Text='<%# Eval("T4_Name") %>' /> <asp:Label ID="lblV41" runat="server" Text='<%# Eval("T4_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead5" runat="server" Text='<%# Eval("T5_Name") %>' /> <asp:Label ID="lblOct31" runat="server" Text='<%# Eval("T5_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead6" runat="server" Text='<%# Eval("T6_Name") %>' /> <asp:Label ID="lblSRTX1" runat="server" Text='<%# Eval("T6_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead7" runat="server" Text='<%# Eval("T7_Name") %>' /> <asp:Label ID="lblWCT1" runat="server" Text='<%# Eval("T7_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead8" runat="server" Text='<%# Eval("T8_Name") %>' /> <asp:Label ID="lblT81" runat="server" Text='<%# Eval("T8_Amt", "{0:F2}") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Total tax"><ItemTemplate><asp:Label ID="lblTottax" runat="server" Text='<%# Eval("Total_Tax", "{0:F2}") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Net rate"><ItemTemplate><asp:Label ID="lblNetRate" runat="server" Text='<%# Eval("NetRate1") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="User"><ItemTemplate><asp:Label ID="lblUser" runat="server" Text='<%# Eval("User_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Date"><ItemTemplate><asp:Label ID="lblEntryDate" runat="server" Text='<%# Eval("LRMDetail_Date") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Remark"><ItemTemplate><asp:Label ID="lblRemark" runat="server" Text='<%# Eval("LRM_Remark") %>' /></ItemTemplate></asp:TemplateField>
                </Columns>
            </asp:GridView>
            <asp:GridView ID="gvRateCopy" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" Visible="false">
                <Columns>
                    <asp:TemplateField HeaderText="Labour">
                        <ItemTemplate>
                            <asp:Label ID="lblLabourD" runat="server" Text='<%# Eval("Labour_Name") %>' />
                            <asp:Label ID="lblLRMDetail_IdD" runat="server" Text='<%# Eval("LRMDetail_Id") %>' Visible="false" />
                            <asp:Label ID="lblLRMidD" runat="server" Text='<%# Eval("LRM_Id") %>' Visible="false" />
                            <asp:Label ID="lblLabour_IdD" runat="server" Text='<%# Eval("Labour_Id") %>' Visible="false" />
                            <asp:Label ID="lblcontractor_IdD" runat="server" Text='<%# Eval("contractor_Id") %>' Visible="false" />
                            <asp:Label ID="lblControltypeD" runat="server" Text='<%# Eval("Control_Type") %>' Visible="false" />
                            <asp:Label ID="lblquotationDetD" runat="server" Text='<%# Eval("QuotationDetail_Id") %>' Visible="false" />
                            <asp:Label ID="lblDetail_StatusD" runat="server" Text='<%# Eval("Detail_Status") %>' Visible="false" />
                            <asp:Label ID="lblComIdD" runat="server" Text='<%# Eval("Unit_Commercial") %>' Visible="false" />
                            <asp:Label ID="lblTaxSchemeid1" runat="server" Text='<%# Eval("Tax_Scheme_Id") %>' Visible="false" />
                            <asp:HiddenField ID="hdfContractor" runat="server" Value='<%# Eval("contno") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Unit"><ItemTemplate><asp:Label ID="lblEstUnitD" runat="server" Text='<%# Eval("Unit_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Conv."><ItemTemplate><asp:TextBox ID="txtConvFactD" runat="server" Text='<%# Eval("Conversion_Factor") %>' Columns="4" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Comm. unit"><ItemTemplate><asp:Label ID="lblComUnitD" runat="server" Text='<%# Eval("Comm_Unit_Name") %>' Visible="false" /><asp:DropDownList ID="ddlComUnitD" runat="server" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Contractor"><ItemTemplate><asp:Label ID="lblContractorD" runat="server" Text='<%# Eval("contnm") %>' Visible="false" /><asp:DropDownList ID="ddlContractorD" runat="server" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Old rate"><ItemTemplate><asp:TextBox ID="lblRateD" runat="server" Text='<%# Eval("Net_Rate") %>' ReadOnly="true" Columns="6" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Rate"><ItemTemplate><asp:TextBox ID="txtRate" runat="server" Text='<%# Eval("Net_Rate") %>' AutoPostBack="true" OnTextChanged="txtRate_TextChanged" Columns="6" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Disc. %"><ItemTemplate><asp:TextBox ID="txtdiscD" runat="server" Text='<%# Eval("Discount") %>' AutoPostBack="true" OnTextChanged="txtdiscD_TextChanged" Columns="4" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Credit days"><ItemTemplate><asp:TextBox ID="txtRateCredit" runat="server" Text='<%# Eval("Credit") %>' Columns="4" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Material rate"><ItemTemplate><asp:Label ID="lblMaterialRateD" runat="server" Text='<%# Eval("mat_rate") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Tax scheme"><ItemTemplate><asp:LinkButton ID="lnkTaxSchemeName1" runat="server" Text='<%# Eval("Tax_Scheme_Name") %>' /><asp:DropDownList ID="ddlTaxScheme1" runat="server" AutoPostBack="true" OnSelectedIndexChanged="ddlTaxScheme1_SelectedIndexChanged" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Taxes">
                        <ItemTemplate>
                            <asp:Label ID="lblHead11" runat="server" Text='<%# Eval("T1_Name") %>' /> <asp:Label ID="lblET11" runat="server" Text='<%# Eval("T1_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead12" runat="server" Text='<%# Eval("T2_Name") %>' /> <asp:Label ID="lblSTax11" runat="server" Text='<%# Eval("T2_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead13" runat="server" Text='<%# Eval("T3_Name") %>' /> <asp:Label ID="lblVat1211" runat="server" Text='<%# Eval("T3_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead14" runat="server" Text='<%# Eval("T4_Name") %>' /> <asp:Label ID="lblV411" runat="server" Text='<%# Eval("T4_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead15" runat="server" Text='<%# Eval("T5_Name") %>' /> <asp:Label ID="lblOct311" runat="server" Text='<%# Eval("T5_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead16" runat="server" Text='<%# Eval("T6_Name") %>' /> <asp:Label ID="lblSRTX11" runat="server" Text='<%# Eval("T6_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead17" runat="server" Text='<%# Eval("T7_Name") %>' /> <asp:Label ID="lblWCT11" runat="server" Text='<%# Eval("T7_Amt", "{0:F2}") %>' />
                            <asp:Label ID="lblHead18" runat="server" Text='<%# Eval("T8_Name") %>' /> <asp:Label ID="lblT811" runat="server" Text='<%# Eval("T8_Amt", "{0:F2}") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Total tax"><ItemTemplate><asp:Label ID="lblTottax1" runat="server" Text='<%# Eval("Total_Tax", "{0:F2}") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Net rate"><ItemTemplate><asp:Label ID="lblNetRateD" runat="server" Text='<%# Eval("NetRate1") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="User"><ItemTemplate><asp:Label ID="lblUserD" runat="server" Text='<%# Eval("User_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Date"><ItemTemplate><asp:Label ID="lblEntryDateD" runat="server" Text='<%# Eval("LRMDetail_Date") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Remark"><ItemTemplate><asp:Label ID="lblRemarkD" runat="server" Text='<%# Eval("LRM_Remark") %>' /></ItemTemplate></asp:TemplateField>
                </Columns>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" />
        </div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender2" runat="server" TargetControlID="pnlSearch" CollapseControlID="pnlSearchHead" ExpandControlID="pnlSearchHead" ImageControlID="imgArrow1" />

    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" ImageUrl="~/Images/minusnew.gif" /> Add rate <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
    <div id="divAddEditRate" runat="server">
        Labour category <asp:DropDownList ID="ddlNewLabourCat" runat="server" AutoPostBack="true" />
        Labour <asp:DropDownList ID="ddlNewLabour" runat="server" AutoPostBack="true" onchange="CopyTo('hdNewLabourListId', this.value)" />
        Unit <asp:TextBox ID="txtEstUnit" runat="server" />
        Conversion factor <asp:TextBox ID="txtConvFact" runat="server" />
        Commercial unit <asp:DropDownList ID="ddlCommUnit" runat="server" onchange="CopyTo('hdNewComUnit', this.value)" />
        Contractor <asp:DropDownList ID="ddlNewContractor" runat="server" AutoPostBack="true" onchange="CopyTo('hdNewContractorId', this.value)" />
        Credit days <asp:TextBox ID="txtCreditDays" runat="server" />
        User <asp:TextBox ID="txtUser" runat="server" ReadOnly="true" />
        Entry date <asp:TextBox ID="txtEntryDate" runat="server" ReadOnly="true" />
        Rate <asp:TextBox ID="txtRate" runat="server" />
        Material rate <asp:TextBox ID="txtMaterialRate" runat="server" />
        Tax scheme <asp:DropDownList ID="ddlTaxScheme" runat="server" AutoPostBack="true" DataSourceID="odsTaxScheme" DataTextField="Tax_Scheme_Name" DataValueField="Tax_Scheme_Id" AppendDataBoundItems="true" onchange="CopyTo('hdNewTaxScheme', this.value)"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        <span id="lblhead1" runat="server">T1</span> <asp:TextBox ID="txtET" runat="server" ReadOnly="true" Columns="6" />
        <span id="lblhead2" runat="server">T2</span> <asp:TextBox ID="txtStax" runat="server" ReadOnly="true" Columns="6" />
        <span id="lblhead3" runat="server">T3</span> <asp:TextBox ID="txtV125" runat="server" ReadOnly="true" Columns="6" />
        <span id="lblhead4" runat="server">T4</span> <asp:TextBox ID="txtV4" runat="server" ReadOnly="true" Columns="6" />
        <span id="lblhead5" runat="server">T5</span> <asp:TextBox ID="txtOct3" runat="server" ReadOnly="true" Columns="6" />
        <span id="lblhead6" runat="server">T6</span> <asp:TextBox ID="txtSRTX" runat="server" ReadOnly="true" Columns="6" />
        <span id="lblhead7" runat="server">T7</span> <asp:TextBox ID="txtWCT" runat="server" ReadOnly="true" Columns="6" />
        <span id="lblhead8" runat="server">T8</span> <asp:TextBox ID="txtT8" runat="server" ReadOnly="true" Columns="6" />
        Total tax <asp:TextBox ID="txtTottax" runat="server" ReadOnly="true" />
        Net rate <asp:TextBox ID="txtNetRate" runat="server" ReadOnly="true" />
        Remark <asp:TextBox ID="txtRemark" runat="server" />
        <asp:Button ID="imgBtnSave" runat="server" Text="Save rate" />
        <asp:Button ID="btnReset" runat="server" Text="Reset" />
    </div>
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />

    <asp:HiddenField ID="hdFilterLibId" runat="server" Value="0" />
    <asp:HiddenField ID="hdLRMId" runat="server" Value="0" />
    <asp:HiddenField ID="hdFilterContractorId" runat="server" Value="0" />
    <asp:HiddenField ID="hdFilterLabourCatId" runat="server" Value="0" />
    <asp:HiddenField ID="hdFilterLabourListId" runat="server" Value="0" />
    <asp:HiddenField ID="hdNewContractorId" runat="server" Value="0" />
    <asp:HiddenField ID="hdNewLabourCatId" runat="server" Value="0" />
    <asp:HiddenField ID="hdNewLabourListId" runat="server" Value="0" />
    <asp:HiddenField ID="hdNewComUnit" runat="server" Value="0" />
    <asp:HiddenField ID="hdNewTaxScheme" runat="server" Value="0" />
    <asp:HiddenField ID="hdInvalid" runat="server" Value="0" />
    <asp:HiddenField ID="hdLabourName" runat="server" />
    <asp:HiddenField ID="hdContractorName" runat="server" />
</ContentTemplate>
</asp:UpdatePanel>
<asp:UpdateProgress ID="PageUpdateProgress" runat="server" AssociatedUpdatePanelID="UpPaymentSchedule"><ProgressTemplate>Please wait...</ProgressTemplate></asp:UpdateProgress>
</asp:Content>
