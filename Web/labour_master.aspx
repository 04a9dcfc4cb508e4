<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/MainMaster.master" Inherits="labour_master" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
<asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
<ContentTemplate>
    <asp:HiddenField ID="hdEid" runat="server" Value="0" />
    <asp:HiddenField ID="hdConnNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdLibNo" runat="server" />
    <asp:HiddenField ID="hdContractorNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdGridBindType" runat="server" Value="1" />
    <asp:HiddenField ID="hdisConfirm" runat="server" />
    <asp:HiddenField ID="hdContrGrpno" runat="server" Value="0" />
    <asp:HiddenField ID="hdDocTypeID" runat="server" />
    <asp:HiddenField ID="hDDocType" runat="server" />
    <asp:HiddenField ID="hdTemplateID" runat="server" />
    <input type="hidden" id="hdMode" runat="server" />
    <input type="hidden" id="Hidden1" runat="server" />

    <div id="divContractorList" runat="server">
        <h2>Labour Master</h2>
        Labour name <asp:TextBox ID="txtLabourName" runat="server" />
        <asp:ImageButton ID="imgSearchContractor" runat="server" AlternateText="Search" ImageUrl="~/Images/search.png" />
        <asp:Button ID="imgbtnNew" runat="server" Text="New" />
        <asp:GridView ID="gvLabourList" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" EmptyDataText="No labour found.">
            <Columns>
                <asp:TemplateField HeaderText="Code">
                    <ItemTemplate>
                        <asp:Label ID="lblContractorId" runat="server" Text='<%# Eval("Emp_Id") %>' Visible="false" />
                        <asp:LinkButton ID="lnkEdit" runat="server" CommandName="EditRow" Text='<%# Eval("Employee_No") %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Labour name">
                    <ItemTemplate><asp:Label ID="lblContractorName" runat="server" Text='<%# Eval("EmployeeName") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="Mobile1" HeaderText="Mobile" />
                <asp:BoundField DataField="Status" HeaderText="Status" />
            </Columns>
        </asp:GridView>
        <uc:Pager ID="GridViewPager" runat="server" />
    </div>

    <div id="divAddContractor" runat="server" visible="false">
        <asp:Panel ID="pnlContrHead" runat="server"><asp:Image ID="imgArrows" runat="server" ImageUrl="~/Images/minusnew.gif" /> Labour</asp:Panel>
        <asp:Panel ID="pnlContractor" runat="server">
            Employee code <asp:TextBox ID="txtEmployeeCode" runat="server" />
            Title <asp:DropDownList ID="ddltital" runat="server" />
            First name <asp:TextBox ID="txtfname" runat="server" />
            Middle name <asp:TextBox ID="txtmname" runat="server" />
            Last name <asp:TextBox ID="txtlname" runat="server" />
            Status <asp:DropDownList ID="ddlstatus" runat="server" />
            Joining date <asp:TextBox ID="txtJoiningDate" runat="server" />
            Leaving date <asp:TextBox ID="txtleaveingdate" runat="server" />
            Leaving reason <asp:DropDownList ID="ddlLeavingReasons" runat="server" />
            Employment type <asp:DropDownList ID="ddlEmploymentTypes" runat="server" />
            Biometric ref. no. <asp:TextBox ID="txtBiometricRefNo" runat="server" />
            Daily wages <asp:TextBox ID="txtDailywages" runat="server" />
        </asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlContractor" CollapseControlID="pnlContrHead" ExpandControlID="pnlContrHead" ImageControlID="imgArrows" />
        <asp:Panel ID="pnlContactHead" runat="server"><asp:Image ID="imgArrows1" runat="server" ImageUrl="~/Images/minusnew.gif" /> Personal</asp:Panel>
        <asp:Panel ID="pnlContact" runat="server">
            Father's name <asp:TextBox ID="txtfathername" runat="server" />
            Mother's name <asp:TextBox ID="txtmothername" runat="server" />
            Gender <asp:DropDownList ID="ddlgender" runat="server" />
            Date of birth <asp:TextBox ID="txtDOB" runat="server" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtDOB" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Date as dd/mm/yyyy" Display="Dynamic" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtJoiningDate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Date as dd/mm/yyyy" Display="Dynamic" />
            Blood group <asp:DropDownList ID="ddlBloodGroup" runat="server" />
            Marital status <asp:DropDownList ID="ddlMaritialStatus" runat="server" />
            Spouse's name <asp:TextBox ID="txtSpouceName" runat="server" />
            Identification marks <asp:TextBox ID="txtIdentificationMarks" runat="server" />
            PAN <asp:TextBox ID="txtpan" runat="server" />
            Aadhaar no. <asp:TextBox ID="txtAadharNo" runat="server" />
            UAN <asp:TextBox ID="txtUAN" runat="server" />
            PF no. <asp:TextBox ID="txtpf" runat="server" />
            PF start date <asp:TextBox ID="txtPFstartdate" runat="server" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator5" runat="server" ControlToValidate="txtPFstartdate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Date as dd/mm/yyyy" Display="Dynamic" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator6" runat="server" ControlToValidate="txtleaveingdate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Date as dd/mm/yyyy" Display="Dynamic" />
            ESI no. <asp:TextBox ID="txtesino" runat="server" />
            Passport no. <asp:TextBox ID="txtpassportno" runat="server" />
            Passport issued by <asp:TextBox ID="txtpassprotissuedby" runat="server" />
        </asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender2" runat="server" TargetControlID="pnlContact" CollapseControlID="pnlContactHead" ExpandControlID="pnlContactHead" ImageControlID="imgArrows1" />
        <asp:Panel ID="pnlOtherHead" runat="server"><asp:Image ID="imgArrows2" runat="server" ImageUrl="~/Images/minusnew.gif" /> Contact</asp:Panel>
        <asp:Panel ID="pnlOther" runat="server">
            Permanent address <asp:TextBox ID="txtPermanentAddress" runat="server" TextMode="MultiLine" />
            Temporary address <asp:TextBox ID="txtTemporaryAddress" runat="server" TextMode="MultiLine" />
            Mobile 1 <asp:TextBox ID="txtmobile1" runat="server" />
            Mobile 2 <asp:TextBox ID="txtmobile2" runat="server" />
            E-mail 1 <asp:TextBox ID="txtemail1" runat="server" />
            E-mail 2 <asp:TextBox ID="txtemail2" runat="server" />
            Telephone office 1 <asp:TextBox ID="txttelephoneoffice1" runat="server" />
            Telephone office 2 <asp:TextBox ID="txttelephoneoffice2" runat="server" />
            Telephone residence <asp:TextBox ID="txttelephoneResidence" runat="server" />
        </asp:Panel>
        <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlOther" CollapseControlID="pnlOtherHead" ExpandControlID="pnlOtherHead" ImageControlID="imgArrows2" />
        <asp:Button ID="imgbtnSave" runat="server" Text="Save" />
        <asp:Button ID="btnBack" runat="server" Text="Back" CausesValidation="false" />
        <asp:Button ID="btnBackContractor" runat="server" Text="Cancel" CausesValidation="false" OnClick="btnbackContractor_Click" />
    </div>

    <div id="divContractorGroup" runat="server" visible="false">
        <asp:Button ID="btnbk" runat="server" Text="Back" CausesValidation="false" />
    </div>
    <div id="divRegSupplier" runat="server" visible="false"></div>
</ContentTemplate>
</asp:UpdatePanel>
<asp:UpdateProgress ID="UpdateProgress2" runat="server" AssociatedUpdatePanelID="UpPaymentSchedule"><ProgressTemplate>Please wait...</ProgressTemplate></asp:UpdateProgress>
</asp:Content>
