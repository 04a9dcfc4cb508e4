<%@ Control Language="VB" AutoEventWireup="false" Inherits="UserControls_GSTRegistration" %>
<asp:UpdatePanel ID="upgst" runat="server">
    <ContentTemplate>
<div id="GSTMask" runat="server" style="display: none"></div>
<div id="GSTModel" runat="server" style="display: none">
            <asp:LinkButton ID="lnkClose" runat="server" Text="Close" />
            <span id="lblErrorPopupMsg" runat="server"></span>
            <span id="lblGSTRegisterName" runat="server"></span>
            <asp:DropDownList ID="ddlSearchDropDown" runat="server" AutoPostBack="true" />
            <asp:Button ID="imgSave" runat="server" Text="Save GST" />
            <div id="divGrid" runat="server">
                <asp:GridView ID="gvGstRegister" runat="server" AutoGenerateColumns="false">
                    <Columns>
                        <asp:TemplateField HeaderText="State">
                            <ItemTemplate>
                                <asp:CheckBox ID="cb" runat="server" /> <%# Eval("State_Name") %>
                                <asp:HiddenField ID="hdfRef_Id" runat="server" Value='<%# Eval("Ref_Id") %>' />
                                <asp:HiddenField ID="hdfState_Id" runat="server" Value='<%# Eval("State_Id") %>' />
                                <asp:HiddenField ID="hdfRegistered" runat="server" Value='<%# Eval("Registered") %>' />
                                <asp:HiddenField ID="hdfComposit" runat="server" Value='<%# Eval("Composit") %>' />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Registered"><ItemTemplate><asp:CheckBox ID="cbRegistered" runat="server" EnableViewState="false" /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Composite"><ItemTemplate><asp:CheckBox ID="cbComposite" runat="server" EnableViewState="false" /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="GST No"><ItemTemplate><asp:TextBox ID="txtRegisterNo" runat="server" Text='<%# Eval("Reg_No") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Date">
                            <ItemTemplate>
                                <asp:TextBox ID="txtRegisterDate" runat="server" Text='<%# Eval("Reg_date") %>' />
                                <ajaxToolkit:CalendarExtender ID="CalendarExtender2" runat="server" TargetControlID="txtRegisterDate" Format="dd/MM/yyyy" />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="Remark"><ItemTemplate><asp:TextBox ID="txtRemark" runat="server" Text='<%# Eval("Remark") %>' /></ItemTemplate></asp:TemplateField>
                        <asp:TemplateField HeaderText="Address"><ItemTemplate><asp:TextBox ID="txtAddress" runat="server" Text='<%# Eval("Address") %>' /></ItemTemplate></asp:TemplateField>
                    </Columns>
                </asp:GridView>
            </div>
</div>
    </ContentTemplate>
</asp:UpdatePanel>
