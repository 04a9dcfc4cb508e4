<%@ Page Language="VB" AutoEventWireup="false" Inherits="DordezoSupportDesk" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <title>Support desk</title>
</head>
<body>
    <form id="form1" runat="server">
        <p><asp:Label ID="lblErrorMsgPart1" runat="server" Text="An error occurred. The support desk has been told." /></p>
        <p><asp:Label ID="lbllblErrorMessge" runat="server" /></p>
        <p><asp:Label ID="lblLogTime" runat="server" /></p>
        <p><asp:LinkButton ID="lbtnLoginAgain" runat="server" Text="Log in again" /></p>
    </form>
</body>
</html>
