<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/MainMaster.master" Inherits="LabourControl" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/UCSyroTecTreeview.ascx" TagName="UCSyroTecTreeview" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
<asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
<ContentTemplate>
    <h2>Labour Control</h2>
    <div>
        Library <asp:DropDownList ID="ddlLibrary" runat="server" AutoPostBack="true" />
        Labour <asp:DropDownList ID="ddlLabour" runat="server" AutoPostBack="true" />
    </div>
    <div>
        <uc:UCSyroTecTreeview ID="tvLabourLibrary" runat="server" />
    </div>
    <div id="divRightSide" runat="server">
        Projects <select id="ProjectCheckList" runat="server" size="8"></select>
        <asp:Button ID="imgbtnRefresh" runat="server" Text="Refresh" />
        <asp:Button ID="imgbtnSave" runat="server" Text="Save" />
        <asp:Button ID="btnPrint" runat="server" Text="Print" />
        <asp:GridView ID="gvLabourControlGroup" runat="server" />
        <div id="divGrid1" runat="server">
            <asp:GridView ID="gvLabourControl" runat="server" AutoGenerateColumns="false" CssClass="gridview_style">
                <Columns>
                    <asp:TemplateField HeaderText="Project">
                        <ItemTemplate>
                            <asp:Label ID="lblProjId" runat="server" Text='<%# Eval("Proj_No") %>' Visible="false" />
                            <asp:Label ID="lblLabourId" runat="server" Text='<%# Eval("Labour_No") %>' Visible="false" />
                            <%# Eval("projnm") %>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Item_Name" HeaderText="Labour" />
                    <asp:TemplateField HeaderText="WO lead time">
                        <ItemTemplate><asp:TextBox ID="txtWOLeadTime" runat="server" Text='<%# Eval("WO_LeadTime") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Lead time">
                        <ItemTemplate><asp:TextBox ID="txtLead_Time" runat="server" Text='<%# Eval("Lead_Time") %>' /></ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
            <uc:Pager ID="GridViewPager" runat="server" />
        </div>
    </div>
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
    <asp:HiddenField ID="hdWBSTreeScrollPosition" runat="server" />
    <asp:HiddenField ID="hdLibraryTreeScrollPosition" runat="server" />
    <asp:HiddenField ID="hdNodePath" runat="server" />
    <asp:HiddenField ID="hdNodeSelected" runat="server" Value="0" />
    <asp:HiddenField ID="hfieldTotalAmount" runat="server" />
    <asp:HiddenField ID="hdLabourType" runat="server" Value="0" />
    <asp:HiddenField ID="hdIsGroup" runat="server" />
    <asp:HiddenField ID="HdIsPinned" runat="server" />
    <asp:HiddenField ID="hdLabourName" runat="server" />
    <asp:HiddenField ID="HdSelectDropdownPinned" runat="server" />
</ContentTemplate>
<Triggers><asp:PostBackTrigger ControlID="btnPrint" /></Triggers>
</asp:UpdatePanel>
<asp:UpdateProgress ID="PageUpdateProgress" runat="server" AssociatedUpdatePanelID="UpPaymentSchedule"><ProgressTemplate>Please wait...</ProgressTemplate></asp:UpdateProgress>
</asp:Content>
