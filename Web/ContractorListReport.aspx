<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="ContractorListReport" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <div id="lblMessage" runat="server" visible="false"></div>
    Library <asp:DropDownList ID="ddlLibrary" runat="server" AutoPostBack="true" />
    <div id="Category" runat="server">
        <asp:CheckBox ID="chkSelectAll" runat="server" Text="Select All" onclick="CheckAllContList(this);" />
        <asp:CheckBoxList ID="chkContList" runat="server" RepeatColumns="3" />
    </div>
    <div id="btn" runat="server">
        <asp:Button ID="btnPrint" runat="server" Text="Print" />
        <asp:Button ID="btnPrintAll" runat="server" Text="Print All" />
        <asp:Button ID="btnReset" runat="server" Text="Reset" />
    </div>
</asp:Content>
