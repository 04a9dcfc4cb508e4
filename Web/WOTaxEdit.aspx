<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Culture="en-IN" Inherits="WOTaxEdit" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
<script src="/Scripts/workorders.js" type="text/javascript"></script>
<asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
<asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
<ContentTemplate>
    <asp:HiddenField ID="hdnSearchList" runat="server" />
    <asp:HiddenField ID="hdLibNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProjNo" runat="server" Value="0" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" Value="0" />
    <asp:HiddenField ID="hdWONo" runat="server" Value="0" />
    <asp:HiddenField ID="hdNewTaxScheme" runat="server" Value="0" />

    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Work Order Tax Edit</asp:Panel>
    <asp:Panel ID="pnlAdd" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" />
        Contractor <asp:DropDownList ID="ddlContract" runat="server" />
        Work order <asp:DropDownList ID="ddlWONo" runat="server" />
        From <asp:TextBox ID="txtFromDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" EnableClientScript="false" Display="Dynamic" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$|^\d{4}-\d{2}-\d{2}$" ErrorMessage="Invalid date" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" EnableClientScript="false" Display="Dynamic" ValidationExpression=".{0,10}" ErrorMessage="Invalid date" />
        To <asp:TextBox ID="txtToDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" ValidationExpression="^\d{1,2}/\d{1,2}/\d{4}$|^\d{4}-\d{2}-\d{2}$" ErrorMessage="Invalid date" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" ValidationExpression=".{0,10}" ErrorMessage="Invalid date" />
        <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" EnableClientScript="false" Display="Dynamic" Operator="DataTypeCheck" Type="String" ErrorMessage="Invalid date range" />
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Show" />
        <asp:Button ID="imgbtnReset" runat="server" Text="Reset" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderFilter" runat="server" TargetControlID="pnlAdd" ExpandControlID="pnlAddHead" CollapseControlID="pnlAddHead" />

    <asp:Panel ID="pnlSearchHead" runat="server"><asp:Image ID="imgArrows1" runat="server" AlternateText="" /> Lines</asp:Panel>
    <asp:Panel ID="pnlSearch" runat="server">
        <asp:DropDownList ID="ddlApplyAll" runat="server">
            <asp:ListItem Value="0">--Select--</asp:ListItem>
            <asp:ListItem Value="1">Work Tax %</asp:ListItem>
            <asp:ListItem Value="2">Work Tax On %</asp:ListItem>
            <asp:ListItem Value="3">Service Tax %</asp:ListItem>
            <asp:ListItem Value="4">Service Tax On %</asp:ListItem>
            <asp:ListItem Value="5">Tax Scheme</asp:ListItem>
        </asp:DropDownList>
        <asp:TextBox ID="txtTaxValue" runat="server" Columns="6" />
        <asp:DropDownList ID="ddlTaxScheme" runat="server" />
        <asp:Button ID="imgbtnApplyAll" runat="server" Text="Apply to selected" />
        <div id="divGrid1" runat="server">
            <asp:GridView ID="gvWoTaxEdit" runat="server" AutoGenerateColumns="false" CssClass="gridview_style" EmptyDataText="No work order line found.">
                <Columns>
                    <asp:TemplateField HeaderText="">
                        <ItemTemplate>
                            <asp:CheckBox ID="cbSelect" runat="server" />
                            <asp:Label ID="lblWODetailId" runat="server" Text='<%# Eval("WODetail_Id") %>' Visible="false" />
                            <asp:HiddenField ID="hdfContractor_Id" runat="server" Value='<%# Eval("Contractor_Id") %>' />
                            <asp:HiddenField ID="hdfLRM_Id" runat="server" Value='<%# Eval("LRM_Id") %>' />
                            <asp:HiddenField ID="hdfConversion_Factor" runat="server" Value='<%# Eval("Conversion_Factor") %>' />
                            <asp:HiddenField ID="hdfUnit_Commercial" runat="server" Value='<%# Eval("Unit_Commercial") %>' />
                            <asp:HiddenField ID="hdfLabour" runat="server" Value='<%# Eval("Labour_No") %>' />
                            <asp:HiddenField ID="hdfRMDetail_Id" runat="server" Value='<%# Eval("RMDetail_Id") %>' />
                            <asp:HiddenField ID="hdfRate" runat="server" Value='<%# Eval("Rate") %>' />
                            <asp:HiddenField ID="hdfBudgetHeadId" runat="server" Value='<%# Eval("BudgetHeadId") %>' />
                            <asp:HiddenField ID="hdfTaskNo" runat="server" Value='<%# Eval("Task_No") %>' />
                            <asp:HiddenField ID="hdfWOdetailStatus" runat="server" Value='<%# Eval("WODetail_Status") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="WO_SrNo" HeaderText="WO No" />
                    <asp:BoundField DataField="Wo_Date" HeaderText="Date" />
                    <asp:BoundField DataField="contnm" HeaderText="Contractor" />
                    <asp:BoundField DataField="tasknm" HeaderText="Task" />
                    <asp:BoundField DataField="Labour_Name" HeaderText="Labour" />
                    <asp:TemplateField HeaderText="Qty">
                        <ItemTemplate><asp:TextBox ID="txtQuantity" runat="server" Columns="8" Text='<%# Eval("Qty") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Rate">
                        <ItemTemplate><asp:TextBox ID="txtRate" runat="server" Columns="8" Text='<%# Eval("Rate") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Work Tax % / On %">
                        <ItemTemplate><asp:TextBox ID="txtVatPer" runat="server" Columns="4" Text='<%# Eval("Work_Tax") %>' /> <asp:TextBox ID="txtVatOnPer" runat="server" Columns="4" Text='<%# Eval("VAT_ON_Per") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Service Tax % / On %">
                        <ItemTemplate><asp:TextBox ID="txtSTPer" runat="server" Columns="4" Text='<%# Eval("Service_Tax") %>' /> <asp:TextBox ID="txtSTOnPer" runat="server" Columns="4" Text='<%# Eval("ST_ON_Per") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Tax Scheme">
                        <ItemTemplate>
                            <asp:DropDownList ID="ddlTaxScheme" runat="server" />
                            <asp:Label ID="lblddlataxScheme" runat="server" Text='<%# Eval("Tax_Scheme_Id") %>' Visible="false" />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Specification">
                        <ItemTemplate><asp:TextBox ID="txtSpecifications" runat="server" Text='<%# Eval("Specifications") %>' /></ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" />
        </div>
        <asp:Button ID="btnSave" runat="server" Text="Save" />
        <asp:Button ID="btnCancel" runat="server" Text="Cancel" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderResult" runat="server" TargetControlID="pnlSearch" ExpandControlID="pnlSearchHead" CollapseControlID="pnlSearchHead" />

    <asp:Panel ID="pnlSaveHead" runat="server"><asp:Image ID="imgArrows3" runat="server" AlternateText="" /> Work Order Taxes and Accounts</asp:Panel>
    <asp:Panel ID="pnlSave" runat="server">
        TDS account <asp:DropDownList ID="ddlTDSAccount" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        Service tax scheme <asp:DropDownList ID="ddlSTScheme" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        WCT account <asp:DropDownList ID="ddlWCTAccount" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        WCT on % <asp:TextBox ID="txtWCTOnPer" runat="server" />
        State <asp:DropDownList ID="ddlState" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem></asp:DropDownList>
        Title <asp:TextBox ID="txtWoTitle" runat="server" />
        <asp:CheckBox ID="chkPFApplicability" runat="server" Text="PF" />
        PF employee % <asp:TextBox ID="txtPFEmplPer" runat="server" Text="0" />
        PF employer % <asp:TextBox ID="txtPFEmprPer" runat="server" Text="0" />
        <asp:CheckBox ID="chkESIApplicability" runat="server" Text="ESI" />
        ESI employee % <asp:TextBox ID="txtESIEmployee" runat="server" Text="0" />
        ESI employer % <asp:TextBox ID="txtESIEmployer" runat="server" Text="0" />
        Insurance % <asp:TextBox ID="txtInsuranceESI" runat="server" Text="0" />
        Labour cess on % <asp:TextBox ID="txtLabourCessOn" runat="server" Text="0" />
        Labour cess % <asp:TextBox ID="txtLabourCess" runat="server" Text="0" />
        <asp:Button ID="btnSaveWO" runat="server" Text="Save" />
        <asp:Button ID="btnCancelWO" runat="server" Text="Cancel" />
    </asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtenderSaveWO" runat="server" TargetControlID="pnlSave" ExpandControlID="pnlSaveHead" CollapseControlID="pnlSaveHead" />
</ContentTemplate>
</asp:UpdatePanel>
</asp:Content>
