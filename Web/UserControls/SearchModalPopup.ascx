<%@ Control Language="VB" AutoEventWireup="false" Inherits="UserControls_SearchModalPopup" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:HyperLink ID="HiddenModalSearchPopupLink" runat="server" NavigateUrl="#" />
<ajaxToolkit:ModalPopupExtender ID="ModalSearchPopup" runat="server" TargetControlID="HiddenModalSearchPopupLink" PopupControlID="Panel1" CancelControlID="LinkButton1" />
<asp:Panel ID="Panel1" runat="server">
    <span id="lblSearchFor" runat="server"></span>
    <asp:TextBox ID="txtSearch" runat="server" />
    <asp:ImageButton ID="imgSearch" runat="server" AlternateText="Search" CausesValidation="false" />
    <asp:CheckBox ID="cbExpiredPO" runat="server" Visible="false" />
    <span id="liDate" runat="server">
        <asp:TextBox ID="txtFromDate" runat="server" />
        <asp:ImageButton ID="imgBtnFromDate" runat="server" AlternateText="From" />
        <ajaxToolkit:CalendarExtender ID="CalendarExtender1" runat="server" TargetControlID="txtFromDate" PopupButtonID="imgBtnFromDate" />
        <asp:TextBox ID="txtToDate" runat="server" />
        <asp:ImageButton ID="imgBtnToDate" runat="server" AlternateText="To" />
        <ajaxToolkit:CalendarExtender ID="CalendarExtender3" runat="server" TargetControlID="txtToDate" PopupButtonID="imgBtnToDate" />
    </span>
    <span id="lblNoDataMessage" runat="server" visible="false"></span>
    <asp:DataList ID="DataListSearch" runat="server">
        <ItemTemplate>
            <asp:LinkButton ID="btnGridName" runat="server" Text='<%# Eval("Name") %>' CommandArgument='<%# Eval("Id") %>' OnClick="btnGridName_Click" CausesValidation="false" />
        </ItemTemplate>
    </asp:DataList>
    <asp:GridView ID="gvSearch" runat="server" AutoGenerateColumns="false" Visible="false">
        <Columns>
            <asp:TemplateField>
                <ItemTemplate>
                    <asp:LinkButton ID="btnGridName" runat="server" Text='<%# Eval("Name") %>' CommandArgument='<%# Eval("Id") %>' OnClick="btnGridName_Click" CausesValidation="false" />
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
    <span id="lblMessage" runat="server"></span>
    <uc:Pager ID="GridViewPager" runat="server" Visible="false" />
    <asp:LinkButton ID="LinkButton1" runat="server" Text="Close" CausesValidation="false" />
</asp:Panel>
<asp:Panel ID="pnlPopupVahicle" runat="server" Visible="false">
    <asp:Button ID="BtnAddNewVahicle" runat="server" Text="Add" />
    <asp:Button ID="btnClose" runat="server" Text="Close" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="mp1" runat="server" TargetControlID="BtnAddNewVahicle" PopupControlID="pnlPopupVahicle" CancelControlID="btnClose" />
