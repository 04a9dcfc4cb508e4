<%@ Page Language="VB" AutoEventWireup="false" Inherits="ViewLabourReqReports" Culture="en-GB" UICulture="en-GB" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Labour requisition report</title></head>
<body>
    <form id="form1" runat="server">
        <asp:Label ID="lblMessage" runat="server" />
        <CR:CrystalReportViewer ID="CrystalReportViewer1" runat="server" />
        <input type="hidden" id="hdParentPage" runat="server" />
    </form>
</body>
</html>
