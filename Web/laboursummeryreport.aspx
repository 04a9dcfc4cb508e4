<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="LabourSummeryReport" %>
<%@ Register Src="~/UserControls/SearchPopup.ascx" TagName="SearchPopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <h2>Labour Summary Report</h2>
    <span id="lblMessage" runat="server" visible="false"></span>
    <span id="lblErrorMessage" runat="server" visible="false" class="error"></span>
    <asp:RadioButtonList ID="rdbtnlst" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
        <asp:ListItem Value="0" Text="Work order wise" Selected="True" />
        <asp:ListItem Value="1" Text="Labour summary" />
        <asp:ListItem Value="2" Text="RA bill wise" />
    </asp:RadioButtonList>
    <table>
        <tr><td>Project</td><td><uc:SearchPopup ID="SearchPopupProject" runat="server" /></td></tr>
        <tr><td>Work Order</td><td><uc:SearchPopup ID="SearchPopWorkOrder" runat="server" /></td></tr>
    </table>
    <div id="WORev" runat="server">WO Revision <asp:DropDownList ID="ddlWORevNo" runat="server" /></div>
    <div>RA Bill No <asp:DropDownList ID="ddlRABillNo" runat="server" /></div>
    <asp:Button ID="btnPrint" runat="server" Text="Print" />
    <asp:Button ID="btnReset" runat="server" Text="Reset" />
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
</asp:Content>
