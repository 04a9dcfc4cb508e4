<%@ Page Language="VB" MasterPageFile="~/MainMaster.master" AutoEventWireup="false" Inherits="PaymentScheduleTemplate" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:Content ID="Content1" ContentPlaceHolderID="contentMain" runat="server">
    <asp:UpdateProgress ID="PageUpdateProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
    <asp:UpdatePanel ID="UpPaymentSchedule" runat="server">
        <ContentTemplate>
            <div id="divTemplateList" runat="server">
                <asp:TextBox ID="txtPS" runat="server" />
                <asp:ImageButton ID="imgSearchPS" runat="server" AlternateText="Search" ImageUrl="~/Images/search.png" />
                <input type="button" value="New" onclick="PSTemplateEdit(0, '');" />
                <asp:GridView ID="gvTemplateList" runat="server" AutoGenerateColumns="false" ShowHeaderWhenEmpty="true" OnRowEditing="gvTemplateList_RowEditing" OnRowDeleting="gvTemplateList_RowDeleting">
                    <Columns>
                        <asp:TemplateField HeaderText="Template">
                            <ItemTemplate>
                                <asp:Label ID="lblTemplateId" runat="server" Text='<%# Eval("T_Id") %>' />
                                <asp:Label ID="lblTemplateName" runat="server" Text='<%# Eval("T_Name") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:BoundField DataField="Stages" HeaderText="Stages" />
                        <asp:BoundField DataField="Total_Percent" HeaderText="Total %" />
                        <asp:TemplateField>
                            <ItemTemplate>
                                <asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" Text="Edit" OnClientClick='<%# "PSTemplateEdit(" & Eval("T_Id") & ", this.parentNode.parentNode.cells[0].lastElementChild.innerText); return false;" %>' />
                                <asp:LinkButton ID="lnkDelete" runat="server" CommandName="Delete" CommandArgument="0" Text="Delete" OnClientClick="return confirm('Delete this template?');" />
                            </ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                </asp:GridView>
                <uc:Pager ID="GridViewPager" runat="server" />
            </div>
        </ContentTemplate>
    </asp:UpdatePanel>
    <div id="divTemplateAdd" runat="server" style="display:none">
        <input type="hidden" id="hdMode" runat="server" value="Add" />
        <asp:HiddenField ID="hdTemplateID" runat="server" Value="0" />
        Template Name <input type="text" id="txtTemplatenm" runat="server" />
        <asp:TextBox ID="txtTemplateName" runat="server" style="display:none" />
        <table id="tblTemplateDetail"><tr><th>Description</th><th>Percentage</th></tr></table>
        <input type="button" value="Add Stage" onclick="PSTemplateAddRow(0, '', '');" />
        <input type="button" value="Save" onclick="PSTemplateSave();" />
        <input type="button" value="Close" onclick="location.reload();" />
    </div>
</asp:Content>
