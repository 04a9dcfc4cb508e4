<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="ContractorPaymentReport" %>
<%@ Register Src="~/UserControls/SearchPopup.ascx" TagName="SearchPopup" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SearchModalPopup.ascx" TagName="SearchModalPopup" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <div id="lblMessage" runat="server" visible="false"></div>
    From <asp:TextBox ID="txtFromDate" runat="server" />
    <asp:ImageButton ID="imgFromDate" runat="server" AlternateText="Calendar" CausesValidation="false" OnClientClick="return false;" />
    <ajaxToolkit:CalendarExtender ID="CalendarExtender1" runat="server" TargetControlID="txtFromDate" PopupButtonID="imgFromDate" Format="dd/MM/yyyy" />
    <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtFromDate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}( .*)?" ErrorMessage="Invalid date" />
    <asp:RegularExpressionValidator ID="RegularExpressionValidator4" runat="server" ControlToValidate="txtFromDate" ValidationExpression=".{0,30}" ErrorMessage="Invalid date" />
    To <asp:TextBox ID="txtToDate" runat="server" />
    <asp:ImageButton ID="imgTODate" runat="server" AlternateText="Calendar" CausesValidation="false" OnClientClick="return false;" />
    <ajaxToolkit:CalendarExtender ID="calStartDate" runat="server" TargetControlID="txtToDate" PopupButtonID="imgTODate" Format="dd/MM/yyyy" />
    <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtToDate" ValidationExpression="\d{1,2}/\d{1,2}/\d{4}( .*)?" ErrorMessage="Invalid date" />
    <asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtToDate" ValidationExpression=".{0,30}" ErrorMessage="Invalid date" />
    <asp:UpdatePanel ID="UpdatePanel3" runat="server">
        <ContentTemplate>
            Projects <asp:Label ID="lblProjectName" runat="server" />
            <asp:CheckBox ID="chkSelectAll" runat="server" Text="Select All" onclick="CheckAllProjects(this);" />
            <asp:Label ID="Label4" runat="server" Text="Projects" />
            <asp:ImageButton ID="imgbtnClose" runat="server" AlternateText="Done" CausesValidation="false" />
            <asp:CheckBoxList ID="chklistProjectList" runat="server" />
            <div id="divgvProjectList" runat="server" visible="false">
                <asp:GridView ID="gvProjList" runat="server" AutoGenerateColumns="false">
                    <Columns>
                        <asp:TemplateField HeaderText="Project">
                            <ItemTemplate><asp:Label ID="lblProjName" runat="server" Text='<%# Eval("ProjName") %>' /></ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField>
                            <ItemTemplate><asp:LinkButton ID="lnkDelete" runat="server" CommandName="Delete" Text="Remove" CausesValidation="false" /></ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                </asp:GridView>
            </div>
        </ContentTemplate>
    </asp:UpdatePanel>
    Contractor <uc:SearchPopup ID="SearchContractorPopUp" runat="server" />
    <asp:RadioButtonList ID="rbtnReoprtType" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
        <asp:ListItem Value="1" Selected="True">Payment Summary</asp:ListItem>
        <asp:ListItem Value="2">Payment Detail</asp:ListItem>
        <asp:ListItem Value="3">Date Tracking</asp:ListItem>
        <asp:ListItem Value="4">Aging</asp:ListItem>
    </asp:RadioButtonList>
    <div id="pnlAging" runat="server">
        <asp:RadioButton ID="rbtAgingD" runat="server" GroupName="Aging" Text="Detail" Checked="true" />
        <asp:RadioButton ID="rbtAgingSummery" runat="server" GroupName="Aging" Text="Summary" />
    </div>
    <asp:Button ID="btnPrint" runat="server" Text="Print" />
    <asp:Button ID="btnReset" runat="server" Text="Reset" CausesValidation="false" />
    <uc:SearchModalPopup ID="SearchModalPop1" runat="server" />
</asp:Content>
