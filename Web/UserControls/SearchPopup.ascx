<%@ Control Language="VB" AutoEventWireup="false" Inherits="UserControls_SearchPopup" %>
<asp:Panel ID="pnlSearchPopup" runat="server">
    <asp:TextBox ID="txtSearch" runat="server" />
    <asp:DropDownList ID="ddlSearchDropDown" runat="server" AutoPostBack="true" />
    <asp:ImageButton ID="imgSearch" runat="server" AlternateText="Search" CausesValidation="false" />
    <asp:TextBox ID="txtSearch1" runat="server" Visible="false" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender1" runat="server" TargetControlID="txtSearch1" />
    <ajaxToolkit:TextBoxWatermarkExtender ID="SearchWatermark" runat="server" TargetControlID="txtSearch1" />
    <asp:TextBox ID="txtSearchGrid" runat="server" Visible="false" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtenderSearchList" runat="server" TargetControlID="txtSearch" />
    <asp:HiddenField ID="hdSelectedText" runat="server" />
    <asp:HiddenField ID="hdSelectedValue" runat="server" />
    <asp:HiddenField ID="hdSelectedItemValue1" runat="server" />
    <asp:HiddenField ID="hdSelectedItemValue2" runat="server" />
    <asp:HiddenField ID="hdProjNo" runat="server" />
    <asp:HiddenField ID="hdTaskType" runat="server" />
    <span id="lblMessage" runat="server"></span>
    <asp:LinkButton ID="BtnClose" runat="server" Text="Close" CausesValidation="false" />
    <div id="divSearch" runat="server" visible="false">
        <asp:GridView ID="gvSearch" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="10">
            <Columns>
                <asp:TemplateField>
                    <ItemTemplate>
                        <asp:Button ID="btnGridName" runat="server" Text='<%# Eval("Name") %>' CommandArgument='<%# Eval("Id") %>' OnClick="btnGridName_Click" CausesValidation="false" />
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>
</asp:Panel>
