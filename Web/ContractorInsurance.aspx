<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="ContractorInsurance" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/DocumentUpload.ascx" TagName="DocumentUpload" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <asp:HiddenField ID="hdDocTypeID" runat="server" Value="46" />
    <asp:HiddenField ID="hDDocType" runat="server" Value="Insurance" />
    <asp:HiddenField ID="hdContractorNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdDocID" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjectSearchType" runat="server" Value="1" />
    <asp:HiddenField ID="hdContractorSearchType" runat="server" Value="3" />
    <asp:HiddenField ID="hdWOSearchType" runat="server" />
    <asp:HiddenField ID="hdLabourSearchType" runat="server" />
    <asp:HiddenField ID="hdExecutedbySearchType" runat="server" />
    <asp:HiddenField ID="hdnSearchList" runat="server" />
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdFilePath" runat="server" />
    <asp:HiddenField ID="hdExtension" runat="server" />
    <asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
        <ContentTemplate>
            <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
            <asp:Panel ID="pnlAddHead" runat="server">Insurance Policy <asp:Image ID="imgArrows2" runat="server" AlternateText="" /></asp:Panel>
            <asp:Panel ID="pnlAdd" runat="server">
                Contractor <asp:DropDownList ID="ddlContracting" runat="server" />
                Project <asp:DropDownList ID="ddlproject" runat="server" AutoPostBack="true" OnSelectedIndexChanged="ddlproject_SelectedIndexChanged" />
                Policy Type <asp:DropDownList ID="ddlpolicytype" runat="server" />
                Policy No <asp:DropDownList ID="ddlpolicyNo" runat="server" AutoPostBack="true" />
                <asp:TextBox ID="txtPolicyno" runat="server" Visible="false" />
                Start <asp:TextBox ID="txtFromDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Invalid date" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".{0,30}" ErrorMessage="Invalid date" />
                End <asp:TextBox ID="txtToDate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Invalid date" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".{0,30}" ErrorMessage="Invalid date" />
                Persons <asp:TextBox ID="txtnoofperson" runat="server" />
                Work Status <asp:DropDownList ID="ddlworkingstatus" runat="server">
                    <asp:ListItem Value="0">Working</asp:ListItem>
                    <asp:ListItem Value="1">Not Working</asp:ListItem>
                </asp:DropDownList>
                Location <asp:TextBox ID="txtlocation" runat="server" />
                Remark <asp:TextBox ID="txtremark" runat="server" />
                <asp:Button ID="imgbtnsave" runat="server" Text="Save" />
                <asp:Button ID="imgbtnNew" runat="server" Text="New" CausesValidation="false" />
                <asp:Button ID="imgbtnReset" runat="server" Text="Reset" CausesValidation="false" OnClientClick="location.href = location.href; return false;" />
            </asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" ExpandControlID="pnlAddHead" CollapseControlID="pnlAddHead" ImageControlID="imgArrows2" />
            <asp:Panel ID="pnlAddHead1" runat="server">Documents <asp:Image ID="imgArrows3" runat="server" AlternateText="" /></asp:Panel>
            <asp:Panel ID="pnlAdd1" runat="server">
                <uc:DocumentUpload ID="DocUpload1" runat="server" />
            </asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlAdd1" ExpandControlID="pnlAddHead1" CollapseControlID="pnlAddHead1" ImageControlID="imgArrows3" />
            <asp:Panel ID="pnlAddHead2" runat="server">Print <asp:Image ID="imgArrows4" runat="server" AlternateText="" /></asp:Panel>
            <asp:Panel ID="pnlAdd2" runat="server">
                <asp:RadioButtonList ID="rbdstartend" runat="server" RepeatDirection="Horizontal">
                    <asp:ListItem Value="0" Selected="True">Policy Start</asp:ListItem>
                    <asp:ListItem Value="1">Policy End</asp:ListItem>
                </asp:RadioButtonList>
                From <asp:TextBox ID="txtprintfromdate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator5" runat="server" ControlToValidate="txtprintfromdate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Invalid date" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator6" runat="server" ControlToValidate="txtprintfromdate" ValidationExpression=".{0,30}" ErrorMessage="Invalid date" />
                To <asp:TextBox ID="txtprinttodate" runat="server" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator7" runat="server" ControlToValidate="txtprinttodate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}" ErrorMessage="Invalid date" />
                <asp:RegularExpressionValidator ID="RegularExpressionValidator8" runat="server" ControlToValidate="txtprinttodate" ValidationExpression=".{0,30}" ErrorMessage="Invalid date" />
                Policy Status <asp:DropDownList ID="ddlPringPolicystatus" runat="server">
                    <asp:ListItem Value="-1">All</asp:ListItem>
                    <asp:ListItem Value="0">Live</asp:ListItem>
                    <asp:ListItem Value="1">Expired</asp:ListItem>
                    <asp:ListItem Value="2">No End Date</asp:ListItem>
                </asp:DropDownList>
                Work Status <asp:DropDownList ID="ddlprintworkingStatus" runat="server">
                    <asp:ListItem Value="-1">All</asp:ListItem>
                    <asp:ListItem Value="0">Working</asp:ListItem>
                    <asp:ListItem Value="1">Not Working</asp:ListItem>
                </asp:DropDownList>
                <asp:Button ID="btnExcel" runat="server" Text="Excel" />
                <asp:Button ID="cmdOverriteExcel" runat="server" Text="Excel" Visible="false" />
                <asp:Button ID="btnPrint" runat="server" Text="Print" />
            </asp:Panel>
            <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender2" runat="server" TargetControlID="pnlAdd2" ExpandControlID="pnlAddHead2" CollapseControlID="pnlAddHead2" ImageControlID="imgArrows4" />
        </ContentTemplate>
        <Triggers>
            <asp:PostBackTrigger ControlID="btnPrint" />
            <asp:PostBackTrigger ControlID="btnExcel" />
        </Triggers>
    </asp:UpdatePanel>
    <uc:SearchModalPopup ID="SearchModalPopup1" runat="server" />
</asp:Content>
