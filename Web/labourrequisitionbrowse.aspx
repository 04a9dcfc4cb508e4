<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="LabourRequisitionBrowse" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/FileAttachment.ascx" TagName="FileAttachment" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/labour.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Labour requisition browse</asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
    <asp:Panel ID="pnlFilter" runat="server">
        Project <asp:DropDownList ID="ddlProject" runat="server" onchange="CopyTo('hdProjNo', this.value)" />
        Labour category <asp:DropDownList ID="ddlLabourCategory" runat="server" onchange="CopyTo('hdLabourCategory', this.value)" />
        Labour <asp:DropDownList ID="ddlLabour" runat="server" onchange="CopyTo('hdLabourList', this.value)" />
        <asp:RadioButtonList ID="rbReq" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="0" Text="Requisition date" Selected="True" />
            <asp:ListItem Value="1" Text="Requirement date" />
        </asp:RadioButtonList>
        From <asp:TextBox ID="txtFromDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
        <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" />
        to <asp:TextBox ID="txtToDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
        <asp:CheckBox ID="chkSelectAll" runat="server" Text="All" />
        <asp:CheckBoxList ID="chkViewBy" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="0" Text="Pending" Selected="True" />
            <asp:ListItem Value="1" Text="Approved" Selected="True" />
            <asp:ListItem Value="2" Text="Cancelled" />
        </asp:CheckBoxList>
        <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
        <asp:Button ID="imgBtnReset" runat="server" Text="Reset" CausesValidation="false" />
    </asp:Panel>
    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Requisitions <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
    <asp:Panel ID="pnlAdd" runat="server">
        <asp:Button ID="imgapproveReq" runat="server" Text="Approve" Visible="false" />
        <asp:Button ID="imgcancelReq" runat="server" Text="Cancel requisition" Visible="false" />
        <asp:Button ID="imgBtnPrint" runat="server" Text="Print" Visible="false" />
        <asp:Button ID="imgBtnExcel" runat="server" Text="Excel" Visible="false" />
        <div id="divGrid" runat="server">
            <asp:GridView ID="gvrequisitiondet" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:TemplateField><ItemTemplate><asp:CheckBox ID="chkSelect" runat="server" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Error"><ItemTemplate><asp:Label ID="lblError" runat="server" /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Requisition no"><ItemTemplate><asp:Label ID="lblRequisitionid" runat="server" Text='<%# Eval("Requisition_Id") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Requisition date"><ItemTemplate><%# Eval("Requisition_Date", "{0:dd/MM/yyyy}") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Requirement date"><ItemTemplate><%# Eval("Requirement_Date", "{0:dd/MM/yyyy}") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Labour"><ItemTemplate><%# Eval("Labour_Name") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Task"><ItemTemplate><%# Eval("Tasknm") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty" runat="server" Text='<%# Eval("Qty") %>' /> <%# Eval("Unit_Name") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Specification"><ItemTemplate><%# Eval("Specifications") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Remark"><ItemTemplate><%# Eval("Remark") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Status">
                        <ItemTemplate>
                            <asp:Label ID="lblreqstatus" runat="server" Text='<%# Eval("ReqStatus") %>' />
                            <asp:HiddenField ID="hdreqstatusid" runat="server" Value='<%# Eval("ReqStatus_Id") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Approved on"><ItemTemplate><asp:Label ID="lblapproveddate" runat="server" Text='<%# Eval("Approval_Date", "{0:dd/MM/yyyy}") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Approved by"><ItemTemplate><asp:Label ID="lblarrby" runat="server" Text='<%# Eval("Approved_by") %>' /></ItemTemplate></asp:TemplateField>
                </Columns>
                <EmptyDataTemplate>No requisition found.</EmptyDataTemplate>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
        </div>
    </asp:Panel>
    <asp:HiddenField ID="hdLibNo" runat="server" />
    <asp:HiddenField ID="hdProjNo" runat="server" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" />
    <asp:HiddenField ID="hdLabourCategory" runat="server" Value="0" />
    <asp:HiddenField ID="hdLabourList" runat="server" Value="0" />
    <asp:HiddenField ID="hdGUID" runat="server" />
    <asp:HiddenField ID="hdDocTypeID" runat="server" />
    <asp:HiddenField ID="hdProjName" runat="server" />
    <asp:HiddenField ID="hdLabourName" runat="server" />
    <asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
        <ContentTemplate>
            <uc:FileAttachment ID="FileAttachment1" runat="server" RefField="hdProjNo" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
