<%@ Page Language="VB" AutoEventWireup="false" Culture="en-GB" Inherits="WOBudget" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Report</title></head>
<body>
<form id="form1" runat="server">
    <asp:Label ID="lblMessage" runat="server" />
    <CR:CrystalReportViewer ID="CRReport" runat="server" />
</form>
</body>
</html>
