<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="true" Inherits="Contractor" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/GSTRegistration.ascx" TagName="GSTRegistration" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/DocumentUpload.ascx" TagName="DocumentUpload" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/contractors.js" type="text/javascript"></script>
    <asp:HiddenField ID="hdConnNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdContractorNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdGridBindType" runat="server" Value="1" />
    <asp:HiddenField ID="hdisConfirm" runat="server" Value="False" />
    <asp:HiddenField ID="hdContrGrpno" runat="server" Value="0" />
    <asp:HiddenField ID="hdDocTypeID" runat="server" Value="45" />
    <asp:HiddenField ID="hDDocType" runat="server" Value="Contractor" />
    <asp:HiddenField ID="hdTemplateID" runat="server" Value="0" />
    <asp:HiddenField ID="hdContractorStatus" runat="server" Value="0" />
    <asp:UpdateProgress ID="UpdateProgress2" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>

    <div id="divContractorList" runat="server">
        <asp:TextBox ID="txtContractorName" runat="server" />
        <ajaxToolkit:TextBoxWatermarkExtender ID="wtProject" runat="server" TargetControlID="txtContractorName" WatermarkText="Contractor Name" />
        <asp:TextBox ID="txtContractorPANNo" runat="server" />
        <ajaxToolkit:TextBoxWatermarkExtender ID="wtContractorPANNo" runat="server" TargetControlID="txtContractorPANNo" WatermarkText="PAN No" />
        <asp:ImageButton ID="imgSearchContractor" runat="server" AlternateText="Search" ImageUrl="~/Images/search.png" />
        <asp:Button ID="btnregSupplier" runat="server" Text="Registered Suppliers" />
        <asp:Button ID="btnAddGroup" runat="server" Text="Contractor Groups" />
        <asp:Button ID="imgbtnNew" runat="server" Text="New" />
        <input type="button" value="Mandatory fields" onclick="ContMandatoryShow();" />
        <div id="divMandatory" style="display: none">
            Page <select id="ddlMandatoryPage" onchange="ContMandatoryControls();"></select>
            <table id="tblMandatory"></table>
            <input type="button" value="Save mandatory fields" onclick="ContMandatorySave();" />
        </div>
        <asp:GridView ID="gvContractorList" runat="server" AutoGenerateColumns="false" CssClass="gridview_style">
            <Columns>
                <asp:TemplateField HeaderText="No">
                    <ItemTemplate><asp:Label ID="lblContractorId" runat="server" Text='<%# Eval("Contno") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Contractor">
                    <ItemTemplate>
                        <asp:LinkButton ID="lnkEdit" runat="server" CommandName="EditRow" Text="Open" />
                        <asp:Label ID="lblContractorName" runat="server" Text='<%# Eval("Contnm") %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="PAN No">
                    <ItemTemplate><asp:Label ID="lblPANNo" runat="server" Text='<%# Eval("PANNo") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="Cont_GroupName" HeaderText="Group" />
                <asp:BoundField DataField="Contractor_Status" HeaderText="Status" />
            </Columns>
        </asp:GridView>
        <uc:Pager ID="GridViewPager" runat="server" />
    </div>

    <div id="divAddContractor" runat="server" visible="false">
        <asp:Button ID="btnBackContractor" runat="server" Text="Back" OnClick="btnbackContractor_Click" />
        <asp:Panel ID="pnlContrHead" runat="server"><asp:Image ID="imgArrows" runat="server" /> Contractor</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlContractor" ExpandControlID="pnlContrHead" CollapseControlID="pnlContrHead" />
        <asp:Panel ID="pnlContractor" runat="server">
            No <asp:Label ID="lblContractorNo" runat="server" />
            Group <asp:DropDownList ID="ddlGroupName" runat="server" />
            Name <asp:TextBox ID="txtContractorNm" runat="server" />
            Owner <asp:TextBox ID="txtOwnerContactPerson" runat="server" />
            Phone 1 <asp:TextBox ID="txtPhoneNo1" runat="server" />
            Contact 2 <asp:TextBox ID="txtContactPerson2" runat="server" />
            Phone 2 <asp:TextBox ID="txtPhoneNo2" runat="server" />
            Status <asp:DropDownList ID="ddlStatus" runat="server" />
            Status remark <asp:TextBox ID="txtStatusRemark" runat="server" />
        </asp:Panel>
        <asp:Panel ID="pnlContactHead" runat="server"><asp:Image ID="imgArrows1" runat="server" /> Contact</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender2" runat="server" TargetControlID="pnlContact" ExpandControlID="pnlContactHead" CollapseControlID="pnlContactHead" />
        <asp:Panel ID="pnlContact" runat="server">
            Office address <asp:TextBox ID="txtAddressOffice" runat="server" TextMode="MultiLine" />
            Residence address <asp:TextBox ID="txtAddressRes" runat="server" TextMode="MultiLine" />
            Office phone <asp:TextBox ID="txtPhoneOffice" runat="server" />
            Residence phone <asp:TextBox ID="txtPhoneRes" runat="server" />
            Mobile <asp:TextBox ID="txtMobile" runat="server" />
            Email <asp:TextBox ID="txtEmail" runat="server" />
            Fax <asp:TextBox ID="txtFaxNo" runat="server" />
            Website <asp:TextBox ID="txtWebsite" runat="server" />
        </asp:Panel>
        <asp:Panel ID="pnlOtherHead" runat="server"><asp:Image ID="imgArrows2" runat="server" /> Other</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlOther" ExpandControlID="pnlOtherHead" CollapseControlID="pnlOtherHead" />
        <asp:Panel ID="pnlOther" runat="server">
            <asp:CheckBox ID="chkRegDate" runat="server" /> Registration date <asp:TextBox ID="txtRegDate" runat="server" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtRegDate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}.*$" ErrorMessage="Invalid date" Display="Dynamic" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtCreditCapacity" ValidationExpression="^\d*\.?\d*$" ErrorMessage="Invalid number" Display="Dynamic" />
            Grading <asp:TextBox ID="txtGrading" runat="server" />
            Credit capacity <asp:TextBox ID="txtCreditCapacity" runat="server" />
        </asp:Panel>
        <asp:Panel ID="pnlLegalHead" runat="server"><asp:Image ID="imgArrows3" runat="server" /> Legal</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender4" runat="server" TargetControlID="pnlLegal" ExpandControlID="pnlLegalHead" CollapseControlID="pnlLegalHead" />
        <asp:Panel ID="pnlLegal" runat="server">
            VAT <asp:TextBox ID="txtVATNo" runat="server" />
            CST <asp:TextBox ID="txtCSTNo" runat="server" />
            LBT <asp:TextBox ID="txtLBTNo" runat="server" />
            PAN <asp:TextBox ID="txtPanNo" runat="server" onchange="ContCheckPAN(this);" />
            TAN <asp:TextBox ID="txtTanNo" runat="server" />
            ST <asp:TextBox ID="txtSTNo" runat="server" />
            Shop act <asp:TextBox ID="txtShopActNo" runat="server" />
            <asp:CheckBox ID="chkExpdate" runat="server" /> Expiry <asp:TextBox ID="txtExpirydate" runat="server" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtExpirydate" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}.*$" ErrorMessage="Invalid date" Display="Dynamic" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtPanNo" ValidationExpression="^[A-Za-z0-9]*$" ErrorMessage="Invalid PAN" Display="Dynamic" />
            Service tax nature <asp:TextBox ID="txtServiceTaxNature" runat="server" />
            Service tax type <asp:TextBox ID="txtServiceTaxType" runat="server" />
            ST exemption availed <asp:DropDownList ID="ddlSTEA" runat="server" />
            ST notification <asp:TextBox ID="txtSTNSerialNo" runat="server" />
            Assessee <asp:TextBox ID="txtServiceTaxAssesse" runat="server" />
            ECC <asp:TextBox ID="txtECCNo" runat="server" />
            Excise commissionerate <asp:TextBox ID="txtExciseCommisionarate" runat="server" />
            PF code <asp:TextBox ID="txtPFCODE" runat="server" />
            ESIC <asp:TextBox ID="txtESICNo" runat="server" />
            Labour welfare <asp:TextBox ID="txtlabourWelfareNo" runat="server" />
            PTRC <asp:TextBox ID="txtPTRCNo" runat="server" />
            PTEC <asp:TextBox ID="txtPTECNo" runat="server" />
            Firm type <asp:DropDownList ID="ddlFirmtype" runat="server" />
            CL licence <asp:TextBox ID="txtCLLicenceNo" runat="server" />
            BOCW <asp:TextBox ID="txtBOCWRegNo" runat="server" />
            Organisation type <asp:DropDownList ID="ddlOrgType" runat="server" />
        </asp:Panel>
        <asp:Panel ID="pnlMoreHead" runat="server"><asp:Image ID="imgArrows4" runat="server" /> Categories</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender5" runat="server" TargetControlID="pnlMore" ExpandControlID="pnlMoreHead" CollapseControlID="pnlMoreHead" />
        <asp:Panel ID="pnlMore" runat="server">
            Library <asp:DropDownList ID="ddlLibrary" runat="server" AutoPostBack="true" />
            <select id="chkCategoryids" runat="server"></select>
        </asp:Panel>
        <asp:Panel ID="pnlMoreRemark" runat="server"><asp:Image ID="imgArrows5" runat="server" /> Remarks</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender6" runat="server" TargetControlID="pnlremark" ExpandControlID="pnlMoreRemark" CollapseControlID="pnlMoreRemark" />
        <asp:Panel ID="pnlremark" runat="server">
            <div id="div1" runat="server">
                <asp:GridView ID="gvRemark" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true" OnRowDataBound="gvRemark_RowDataBound">
                    <Columns>
                        <asp:TemplateField HeaderText="Remark">
                            <ItemTemplate>
                                <asp:Label ID="lblHeaderID" runat="server" Text='<%# Eval("Header_ID") %>' Visible="false" />
                                <asp:Label ID="lblDetailid" runat="server" Text='<%# Eval("Detail_ID") %>' Visible="false" />
                                <asp:HiddenField ID="hdparentid" runat="server" Value='<%# Eval("Parent_Id") %>' />
                                <asp:Label ID="lblHeadername" runat="server" Text='<%# Eval("Header_Name") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Text">
                            <ItemTemplate><asp:TextBox ID="txtRemark" runat="server" Text='<%# Eval("Description") %>' /></ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                </asp:GridView>
            </div>
        </asp:Panel>
        <asp:Button ID="imgbtnSave" runat="server" Text="Save" />
        <i id="iPercent" runat="server" visible="false"></i>
        <asp:Button ID="imgbtnGstRegistration" runat="server" Text="GST" Visible="false" />
        <i id="iTrash" runat="server" visible="false"></i>
        <asp:Button ID="imgbtnDelete" runat="server" Text="Delete" Visible="false" />
        <asp:Button ID="btnCancel" runat="server" Text="Cancel" />
        <asp:Button ID="imgbtnCreateAccount" runat="server" Text="Create Account" Visible="false" />
        <asp:Button ID="imgbtnGst" runat="server" Text="GST" Visible="false" />
        <asp:UpdatePanel ID="UpGst" runat="server"><ContentTemplate><uc:GSTRegistration ID="GSTRegistration1" runat="server" /></ContentTemplate></asp:UpdatePanel>
        <input type="button" id="btnGstNumbers" value="Save GST numbers" onclick="return ContGstSave();" style="display: none" />

        <asp:Panel ID="pnlCont" runat="server"><asp:Image ID="imgArrows51" runat="server" /> Accounts</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender7" runat="server" TargetControlID="pnlContractAccount" ExpandControlID="pnlCont" CollapseControlID="pnlCont" />
        <asp:Panel ID="pnlContractAccount" runat="server">
            <asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
                <ContentTemplate>
                    <span id="lblAccountError" runat="server"></span>
                    Account name <asp:Label ID="lblAcountName" runat="server" />
                    <asp:HiddenField ID="hdAccountId" runat="server" Value="0" />
                    Fixed group <asp:DropDownList ID="ddlFixedGroup" runat="server" AutoPostBack="true" />
                    <asp:CheckBox ID="chkHeader" runat="server" AutoPostBack="true" Text="All" />
                    <asp:Button ID="btnSaveAcc" runat="server" Text="Save Accounts" Visible="false" />
                    <asp:Button ID="ImgBtnRefreshVoucher" runat="server" Text="Refresh" />
                    <div id="divGrid1" runat="server">
                        <asp:GridView ID="gvAccountLink" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                            <Columns>
                                <asp:TemplateField><ItemTemplate><asp:CheckBox ID="chkApply" runat="server" /></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField HeaderText="Company">
                                    <ItemTemplate><asp:Label ID="lblCompanyID" runat="server" Text='<%# Eval("Company_No") %>' /> <%# Eval("Company_Name") %></ItemTemplate>
                                </asp:TemplateField>
                                <asp:TemplateField HeaderText="Account"><ItemTemplate><asp:Label ID="lblAccount" runat="server" /> <select class="contAccountList"></select></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField HeaderText="Group">
                                    <ItemTemplate><asp:DropDownList ID="ddlGroupName" runat="server" AutoPostBack="true" OnSelectedIndexChanged="ddlGroupName_SelectedIndexChanged" /></ItemTemplate>
                                </asp:TemplateField>
                                <asp:TemplateField HeaderText="Fixed group"><ItemTemplate><asp:Label ID="lblFixedGroup" runat="server" /></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField HeaderText="Retention group">
                                    <ItemTemplate><asp:DropDownList ID="drpRetGroup" runat="server" /> <asp:Label ID="lblRentAccount" runat="server" /></ItemTemplate>
                                </asp:TemplateField>
                                <asp:TemplateField>
                                    <HeaderTemplate><asp:ImageButton ID="imgTDS" runat="server" AlternateText="TDS" OnClick="gvAccountLink_RetTdsAccount" /></HeaderTemplate>
                                    <ItemTemplate><asp:Label ID="lblError" runat="server" /></ItemTemplate>
                                </asp:TemplateField>
                                <asp:TemplateField><ItemTemplate><asp:Label ID="lblAccountNo" runat="server" /></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField><ItemTemplate><asp:Label ID="lblFixedGrID" runat="server" /></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField><ItemTemplate><asp:Label ID="lblGroupId" runat="server" /></ItemTemplate></asp:TemplateField>
                                <asp:TemplateField HeaderText="TDS account"><ItemTemplate><asp:DropDownList ID="drpTDSAccount" runat="server" /></ItemTemplate></asp:TemplateField>
                            </Columns>
                        </asp:GridView>
                    </div>
                </ContentTemplate>
            </asp:UpdatePanel>
        </asp:Panel>

        <asp:Panel ID="PnlDocUpl" runat="server"><asp:Image ID="imgArrows511" runat="server" /> Documents</asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender81" runat="server" TargetControlID="pnlExpandDoc" ExpandControlID="PnlDocUpl" CollapseControlID="PnlDocUpl" />
        <asp:Panel ID="pnlExpandDoc" runat="server">
            <uc:DocumentUpload ID="DocUpload1" runat="server" />
        </asp:Panel>
        <asp:Button ID="btnBack" runat="server" Text="Back to list" />
    </div>

    <div id="divContractorGroup" runat="server" visible="false">
        <asp:Button ID="btnbk" runat="server" Text="Back" />
        <asp:GridView ID="gvContractorGroupDetails" runat="server" AutoGenerateColumns="false" DataKeyNames="Cont_GroupID" ShowFooter="true" ShowHeaderWhenEmpty="true">
            <Columns>
                <asp:TemplateField HeaderText="Group">
                    <ItemTemplate><asp:Label ID="lblGroupName" runat="server" Text='<%# Eval("Cont_GroupName") %>' /></ItemTemplate>
                    <EditItemTemplate><asp:TextBox ID="txtGroupName" runat="server" Text='<%# Eval("Cont_GroupName") %>' /></EditItemTemplate>
                    <FooterTemplate><asp:TextBox ID="txtGroupNameFooter" runat="server" /></FooterTemplate>
                </asp:TemplateField>
                <asp:TemplateField>
                    <ItemTemplate>
                        <asp:LinkButton ID="lnkEditGroup" runat="server" CommandName="Edit" Text="Edit" />
                        <asp:LinkButton ID="lnkDeleteGroup" runat="server" CommandName="Delete" Text="Delete" />
                    </ItemTemplate>
                    <EditItemTemplate>
                        <asp:LinkButton ID="lnkUpdateGroup" runat="server" CommandName="Update" Text="Update" />
                        <asp:LinkButton ID="lnkCancelGroup" runat="server" CommandName="Cancel" Text="Cancel" />
                    </EditItemTemplate>
                    <FooterTemplate><asp:LinkButton ID="lnkAddGroup" runat="server" CommandName="AddNew" Text="Add" /></FooterTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>

    <div id="divRegSupplier" runat="server" visible="false">
        <asp:Panel ID="Panel1" runat="server">
            Contractor <asp:DropDownList ID="ddlCont" runat="server" AutoPostBack="true" />
            <select id="chkSupplierids" runat="server"></select>
            <input type="hidden" id="Hidden1" runat="server" />
            <asp:Button ID="btnSaveRegCont" runat="server" Text="Register" OnClick="btnSaveRegCont_Click" />
        </asp:Panel>
    </div>
</asp:Content>
