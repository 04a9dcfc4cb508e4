<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="FileAttachment.ascx.vb" Inherits="UserControls_FileAttachment" %>
<div id="divFileAttachment" runat="server" class="file-attachment">
    <asp:FileUpload ID="fuDocument" runat="server" />
    Remark <asp:TextBox ID="txtRemark" runat="server" />
    <asp:Button ID="btnUpload" runat="server" Text="Attach" CausesValidation="false" />
    <span id="lblMessage" runat="server"></span>
    <asp:GridView ID="gvFileAttachment" runat="server" AutoGenerateColumns="false" CssClass="table">
        <Columns>
            <asp:TemplateField HeaderText="Document">
                <ItemTemplate><asp:LinkButton ID="lnkDownload" runat="server" CommandName="Download" CommandArgument='<%# Eval("Location") %>' Text='<%# Eval("Location") %>' CausesValidation="false" /></ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="Remark" HeaderText="Remark" />
            <asp:TemplateField>
                <ItemTemplate><asp:LinkButton ID="lnkDelete" runat="server" CommandName="Remove" CommandArgument='<%# Eval("Doc_Id") & "/" & Eval("Location") %>' Text="Delete" CausesValidation="false" OnClientClick="return confirm('Delete this document?');" /></ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
</div>
