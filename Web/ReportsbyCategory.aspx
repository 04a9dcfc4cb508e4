<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="ReportsbyCategory" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <script src="/Scripts/rabills.js" type="text/javascript"></script>
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <h2>Reports</h2>
    <ul class="report-groups">
        <asp:Repeater ID="dtlistGrp" runat="server">
            <ItemTemplate>
                <li id="ligrp" runat="server">
                    <asp:HiddenField ID="hdfgrdId" runat="server" Value='<%# Eval("Group_Id") %>' />
                    <a id="lnkGroup" runat="server" onserverclick="LoadGroup"><asp:Label ID="lblgrp" runat="server" Text='<%# Eval("Group_Name") %>' /></a>
                </li>
            </ItemTemplate>
        </asp:Repeater>
    </ul>
    <asp:DataList ID="dlistReport" runat="server">
        <ItemTemplate>
            <a href="#" class="report-link" data-report='<%# Eval("Report_Name") %>'><%# Eval("Display_Name") %></a>
        </ItemTemplate>
    </asp:DataList>
    <asp:Label ID="lblreportName" runat="server" />
    <asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
        <ContentTemplate>
            <div id="divcontrol" runat="server">
                <div id="divContractorlist" runat="server">
                    Library <asp:DropDownList ID="ddlLibrary" runat="server" />
                    Category <select id="ddlCategoryid" runat="server"></select>
                </div>
                <div id="divPaymentDetailsrpt" runat="server">
                    Projects <select id="ProjectCheckList" runat="server"></select>
                </div>
                <div id="divrdbtnlst" runat="server">
                    <asp:RadioButtonList ID="rdbtnlst" runat="server" RepeatDirection="Horizontal">
                        <asp:ListItem Value="0" Text="Project wise" Selected="True" />
                        <asp:ListItem Value="1" Text="Contractor wise" />
                    </asp:RadioButtonList>
                </div>
                <div id="divProject" runat="server">Project <asp:DropDownList ID="ddlProject" runat="server" /></div>
                <div id="divContractor" runat="server">Contractor <asp:DropDownList ID="ddlCont" runat="server" /></div>
                <div id="divFromdate" runat="server">From <asp:TextBox ID="txtFromDate" runat="server" />
                    <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtFromDate" ValidationExpression="[0-9]{1,2}/[0-9]{1,2}/[0-9]{4}" ErrorMessage="Enter date as dd/mm/yyyy" Display="Dynamic" />
                    <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".{8,10}" ErrorMessage="Enter date as dd/mm/yyyy" Display="Dynamic" />
                    <asp:CompareValidator ID="RegExDateCompare" runat="server" ControlToValidate="txtToDate" ControlToCompare="txtFromDate" Operator="GreaterThanEqual" Type="Date" ErrorMessage="To date is before from date" Display="Dynamic" />
                </div>
                <div id="divTodate" runat="server">To <asp:TextBox ID="txtToDate" runat="server" />
                    <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtToDate" ValidationExpression="[0-9]{1,2}/[0-9]{1,2}/[0-9]{4}" ErrorMessage="Enter date as dd/mm/yyyy" Display="Dynamic" />
                    <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtToDate" ValidationExpression=".{8,10}" ErrorMessage="Enter date as dd/mm/yyyy" Display="Dynamic" />
                </div>
                <div id="RAbillAging" runat="server">
                    <asp:RadioButton ID="rbtAgingD" runat="server" GroupName="Aging" Text="Details" Checked="true" />
                    <asp:RadioButton ID="rbtAgingSummery" runat="server" GroupName="Aging" Text="Summary" />
                </div>
                <div id="divWONo" runat="server">Work Order <asp:DropDownList ID="ddlWO" runat="server" /></div>
                <div id="divWORevision" runat="server">Revision <asp:DropDownList ID="ddlWORevNo" runat="server" /></div>
                <div id="divExecutedBy" runat="server">Executed By <asp:DropDownList ID="ddlExecutedBy" runat="server" /></div>
                <div id="divRABillNo" runat="server">RA Bill No <asp:DropDownList ID="ddlRABillNo" runat="server" /></div>
                <div id="divMWCBillNo" runat="server">MWC Bill No <asp:DropDownList ID="ddlMWCBill" runat="server" /></div>
                <div id="divSupplier" runat="server">Supplier <asp:DropDownList ID="ddlSupplier" runat="server" /></div>
                <div id="btn" runat="server">
                    <asp:Button ID="btnReset" runat="server" Text="Reset" OnClientClick="return false;" />
                    <asp:Button ID="btnExcel" runat="server" Text="Excel" OnClientClick="return false;" />
                    <asp:Button ID="btnExcelAll" runat="server" Text="Excel All" OnClientClick="return false;" />
                    <asp:Button ID="btnPrint" runat="server" Text="Print" OnClientClick="return false;" />
                    <asp:Button ID="btnPrintAll" runat="server" Text="Print All" OnClientClick="return false;" />
                </div>
            </div>
        </ContentTemplate>
    </asp:UpdatePanel>
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
    <asp:HiddenField ID="hdLibNo" runat="server" />
    <asp:HiddenField ID="hdProjNo" runat="server" />
    <asp:HiddenField ID="hdProject" runat="server" />
    <asp:HiddenField ID="hdContractor" runat="server" />
    <asp:HiddenField ID="hdWONo" runat="server" />
    <asp:HiddenField ID="hdWORevision" runat="server" />
    <asp:HiddenField ID="hdRabillNo" runat="server" />
    <asp:HiddenField ID="hdExeBy" runat="server" />
    <asp:HiddenField ID="hdMVCBillNo" runat="server" />
    <asp:HiddenField ID="hrdPrint" runat="server" />
    <asp:HiddenField ID="hdGUID" runat="server" />
    <asp:HiddenField ID="hdMultiProj" runat="server" />
    <asp:HiddenField ID="hdLibid" runat="server" />
    <asp:HiddenField ID="hdProjName" runat="server" />
</asp:Content>
