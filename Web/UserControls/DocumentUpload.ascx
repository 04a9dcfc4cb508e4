<%@ Control Language="VB" AutoEventWireup="false" Inherits="DocumentUpload" %>
<%@ Register Src="~/UserControls/Pager.ascx" TagName="Pager" TagPrefix="uc" %>
<asp:HiddenField ID="hdIsFirstRecord" runat="server" Value="0" />
<asp:HiddenField ID="hdFilePaths" runat="server" />
<asp:HiddenField ID="hdDocFilePath" runat="server" />
<span id="lblSuccessMessage" runat="server" visible="false"></span>
<span id="lblErrorMessage" runat="server" visible="false"></span>
<asp:Button ID="btnAttachDoc" runat="server" Text="Attach Document" />
<div id="divUpload" runat="server" visible="false">
    <asp:FileUpload ID="FileUpload1" runat="server" />
    Remark <asp:TextBox ID="txtRemark" runat="server" />
    <asp:Button ID="btn_upload" runat="server" Text="Upload" />
</div>
<asp:UpdatePanel ID="UpdatePanel1" runat="server">
    <ContentTemplate>
        <asp:UpdateProgress ID="UpdtProgress" runat="server"><ProgressTemplate>Please wait ...</ProgressTemplate></asp:UpdateProgress>
        <asp:GridView ID="gvDocument" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField DataField="Doc_Id" />
                <asp:BoundField DataField="DocType_Id" />
                <asp:TemplateField><ItemTemplate><asp:Label ID="lblDocType" runat="server" /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField HeaderText="Document">
                    <ItemTemplate>
                        <asp:Label ID="lblLocation" runat="server" Text='<%# Eval("Location") %>' />
                        <asp:LinkButton ID="imgbtnDownload" runat="server" CommandName="DownLoad" Text="Download" />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="Remark" HeaderText="Remark" />
                <asp:TemplateField>
                    <ItemTemplate>
                        <asp:Label ID="lblDoc_Id" runat="server" Text='<%# Eval("Doc_Id") %>' Visible="false" />
                        <asp:LinkButton ID="lnkDelete" runat="server" CommandName="Delete" Text="Delete" />
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        <uc:Pager ID="GridViewPager" runat="server" />
    </ContentTemplate>
</asp:UpdatePanel>
