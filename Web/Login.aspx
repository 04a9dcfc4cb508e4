<%@ Page Language="VB" AutoEventWireup="false" Inherits="Login" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Login</title>
    <script src="/Scripts/site.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <p>Organisation <asp:TextBox ID="txtOrgCode" runat="server" /></p>
        <p>Module <asp:DropDownList ID="ddlModule" runat="server" /></p>
        <asp:Login ID="Login1" runat="server">
            <LayoutTemplate>
                <p>User name <asp:TextBox ID="UserName" runat="server" /></p>
                <p>Password <asp:TextBox ID="Password" runat="server" TextMode="Password" /></p>
                <p><asp:Button ID="LoginButton" runat="server" CommandName="Login" Text="Log in" /></p>
                <p><asp:Literal ID="FailureText" runat="server" /></p>
                <p><asp:LinkButton ID="lnkchangePassword" runat="server" OnClick="lnkchangePassword_Click" Text="Change password" /></p>
            </LayoutTemplate>
        </asp:Login>
        <p><asp:Label ID="Lblerror" runat="server" /></p>
        <p><asp:LinkButton ID="lnkReset" runat="server" Text="Forgot password" /></p>

        <asp:HyperLink ID="HiddenHL" runat="server" Style="display: none" />
        <ajaxToolkit:ModalPopupExtender ID="ModalPopupResetPassword" runat="server" TargetControlID="HiddenHL" PopupControlID="pnlResetPassword" CancelControlID="btnCancel" />
        <asp:Panel ID="pnlResetPassword" runat="server">
            <p><span id="lblErrorPopupMsg" runat="server" visible="false"></span></p>
            <p>User name <asp:TextBox ID="txtUserName" runat="server" /></p>
            <asp:Button ID="btnReset" runat="server" Text="Reset password" />
            <asp:Button ID="btnCancel" runat="server" Text="Cancel" />
            <asp:Button ID="btnRefresh" runat="server" Text="Refresh" />
        </asp:Panel>

        <ajaxToolkit:ModalPopupExtender ID="mdlChangepassword" runat="server" TargetControlID="lnkrestfake" PopupControlID="pnlRestPassword" />
        <asp:LinkButton ID="lnkrestfake" runat="server" Style="display: none" />
        <asp:Panel ID="pnlRestPassword" runat="server">
            <p><asp:Label ID="lblrestmessage" runat="server" /></p>
            <asp:LinkButton ID="lnkNo" runat="server" Text="Change password" />
            <asp:LinkButton ID="lnkYes" runat="server" Text="Continue" />
        </asp:Panel>

        <ajaxToolkit:ModalPopupExtender ID="mdloldsession" runat="server" TargetControlID="lnkoldsession" PopupControlID="pnloldsession" />
        <asp:LinkButton ID="lnkoldsession" runat="server" Style="display: none" />
        <asp:Panel ID="pnloldsession" runat="server">
            <p><asp:Label ID="lbloldsessionmsg" runat="server" Text="You are still logged in elsewhere. Close that session?" /></p>
            <asp:LinkButton ID="lnkoldsessionno" runat="server" Text="No" />
            <asp:LinkButton ID="lnkoldsessionYes" runat="server" Text="Yes" />
        </asp:Panel>

        <ajaxToolkit:ModalPopupExtender ID="mdlLiceneceVaild" runat="server" TargetControlID="lnkLic_fake" PopupControlID="pnlLiceneceVaild" />
        <asp:LinkButton ID="lnkLic_fake" runat="server" Style="display: none" />
        <asp:Panel ID="pnlLiceneceVaild" runat="server">
            <p><asp:Label ID="lblLicmessage" runat="server" /></p>
            <asp:LinkButton ID="lnkLic_Cancel" runat="server" Text="Cancel" />
            <asp:LinkButton ID="lnklic_Continue" runat="server" Text="Continue" />
        </asp:Panel>

        <ajaxToolkit:ModalPopupExtender ID="mdlAgreement" runat="server" TargetControlID="lnkFake" PopupControlID="pnlAgreement" CancelControlID="lnkClose" />
        <asp:LinkButton ID="lnkFake" runat="server" Style="display: none" />
        <asp:Panel ID="pnlAgreement" runat="server">
            <p>Terms and conditions of use.</p>
            <p><asp:CheckBox ID="chkAgree" runat="server" Text="I agree" /></p>
            <asp:LinkButton ID="lnkClose" runat="server" Text="Close" />
            <asp:LinkButton ID="lnkContinue" runat="server" Text="Continue" />
        </asp:Panel>

        <asp:HiddenField ID="hdAuthKey" runat="server" />
        <asp:HiddenField ID="hdIP" runat="server" />
        <asp:HiddenField ID="hdBrowser" runat="server" />
        <asp:HiddenField ID="hdOS" runat="server" />
        <asp:HiddenField ID="hdMachineName" runat="server" />
    </form>
</body>
</html>
