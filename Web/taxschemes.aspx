<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="Taxschemes" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
        <ContentTemplate>
            <asp:TreeView ID="tvOrganizationType" runat="server" OnSelectedNodeChanged="Select_Change" />
            <div id="divRightSide" runat="server" visible="false">
                <asp:Panel ID="pnlOT" runat="server">
                    Organization Type <asp:TextBox ID="txtDescriptionOT" runat="server" />
                    Remark <asp:TextBox ID="txtRemarkOT" runat="server" />
                    <asp:Button ID="btnSaveOT" runat="server" Text="Save" />
                    <asp:Button ID="btnAddST" runat="server" Text="Add Tax Scheme" Visible="false" />
                    <asp:Button ID="btnDeleteOT" runat="server" Text="Delete" Visible="false" OnClientClick="Confirm('Delete this Organization Type?');" />
                    <asp:Button ID="btnCloseOT" runat="server" Text="Close" />
                </asp:Panel>
                <asp:Panel ID="pnlST" runat="server" Visible="false">
                    <ajaxToolkit:TabContainer ID="TabContainer1" runat="server">
                        <ajaxToolkit:TabPanel ID="TabPanel1" runat="server" HeaderText="Tax Scheme">
                            <ContentTemplate>
                                <asp:Panel ID="pnlSTC" runat="server">
                                    Tax Scheme <asp:TextBox ID="txtDescriptionST" runat="server" />
                                    Remark <asp:TextBox ID="txtRemarkST" runat="server" />
                                    Service Provider % <asp:TextBox ID="txtServiceProvider" runat="server" />
                                    Service Receiver % <asp:TextBox ID="txtServiceReceiver" runat="server" />
                                    <asp:Button ID="btnSaveST" runat="server" Text="Save" />
                                    <asp:Button ID="btnDeleteST" runat="server" Text="Delete" OnClientClick="Confirm('Delete this Tax Scheme?');" />
                                    <asp:Button ID="btnInvalidate" runat="server" Text="Invalidate" OnClientClick="Confirm('Invalidate this Tax Scheme?');" />
                                    <asp:Button ID="btnCloseST" runat="server" Text="Close" />
                                </asp:Panel>
                            </ContentTemplate>
                        </ajaxToolkit:TabPanel>
                        <ajaxToolkit:TabPanel ID="TabPanel2" runat="server" HeaderText="Account Link">
                            <ContentTemplate>
                                <asp:Panel ID="pnlServiceTaxAccountLink" runat="server">
                                    <asp:Label ID="lblServiceTaxSchemeName" runat="server" />
                                    <asp:RadioButtonList ID="rbBill" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
                                        <asp:ListItem Value="1" Selected="True">Bill Type 1</asp:ListItem>
                                        <asp:ListItem Value="2">Bill Type 2</asp:ListItem>
                                    </asp:RadioButtonList>
                                    Company <asp:DropDownList ID="ddlCompany" runat="server" AutoPostBack="true" />
                                    Service Tax Provider <asp:DropDownList ID="ddlServiceTaxAcc_Provider" runat="server" />
                                    Cess Provider <asp:DropDownList ID="ddlCessTaxAcc_Provider" runat="server" />
                                    H.Cess Provider <asp:DropDownList ID="ddlHCessTaxAcc_Provider" runat="server" />
                                    SBC Provider <asp:DropDownList ID="ddlSBCTaxAcc_Provider" runat="server" />
                                    KKC Provider <asp:DropDownList ID="ddlkkcServiceProvider" runat="server" />
                                    Service Tax Receiver <asp:DropDownList ID="ddlServiceTaxAcc_Receiver" runat="server" />
                                    Cess Receiver <asp:DropDownList ID="ddlCessTaxAcc_Receiver" runat="server" />
                                    H.Cess Receiver <asp:DropDownList ID="ddlHCessTaxAcc_Receiver" runat="server" />
                                    SBC Receiver <asp:DropDownList ID="ddlSBCTaxAcc_Receiver" runat="server" />
                                    KKC Receiver <asp:DropDownList ID="ddlKKCServiceReceiver" runat="server" />
                                    Service Tax Provision <asp:DropDownList ID="ddlServiceTaxAcc_Provision" runat="server" />
                                    Cess Provision <asp:DropDownList ID="ddlCessTaxAcc_Provision" runat="server" />
                                    H.Cess Provision <asp:DropDownList ID="ddlHCessTaxAcc_Provision" runat="server" />
                                    SBC Provision <asp:DropDownList ID="ddlSBCTaxAcc_Provision" runat="server" />
                                    KKC Provision <asp:DropDownList ID="ddlkkcServicetaxProvision" runat="server" />
                                    <asp:Button ID="btnSaveSTAccLink" runat="server" Text="Save" />
                                    <asp:Button ID="btnCloseSTAccLink" runat="server" Text="Close" />
                                </asp:Panel>
                            </ContentTemplate>
                        </ajaxToolkit:TabPanel>
                    </ajaxToolkit:TabContainer>
                </asp:Panel>
            </div>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
