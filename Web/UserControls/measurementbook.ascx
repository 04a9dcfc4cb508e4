<%@ Control Language="VB" AutoEventWireup="false" Inherits="UserControls_MeasurementBook" %>
<div class="measurementbook">
    <span id="lblErrorMessage" runat="server"></span>
    <span id="lblSuccessMessage" runat="server"></span>
    Task <asp:Label ID="lblTaskName" runat="server" />
    Labour <asp:Label ID="lblLabourName" runat="server" />
    <asp:HiddenField ID="hdMode" runat="server" />
    <asp:HiddenField ID="HdRowID" runat="server" />
    <asp:HiddenField ID="hdWODetailId" runat="server" />
    <asp:HiddenField ID="hdIsFirstRecord" runat="server" />
    <asp:HiddenField ID="hdGridRowCount" runat="server" />
    <asp:HiddenField ID="hdTotalQty" runat="server" />
    <asp:GridView ID="gvDocument" runat="server" AutoGenerateColumns="false">
        <Columns>
            <asp:BoundField HeaderText="Row" DataField="WCRowID" />
            <asp:BoundField HeaderText="" DataField="WCRowID" />
            <asp:TemplateField HeaderText=""><ItemTemplate><asp:CheckBox ID="cbSelect" runat="server" /></ItemTemplate></asp:TemplateField>
            <asp:TemplateField HeaderText="Description"><ItemTemplate><asp:TextBox ID="textDescription" runat="server" Text='<%# Eval("Description") %>' /></ItemTemplate></asp:TemplateField>
            <asp:TemplateField HeaderText="No"><ItemTemplate><asp:TextBox ID="textNumber" runat="server" Text='<%# Eval("Number") %>' /></ItemTemplate></asp:TemplateField>
            <asp:TemplateField HeaderText="Length"><ItemTemplate><asp:TextBox ID="textLength" runat="server" Text='<%# Eval("Length") %>' /></ItemTemplate></asp:TemplateField>
            <asp:TemplateField HeaderText="Breadth"><ItemTemplate><asp:TextBox ID="textBreadth" runat="server" Text='<%# Eval("Breadth") %>' /></ItemTemplate></asp:TemplateField>
            <asp:TemplateField HeaderText="Depth"><ItemTemplate><asp:TextBox ID="textDepth" runat="server" Text='<%# Eval("Depth") %>' /></ItemTemplate></asp:TemplateField>
            <asp:TemplateField HeaderText="Qty"><ItemTemplate><asp:TextBox ID="textQty" runat="server" Text='<%# Eval("Qty") %>' /></ItemTemplate></asp:TemplateField>
            <asp:TemplateField HeaderText="Remark"><ItemTemplate><asp:TextBox ID="textRemark" runat="server" Text='<%# Eval("Remark") %>' /></ItemTemplate></asp:TemplateField>
        </Columns>
    </asp:GridView>
    Total <asp:TextBox ID="textTotalQty" runat="server" ReadOnly="true" /> <asp:Label ID="lblTotalQty" runat="server" />
    <asp:Button ID="imgAddNew" runat="server" Text="Add" />
    <asp:Button ID="imgbtnSave" runat="server" Text="Save" />
    <asp:Button ID="imgbtnRemove" runat="server" Text="Remove" />
    <asp:Button ID="imgBtnBack" runat="server" Text="Back" />
</div>
