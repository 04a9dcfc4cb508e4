<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="WPCReport" %>
<%@ Register Src="~/UserControls/SearchPopup.ascx" TagName="SearchPopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <h2>WPC Report</h2>
    <span id="lblMessage" runat="server" visible="false"></span>
    <span id="lblErrorMessage" runat="server" visible="false" class="error"></span>
    <table>
        <tr><td>Project</td><td><uc:SearchPopup ID="SearchPopupProject" runat="server" /></td></tr>
        <tr><td>Work Order</td><td><uc:SearchPopup ID="SearchPopWorkOrder" runat="server" /></td></tr>
        <tr><td>RA Bill No</td><td><asp:DropDownList ID="ddlRABillNo" runat="server" /></td></tr>
    </table>
    <asp:Button ID="btnPrint" runat="server" Text="Print" />
    <asp:Button ID="btnReset" runat="server" Text="Reset" />
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
</asp:Content>
