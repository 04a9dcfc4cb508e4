<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="RABillSummeryReport" %>
<%@ Register Src="~/UserControls/SearchPopup.ascx" TagName="SearchPopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <h2>RA Bill Summary Report</h2>
    <span id="lblMessage" runat="server" visible="false"></span>
    <span id="lblErrorMessage" runat="server" visible="false" class="error"></span>
    <asp:RadioButtonList ID="rdlst" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
        <asp:ListItem Value="0" Text="RA Bills" Selected="True" />
        <asp:ListItem Value="1" Text="Summary" />
    </asp:RadioButtonList>
    <ul>
        <li>Project <uc:SearchPopup ID="SearchPopupProject" runat="server" /></li>
        <li>Contractor <uc:SearchPopup ID="SearchPopContractor" runat="server" /></li>
        <li>Work Order <uc:SearchPopup ID="SearchPopWorkOrder" runat="server" /></li>
        <li>Executed By <asp:DropDownList ID="ddlExecutedBy" runat="server" /></li>
        <li>RA Bill No <asp:DropDownList ID="ddlRABillNo" runat="server" /></li>
        <li>Status <asp:DropDownList ID="ddlStatus" runat="server">
            <asp:ListItem Value="0" Text="All" />
            <asp:ListItem Value="1" Text="Approved" />
            <asp:ListItem Value="2" Text="Not approved" />
        </asp:DropDownList></li>
        <li>From <asp:TextBox ID="txtSummaryFromDate" runat="server" AutoPostBack="true" />
            <asp:ImageButton ID="imgSummaryFromDate" runat="server" AlternateText="From" CausesValidation="false" />
            <ajaxToolkit:CalendarExtender ID="CalendarExtender2" runat="server" TargetControlID="txtSummaryFromDate" PopupButtonID="imgSummaryFromDate" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtSummaryFromDate" ValidationExpression="[0-9]{1,4}[-/.][0-9]{1,2}[-/.][0-9]{1,4}.*" ErrorMessage="Enter a date" Display="Dynamic" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtSummaryFromDate" ValidationExpression=".{6,}" ErrorMessage="Enter a date" Display="Dynamic" />
            To <asp:TextBox ID="txtToSummaryDate" runat="server" AutoPostBack="true" />
            <asp:ImageButton ID="imgToSummaryDate" runat="server" AlternateText="To" CausesValidation="false" />
            <ajaxToolkit:CalendarExtender ID="CalendarExtender3" runat="server" TargetControlID="txtToSummaryDate" PopupButtonID="imgToSummaryDate" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator5" runat="server" ControlToValidate="txtToSummaryDate" ValidationExpression="[0-9]{1,4}[-/.][0-9]{1,2}[-/.][0-9]{1,4}.*" ErrorMessage="Enter a date" Display="Dynamic" />
            <asp:RegularExpressionValidator ID="RegularExpressionValidator6" runat="server" ControlToValidate="txtToSummaryDate" ValidationExpression=".{6,}" ErrorMessage="Enter a date" Display="Dynamic" /></li>
        <li><asp:CheckBox ID="chkSummmary" runat="server" Text="Summary" /></li>
        <li id="SummId" runat="server" visible="false">Summary No <asp:DropDownList ID="ddlSummaryId" runat="server" /></li>
        <li id="liRemark" runat="server" visible="false">Remarks <asp:TextBox ID="txtRemarks" runat="server" /></li>
    </ul>
    <asp:Button ID="btnRefresh" runat="server" Text="Refresh" />
    <asp:Button ID="btnPrint" runat="server" Text="Print" />
    <asp:Button ID="btnReset" runat="server" Text="Reset" CausesValidation="false" />
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
    <asp:Panel ID="pnlSearch" runat="server">
        <asp:Button ID="btnSave" runat="server" Text="Save Summary" />
        <asp:Button ID="imgbtnSave" runat="server" Text="Save" Visible="false" />
        <asp:TextBox ID="txtTotal" runat="server" ReadOnly="true" Visible="false" />
        <div id="divGrid" runat="server">
            <asp:GridView ID="gvRABillSummeryBrowse" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:TemplateField HeaderText="Select">
                        <ItemTemplate><asp:CheckBox ID="chkselect" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Bill Id">
                        <ItemTemplate>
                            <asp:HiddenField ID="hdBillNo" runat="server" Value='<%# Eval("RA_BillNo") %>' />
                            <asp:LinkButton ID="lnkBillNo" runat="server" CausesValidation="false" />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="RABill_SrNo" HeaderText="Bill No" />
                    <asp:TemplateField HeaderText="Bill Date">
                        <ItemTemplate><asp:Label ID="lblBillDate" runat="server" Text='<%# Eval("Bill_Date") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Projnm" HeaderText="Project" />
                    <asp:BoundField DataField="contnm" HeaderText="Contractor" />
                    <asp:BoundField DataField="WO_SrNo" HeaderText="Work Order" />
                    <asp:BoundField DataField="Tot_Amt" HeaderText="Amount" />
                </Columns>
            </asp:GridView>
        </div>
        <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
    </asp:Panel>
</asp:Content>
