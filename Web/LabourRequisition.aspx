<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="LabourRequisition" Culture="en-GB" UICulture="en-GB" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/WBSTreePopup.ascx" TagName="WBSTreePopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/FileAttachment.ascx" TagName="FileAttachment" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/labour.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:Panel ID="pnlFilterHead" runat="server"><asp:Image ID="imgArrows" runat="server" AlternateText="" /> Labour requisition</asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender1" runat="server" TargetControlID="pnlFilter" CollapseControlID="pnlFilterHead" ExpandControlID="pnlFilterHead" ImageControlID="imgArrows" />
    <asp:Panel ID="pnlFilter" runat="server">
        <asp:UpdatePanel ID="UpdatePanel2" runat="server">
            <ContentTemplate>
                Project <asp:DropDownList ID="ddlProject" runat="server" onchange="CopyTo('hdProjNo', this.value)" />
                Labour category <asp:DropDownList ID="ddlLabourCategory" runat="server" onchange="CopyTo('hdLabourCategory', this.value)" />
                Labour <asp:DropDownList ID="ddlLabour" runat="server" onchange="CopyTo('hdLabourList', this.value)" />
                <div id="divWbsFilter" runat="server">
                    WBS <asp:Label ID="lblWBSFilterInfo" runat="server" />
                    <asp:ImageButton ID="imgbtnWBSFilter" runat="server" AlternateText="WBS filter" ImageUrl="~/Images/search.png" CausesValidation="false" />
                </div>
                <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
                <uc:WBSTreePopup ID="WBSTreePopUp" runat="server" />
            </ContentTemplate>
        </asp:UpdatePanel>
        From <asp:TextBox ID="txtFromDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
        <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date before from date" Display="Dynamic" />
        to <asp:TextBox ID="txtToDate" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{2}/\d{2}/\d{4}" ErrorMessage="dd/MM/yyyy" Display="Dynamic" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".+" ErrorMessage="Required" Display="Dynamic" />
        <asp:RadioButtonList ID="rbGroupby" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="0" Text="Labour wise" Selected="True" />
            <asp:ListItem Value="1" Text="Task wise" />
        </asp:RadioButtonList>
        <asp:Button ID="imgBtnLoadData" runat="server" Text="Load" />
        <asp:Button ID="imgBtnReset" runat="server" Text="Reset" CausesValidation="false" />
    </asp:Panel>
    <asp:Panel ID="pnlAddHead" runat="server"><asp:Image ID="imgArrows2" runat="server" AlternateText="" /> Requirement against requisition <asp:Label ID="lblRateListName" runat="server" /></asp:Panel>
    <ajaxToolkit:CollapsiblePanelExtender ID="CollapsiblePanelExtender3" runat="server" TargetControlID="pnlAdd" CollapseControlID="pnlAddHead" ExpandControlID="pnlAddHead" ImageControlID="imgArrows2" />
    <asp:Panel ID="pnlAdd" runat="server">
        <asp:Button ID="imggenerateReq" runat="server" Text="Generate requisition" />
        <asp:Button ID="imgBtnPrint" runat="server" Text="Print" />
        <asp:Button ID="imgBtnExcel" runat="server" Text="Excel" />
        <div id="divGrid" runat="server" visible="false">
            <asp:GridView ID="gvLabourresulthead" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true">
                <Columns>
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:ImageButton ID="imgbtnExpandCollapse1" runat="server" ImageUrl="Images/plusnew.gif" AlternateText="+" OnClientClick="return false;" />
                            <asp:HiddenField ID="hdlabourno" runat="server" Value='<%# Eval("Labour_No") %>' />
                            <asp:HiddenField ID="hdtaskno" runat="server" Value='<%# Eval("Taskno") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Labour"><ItemTemplate><%# Eval("Labour_Name") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Task"><ItemTemplate><%# Eval("TaskNm") %></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Start date"><ItemTemplate><asp:Label ID="lblstartdate" runat="server" Text='<%# Eval("start_date", "{0:dd/MM/yyyy}") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Lead time"><ItemTemplate><asp:Label ID="lblleadtime" runat="server" Text='<%# Eval("Lead_Time") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:Label ID="lblqty" runat="server" Text='<%# Eval("qty") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField HeaderText="Unit"><ItemTemplate><asp:Label ID="lblunit" runat="server" Text='<%# Eval("Unit_Name") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:Panel ID="pnllot" runat="server">
                                <asp:GridView ID="gvLabourresultdetail" runat="server" AutoGenerateColumns="false">
                                    <Columns>
                                        <asp:TemplateField>
                                            <HeaderTemplate><asp:CheckBox ID="chkSelectAll" runat="server" AutoPostBack="true" OnCheckedChanged="chkSelectAll_CheckedChanged" /></HeaderTemplate>
                                            <ItemTemplate><asp:CheckBox ID="chkselect" runat="server" /></ItemTemplate>
                                        </asp:TemplateField>
                                        <asp:TemplateField HeaderText="Requisition no"><ItemTemplate><asp:Label ID="lblReqNoDetail" runat="server" Text='<%# Eval("Requisition_Id") %>' /></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Labour"><ItemTemplate><%# Eval("Labour_Name") %></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Task"><ItemTemplate><%# Eval("TaskNm") %></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Start date"><ItemTemplate><asp:Label ID="lblstartdateDetail" runat="server" Text='<%# Eval("start_date", "{0:dd/MM/yyyy}") %>' /></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Lead time"><ItemTemplate><asp:Label ID="lblleadtimeDetail" runat="server" Text='<%# Eval("Lead_Time") %>' /></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:TextBox ID="lblqtyDetail" runat="server" Text='<%# Eval("qty") %>' AutoPostBack="true" OnTextChanged="lblqtyDetail_TextChanged" /></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Unit"><ItemTemplate><asp:Label ID="lblunitDetail" runat="server" Text='<%# Eval("Unit_Name") %>' /></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Specification"><ItemTemplate><textarea id="txtSpecification" runat="server"><%# Eval("Specifications") %></textarea></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Remark"><ItemTemplate><textarea id="txtRemark" runat="server"><%# Eval("Remark") %></textarea></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField HeaderText="Required by"><ItemTemplate><%# CDate(Eval("start_date")).AddDays(-Val(Eval("Lead_Time"))).ToString("dd/MM/yyyy") %></ItemTemplate></asp:TemplateField>
                                        <asp:TemplateField>
                                            <ItemTemplate>
                                                <asp:HiddenField ID="hdlabournoDetail" runat="server" Value='<%# Eval("Labour_No") %>' />
                                                <asp:HiddenField ID="hdtasknoDetail" runat="server" Value='<%# Eval("Taskno") %>' />
                                            </ItemTemplate>
                                        </asp:TemplateField>
                                    </Columns>
                                </asp:GridView>
                            </asp:Panel>
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
                <EmptyDataTemplate>No labour requirement found.</EmptyDataTemplate>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
        </div>
    </asp:Panel>
    <asp:HiddenField ID="hdLibNo" runat="server" />
    <asp:HiddenField ID="hdProjNo" runat="server" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" />
    <asp:HiddenField ID="hdLabourCategory" runat="server" Value="0" />
    <asp:HiddenField ID="hdLabourList" runat="server" />
    <asp:HiddenField ID="hdGUID" runat="server" />
    <asp:HiddenField ID="hdDocTypeID" runat="server" />
    <asp:HiddenField ID="hdProjName" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <uc:FileAttachment ID="FileAttachment1" runat="server" RefField="hdProjNo" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
