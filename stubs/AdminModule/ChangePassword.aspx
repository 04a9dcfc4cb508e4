<%@ Page Language="VB" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<%-- Stands in for the suite admin module's change-password screen. It takes the hand-overs of login (lnkchangePassword,
     lnkNo: the token AC=InActive&M=101[&U=user&C=organisation]; ChangePassword.aspx?ModuleID=n) and of MainMaster
     (lnkChangePwd: AC=Active&M=101), and stores the new password as login's own reset does: the Base64 of the typed
     text, with the date of the change. --%>
<script runat="server">
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim query = Request.QueryString.ToString()
        If Not IsPostBack AndAlso query <> "" AndAlso Not query.Contains("=") Then
            Dim message As New URLMessage(query)
            txtUser.Text = CStr(message.GetParam("U", ""))
            txtOrg.Text = CStr(message.GetParam("C", ""))
        End If
    End Sub

    Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        If txtNew.Text = "" OrElse txtNew.Text <> txtConfirm.Text Then
            lblMessage.Text = "The new password and its confirmation differ."
            Return
        End If
        Using con As New SqlConnection(ConfigurationManager.ConnectionStrings("ApplicationServices").ConnectionString),
              cmd As New SqlCommand("UPDATE AdminTool..aspnet_Membership m JOIN AdminTool..aspnet_Users u ON u.UserId = m.UserId " &
                                    "JOIN AdminTool..User_Groups g ON g.GUID = m.GUID SET m.Password = @New, m.LastPasswordChangedDate = NOW() " &
                                    "WHERE u.UserName = @User AND g.Group_Code = @Org AND m.Password = @Old", con)
            cmd.Parameters.AddWithValue("@New", BusinessLogicLayer.Base64.Base64Encode(txtNew.Text))
            cmd.Parameters.AddWithValue("@User", txtUser.Text.Trim())
            cmd.Parameters.AddWithValue("@Org", txtOrg.Text.Trim())
            cmd.Parameters.AddWithValue("@Old", BusinessLogicLayer.Base64.Base64Encode(txtOld.Text))
            con.Open()
            lblMessage.Text = If(cmd.ExecuteNonQuery() > 0, "Your password has been changed.", "Invalid organisation, user name or password.")
        End Using
    End Sub
</script>
<!DOCTYPE html>
<html>
<head><title>Change password</title></head>
<body>
    <form id="form1" runat="server">
        <p>Organisation <asp:TextBox ID="txtOrg" runat="server" /></p>
        <p>User name <asp:TextBox ID="txtUser" runat="server" /></p>
        <p>Old password <asp:TextBox ID="txtOld" runat="server" TextMode="Password" /></p>
        <p>New password <asp:TextBox ID="txtNew" runat="server" TextMode="Password" /></p>
        <p>Confirm <asp:TextBox ID="txtConfirm" runat="server" TextMode="Password" /></p>
        <p><asp:Button ID="btnSave" runat="server" Text="Change password" OnClick="btnSave_Click" /></p>
        <p><asp:Label ID="lblMessage" runat="server" /></p>
        <p><a id="lnkLogin" href="Login.aspx">Log in</a></p>
    </form>
</body>
</html>
