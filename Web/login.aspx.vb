' Signs a user in to a multi-module web application and sends them on to the module they picked.
' Login1_LoggingIn runs a fixed chain of account, license, rights and password checks. The first
' failing check appends a MsgBox call to strRegisterClientScript and returns, and
' Page_PreRenderComplete later registers that script so the message shows in the browser. On
' success the handler fills Session with the user's role, ids, license and client details and
' records the login through Services.UpdateLogin; RedirectToModules then builds the module URL
' with an encrypted query string made from those session values. Page_Load fills the hidden client
' fields, binds the module list and turns a "Session" query value into an error label, while the
' popup click handlers either continue to RedirectToModules or sign the user out and redirect.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web
Imports System.Web.Security
Imports System.Text
Imports System.Web.Mail
Imports System.Net
Imports System.Data
Imports BusinessLogicLayer
Imports System.Web.UI.WebControls.TextBox

Partial Class Login
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Dim count As Integer = 0
    ''' <summary>
    ''' Collects client script over one request: each failed check in Login1_LoggingIn appends a
    ''' MsgBox call, and Page_PreRenderComplete registers the whole string. Being an instance field
    ''' of the page, it starts empty on every request, so messages never carry over between
    ''' postbacks.
    ''' </summary>
    Dim strRegisterClientScript As String = ""

#Region "Private Methods"

    ''' <summary>
    ''' Builds a context string from the session user name, adds the caller's extra text only when
    ''' it is non-empty, and shows whatever Services.ErrorHandlingService returns in Lblerror. If
    ''' that itself throws, a red fallback heading and the second exception's text are written
    ''' straight into the response instead.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))

            ' The inner catches of lnkContinue_Click and UpdateUserInfo pass an empty builder's
            ' text, so for them only the "User=" part is sent.
            If strAdditionalInfo.Length > 0 Then
                strParam.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Lblerror.Text = Services.ErrorHandlingService(ex, strParam.ToString())
        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex1.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Runs before the Login control authenticates. The checks run in this order, and the first
    ''' failure queues a message and exits: user exists and is not locked out, password matches,
    ''' license key present, account approved, CheckLoginControl, role present, online license
    ''' check, license read, single-user linking, key match, validity date, AD_status and module
    ''' rights. After those come terms acceptance, the license warning and password expiry, each of
    ''' which can show a popup instead of redirecting.
    ''' </summary>
    Protected Sub Login1_LoggingIn(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.LoginCancelEventArgs) Handles Login1.LoggingIn
        Try
            Dim DAL = New DataAccessLayer.DataAccess
            Dim objLicBL = New BusinessLogicLayer.LicenseSubscriptionBL

            ' The same encoded value is sent to both CheckLoggedInUser and ValidateLogin, so both
            ' compare against the stored password in this form.
            Dim EncryptedPwd = Base64.Base64Encode(Login1.Password)
            Dim dtUserDet As DataTable
            ' This lookup uses only the user name and organisation code, which is why lockout can
            ' be reported before the password is checked. An empty table gives the same message as
            ' a wrong password.
            dtUserDet = DAL.ValidateUser(Login1.UserName, txtOrgCode.Text.Trim)
            If dtUserDet.Rows.Count > 0 Then
                ' A DBNull IsLockedOut cannot be converted to Boolean and ends up in the general
                ' Catch at the bottom.
                Dim IsLockedOut As Boolean = Convert.ToBoolean(dtUserDet.Rows(0)("IsLockedOut"))
                If (IsLockedOut = True) Then
                    ' Clearing FailureText leaves the queued MsgBox as the failure message for
                    ' this attempt.
                    Login1.FailureText = String.Empty
                    strRegisterClientScript &= "MsgBox('error', 'User is locked out.Please contact Administrator');"
                    Exit Sub
                End If
            Else
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', 'Invalid Username Or Password');"
                Exit Sub
            End If
            ' When this session already holds a LogID and UserId from an earlier sign-in, they are
            ' passed on; otherwise the placeholders "f" and "0" take their place. Both sides of
            ' And are evaluated, which is harmless here because both are only Is Nothing tests.
            If Not Session("LogID") Is Nothing And Not Session("UserId") Is Nothing Then
                DAL.CheckLoggedInUser(Session("UserId"), Session("LogID"), Login1.UserName, EncryptedPwd, txtOrgCode.Text.Trim, hdIP.Value, hdMachineName.Value, hdAuthKey.Value)
            Else
                DAL.CheckLoggedInUser("f", "0", Login1.UserName, EncryptedPwd, txtOrgCode.Text.Trim, hdIP.Value, hdMachineName.Value, hdAuthKey.Value)
            End If
            ' Only the first row of this table is used, and it supplies every later field:
            ' LicenseKey, IsApproved, GUID, RoleId, InstallationId, RoleName, UserId, Currency,
            ' TermsConditions and LastPasswordChangedDate.
            Dim dt As DataTable = DAL.ValidateLogin(Login1.UserName, EncryptedPwd, txtOrgCode.Text.Trim)

            If dt.Rows.Count <= 0 Then
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', 'Invalid Username Or Password');"
                Exit Sub
            End If

            ' DBNull.ToString() returns an empty string, so a null key and an empty key are both
            ' stopped here.
            If (dt.Rows(0).Item("LicenseKey").ToString() = "") Then
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', 'License Key not specified for user. Please Contact Administrator.');"
                Exit Sub
            End If

            'condition to check whether user is active
            Dim bApproved = Convert.ToBoolean(dt.Rows(0).Item("IsApproved"))
            If bApproved = False Then
                strRegisterClientScript &= "MsgBox('error', 'Your Account has expired .Please contact Administrator');"
                Exit Sub
            End If

            Dim constr = ConfigurationManager.ConnectionStrings("ApplicationServices").ToString()
            Dim objLoginBl As BusinessLogicLayer.LoginBL = New BusinessLogicLayer.LoginBL(constr)
            ' Whatever non-empty text CheckLoginControl returns becomes the message itself; an
            ' empty string means this check passed.
            Dim sCheckLoginControl = objLoginBl.CheckLoginControl(dt.Rows(0).Item("GUID").ToString().Trim)


            If sCheckLoginControl <> "" Then
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', '" & sCheckLoginControl & "');"
                Exit Sub
            End If
            Dim sRole = dt.Rows(0).Item("RoleId").ToString()
            If String.IsNullOrEmpty(sRole) Then
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', 'Role not defined for user');"
                Exit Sub
            End If

            ' The online license check runs only when CheckForInternetConnection reports True.
            ' Offline, this step is skipped and the local checks that follow still apply.
            If CustomClasses.CheckForInternetConnection() = True Then
                If CustomClasses.License_Faith(dt.Rows(0).Item("LicenseKey").ToString(), dt.Rows(0).Item("GUID").ToString(), dt.Rows(0).Item("InstallationId").ToString()) = False Then
                    Login1.FailureText = String.Empty
                    strRegisterClientScript &= "MsgBox('error', 'License validation failed for the user!');"
                    Exit Sub
                End If
            End If

            ' The checks after this one read SessionManager.AD_LicenseType, AD_LicenseKey,
            ' AD_Valid_Till and AD_Message, plus the session's AD_status. This page reads them
            ' only after License_Read and never sets them itself.
            If CustomClasses.License_Read(dt.Rows(0).Item("LicenseKey").ToString()) = False Then
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', 'Activation Details not found. Please Contact Administrator.');"
                Exit Sub
            End If

            ' Val returns 0 for text that does not start with a number, so the linking check runs
            ' only when AD_LicenseType reads as the number 1.
            If Val(SessionManager.AD_LicenseType) = 1 Then
                If CustomClasses.License_Linking(dt.Rows(0).Item("LicenseKey").ToString(), dt.Rows(0).Item("GUID").ToString()) = False Then
                    Login1.FailureText = String.Empty
                    strRegisterClientScript &= "MsgBox('error', 'License Key " & dt.Rows(0).Item("LicenseKey").ToString() & " is Assigned to another user also, can not link same License to multiple users. Please Contact Administrator.');"
                    Exit Sub
                End If
            End If

            ' The row's key is compared untrimmed, while Session("LicenseKey") is stored trimmed
            ' further down. A trailing space in the row therefore fails this comparison.
            If SessionManager.AD_LicenseKey <> dt.Rows(0).Item("LicenseKey").ToString() Then
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', 'License Key not matching with Activation Details. Please Contact Administrator.');"
                Exit Sub
            End If

            Dim Log = New Logger()
            Log.WriteToFile("Start : License validity")
            ' Both dates are cut to midnight so validity is judged by whole days. A license valid
            ' till day D at 15:00 still admits a login late on day D, and fails from day D+1.
            Dim currentDate As DateTime = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day)
            ' AD_Valid_Till is parsed with the current culture; text that cannot be parsed throws
            ' into the general Catch.
            Dim validTillDate As DateTime = Convert.ToDateTime(SessionManager.AD_Valid_Till)
            validTillDate = New DateTime(validTillDate.Year, validTillDate.Month, validTillDate.Day)

            Log.WriteToFile("Currentdate : " & currentDate)
            Log.WriteToFile("Valid_Till : " & validTillDate)

            If (currentDate > validTillDate) Then
                Login1.FailureText = String.Empty
                Log.WriteToFile("License validity period is over - Failure - Currentdate : " & currentDate)
                Log.WriteToFile("License validity period is over- Failure - Valid_Till  : " & validTillDate)
                Dim exceed_message As String = "License validity period is over. Please Contact Administrator."
                strRegisterClientScript &= "MsgBox('error', '" & exceed_message & "');"
                Exit Sub
            End If

            Log.WriteToFile("End : License validity")


            ' A missing AD_status in session converts to False, so login stops with AD_Message as
            ' the text.
            If Convert.ToBoolean(HttpContext.Current.Session("AD_status")) = False Then
                Login1.FailureText = String.Empty
                strRegisterClientScript &= "MsgBox('error', '" & SessionManager.AD_Message & "');"
                Exit Sub
            Else

                ' ddlModule.SelectedValue is text compared with a number, so a non-numeric value
                ' would throw. A positive id is kept in a 360-day "ModuleNo" cookie, which
                ' Page_Load reads back to preselect the list on a later visit; any other value is
                ' stored in session as 0 and no cookie is written.
                If ddlModule.SelectedValue > 0 Then
                    Session("ModuleNo") = ddlModule.SelectedValue
                    Dim co As New HttpCookie("ModuleNo")
                    co.Value = Session("ModuleNo")
                    co.Expires = DateTime.Now.AddDays(360)
                    Response.Cookies.Add(co)
                Else
                    Session("ModuleNo") = 0
                End If

                ' GetModuleURLQueryString and the popup handlers read these keys back on later
                ' postbacks, so they must be set before any of those handlers can run.
                Session("RoleName") = dt.Rows(0).Item("RoleName").ToString()
                Session("RoleId") = sRole
                Session("UserName") = Login1.UserName
                Session("UserId") = dt.Rows(0).Item("UserId").ToString()
                Session("GUID") = dt.Rows(0).Item("GUID").ToString()
                Session("Modules") = SessionManager.AD_Modules

                Session("LicenseKey") = dt.Rows(0).Item("LicenseKey").ToString().Trim()

                Session("Currency") = dt.Rows(0).Item("Currency").ToString()
                Session("Group_Code") = txtOrgCode.Text.Trim

                ' hdIP, hdMachineName and hdBrowser are filled by Page_Load on every request;
                ' hdAuthKey is not set anywhere on this page.
                Session("BrowserFingerPrintKey") = hdAuthKey.Value
                Session("IPAddress") = hdIP.Value
                Session("MachineName") = hdMachineName.Value
                Session("Browser") = hdBrowser.Value


                Dim dt_Type = New DataTable
                ' Rights are looked up for the selected module. The login is refused when no row
                ' comes back, or when the first row's "right" value is 0; any later rows are
                ' ignored.
                dt_Type = Services.GetModuleListByUserId(Session("UserId").ToString(), ddlModule.SelectedValue)
                If dt_Type.Rows.Count = 0 Then
                    Login1.FailureText = String.Empty
                    strRegisterClientScript &= "MsgBox('error', 'You don not have rights for " & ddlModule.SelectedItem.Text.ToString() & "!');"
                    Exit Sub
                Else
                    If dt_Type.Rows(0)("right") = 0 Then
                        Login1.FailureText = String.Empty
                        strRegisterClientScript &= "MsgBox('error', 'You don not have rights for " & ddlModule.SelectedItem.Text.ToString() & "!');"
                        Exit Sub
                    End If
                End If

                ' If the terms are accepted, the login is recorded here. If not, the agreement
                ' popup opens and lnkContinue_Click takes over once the user confirms.
                If CBool(dt.Rows(0).Item("TermsConditions")) = True Then
                    ' The organisation code cookie gets no Expires, so it lasts only for the
                    ' browser session. Page_Load uses it to prefill txtOrgCode.
                    Response.Cookies("Organisation")("Code") = txtOrgCode.Text.Trim
                    ' The login is recorded, and LogID stored, before the warning and expiry
                    ' popups. A user who then cancels out of one of those popups has already been
                    ' logged as signed in. LogID is later sent to UpdateLogin by lnkYes_Click and
                    ' put into the module query string.
                    Session("LogID") = Services.UpdateLogin(Session("UserId").ToString(), 1, Session("GUID"), hdIP.Value, hdMachineName.Value, hdBrowser.Value, hdAuthKey.Value, "", 0, Val(ddlModule.SelectedValue))

                    ' When there is a license warning, lnklic_Continue_Click continues to the
                    ' module and lnkLic_Cancel_Click signs the user out.
                    If SessionManager.AD_Warning = True Then
                        lblLicmessage.Text = SessionManager.AD_Message

                        Login1.FailureText = String.Empty
                        mdlLiceneceVaild.Show()
                        Exit Sub
                    End If

                    Dim usr As MembershipUser = Membership.GetUser(Login1.UserName)
                    Dim intPwdExpiresIN As Integer = 0
                    ' The expiry check runs only when both app settings exist; if either one is
                    ' missing, the user is redirected at once.
                    If (Not ConfigurationManager.AppSettings("PasswordExpiryintimationDays") Is Nothing) And (Not ConfigurationManager.AppSettings("PasswordExpiryInDays") Is Nothing) Then
                        Dim PasswordExpiryInDays As Integer = Convert.ToInt32(ConfigurationManager.AppSettings("PasswordExpiryInDays"))
                        Dim PasswordExpiryintimationDays As Integer = Convert.ToInt32(ConfigurationManager.AppSettings("PasswordExpiryintimationDays"))


                        ' TotalDays is a Double and is rounded on assignment to Integer. With a
                        ' 90-day expiry and a change 85.3 days ago, 4.7 days remain and the result
                        ' is 5; with 7 intimation days the popup then says "within 5 days".
                        intPwdExpiresIN = (Convert.ToDateTime(dt.Rows(0).Item("LastPasswordChangedDate")).AddDays(PasswordExpiryInDays) - DateTime.Now).TotalDays
                        ' On this warning path lnkYes reads "Continue" and no PasswordExpiry flag
                        ' is set, so lnkYes_Click simply redirects to the module.
                        If (intPwdExpiresIN > 0) AndAlso (intPwdExpiresIN <= PasswordExpiryintimationDays) Then
                            lnkYes.Text = "Continue"
                            lblrestmessage.Text = "Your password is going to expired  within " & intPwdExpiresIN.ToString() & " days .  Please change your password "
                            Login1.FailureText = String.Empty
                            mdlChangepassword.Show()
                            Exit Sub
                        ElseIf Convert.ToDateTime(dt.Rows(0).Item("LastPasswordChangedDate")).AddDays(PasswordExpiryInDays) < CDate(DateTime.Now.ToString("yyyy-MM-dd")) Then
                            ' This flag makes lnkYes_Click, now labelled "Cancel", log the user
                            ' out instead of continuing.
                            Session("PasswordExpiry") = "PasswordExpiry"
                            Login1.FailureText = String.Empty
                            lblrestmessage.Text = "Your password is expired. Please set new password."
                            lnkYes.Text = "Cancel"
                            mdlChangepassword.Show()
                            Exit Sub
                        End If
                    End If
                    RedirectToModules(ddlModule.SelectedValue, Session("GUID").ToString())
                Else
                    mdlAgreement.Show()
                    Login1.FailureText = String.Empty
                    Exit Sub
                End If



            End If
        Catch threadex As Threading.ThreadAbortException
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the session values into name=value pairs and passes the whole string to
    ''' URLMessage.Encrypt. RedirectToModules appends the result straight after the landing page
    ''' name with no separator. GUID is taken from SessionManager.GUID rather than Session("GUID").
    ''' RoleId, RoleName, LicenseKey and Currency are read with .ToString(), so this throws unless
    ''' Login1_LoggingIn has filled them.
    ''' </summary>
    Private Function GetModuleURLQueryString() As String
        Dim objUrlMessage As New URLMessage
        Dim retURL As String = objUrlMessage.Encrypt("username=" & Session("UserName") & "&RoleId=" & Session("RoleId").ToString() & "&RoleName=" & Session("RoleName").ToString() & "&GUID=" & SessionManager.GUID & "&UserId=" & Session("UserId") _
        & "&LogID=" & Session("LogID") & "&Modules=" & Session("Modules") & "&LicenseKey=" & Session("LicenseKey").ToString() & "&Currency=" & Session("Currency").ToString() + "&Time=" + DateTime.Now.ToString() _
        + "&Group_Code=" + Session("Group_Code") + "&BrowserFingerPrintKey=" + Session("BrowserFingerPrintKey") + "&IPAddress=" + Session("IPAddress") + "&MachineName=" + Session("MachineName") + "&Browser=" + Session("Browser"))
        Return retURL
    End Function

    ''' <summary>
    ''' Clears and abandons the session, marks the membership user as no longer active, signs out of
    ''' forms authentication and redirects to the "Signout" app setting. If no membership user
    ''' matches the current identity, GetUser returns Nothing, the property set throws, and
    ''' ExceptionHandler reports it.
    ''' </summary>
    Private Sub LogOut()
        Try
            Session("username") = ""
            Session.Clear()
            Session.Abandon()
            Dim usr As MembershipUser = Membership.GetUser(HttpContext.Current.User.Identity.Name)
            ' Moving LastActivityDate back by the online window makes Membership stop counting
            ' this user as online straight away.
            usr.LastActivityDate = System.DateTime.Now.AddMinutes(-Membership.UserIsOnlineTimeWindow)
            Membership.UpdateUser(usr)

            FormsAuthentication.SignOut()
            Response.Cookies.Remove(FormsAuthentication.FormsCookieName)
            Dim loginUrl = ConfigurationManager.AppSettings("Signout").ToString()
            ' Passing False lets the request finish instead of ending it at once.
            Response.Redirect(loginUrl, False)
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A DataTable binds through its DefaultView, so the list appears sorted by Module_Name.
    ''' Module_Id becomes each item's value, which Login1_LoggingIn tests against 0 and
    ''' RedirectToModules uses in its Select.
    ''' </summary>
    Private Sub BindModules()
        Try
            Dim ObjDAL As New DataAccessLayer.DataAccess
            Dim dtModules As New DataTable
            dtModules = ObjDAL.GetModules
            dtModules.DefaultView.Sort = "Module_Name asc"
            ddlModule.DataSource = dtModules
            ddlModule.DataTextField = "Module_Name"
            ddlModule.DataValueField = "Module_Id"
            ddlModule.DataBind()
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

#End Region

#Region "Page Events"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' This runs on postbacks too, so the hidden fields are fresh when Login1_LoggingIn
            ' reads them in the same request.
            hdBrowser.Value = Request.Browser.Type
            ' For a local request, both the IP and the machine name become the server's own
            ' address: the second entry in its DNS list when there is more than one, otherwise the
            ' first.
            If Request.IsLocal Then
                Dim d = Dns.GetHostAddresses(Dns.GetHostName())

                Dim strserverip As String
                If d.Length > 1 Then
                    strserverip = d(1).ToString()
                Else
                    strserverip = d(0).ToString()
                End If
                hdMachineName.Value = strserverip
                hdIP.Value = strserverip

            Else

                Dim d = Dns.GetHostAddresses(Dns.GetHostName())
                Dim strserverip As String
                If d.Length > 1 Then
                    strserverip = d(1).ToString()
                Else
                    strserverip = d(0).ToString()
                End If

                ' When the host the request was sent to (Url.Authority, host plus any non-default
                ' port) equals the StaticIp setting, the client's address is kept as IP. The
                ' machine name then comes from a reverse lookup of the server's own IPv4 address.
                Dim StaticIP = ConfigurationManager.AppSettings("StaticIp").ToString()
                Dim compName As String
                If HttpContext.Current.Request.Url.Authority = StaticIP Then
                    hdIP.Value = Request.UserHostAddress
                    Dim selfNetAddress As String = String.Empty
                    Dim selfIPHostEntry As IPHostEntry = Nothing
                    Dim hostName As String = Nothing
                    hostName = Environment.MachineName
                    selfIPHostEntry = Dns.GetHostEntry(hostName)

                    ' Each IPv4 entry overwrites the one before, so the last one wins. If there is
                    ' none, the address stays empty, DetermineCompName fails to parse it, and
                    ' Page_Load's Catch reports the error.
                    For Each ip As IPAddress In selfIPHostEntry.AddressList
                        If (ip.AddressFamily = Sockets.AddressFamily.InterNetwork) Then
                            selfNetAddress = Convert.ToString(ip)
                        End If
                    Next

                    hdMachineName.Value = DetermineCompName(selfNetAddress)
                Else
                    ' Reverse lookup of the client address. A SocketException leaves the name
                    ' empty, and the machine name then falls back to the client address; otherwise
                    ' only the first label is kept, so "pc12.corp.local" gives "pc12".
                    Try
                        compName = Dns.GetHostEntry(Request.ServerVariables("REMOTE_ADDR")).HostName
                    Catch ex As Sockets.SocketException
                        compName = String.Empty
                    End Try
                    Dim host = compName.ToString.Split(".").ToList()

                    hdMachineName.Value = If(compName = String.Empty, Request.UserHostAddress, host.First)
                    hdIP.Value = Request.UserHostAddress

                End If

            End If


            Lblerror.Text = ""

            ' Only on the first request: set the connection string for DBConnectionBL, bind the
            ' modules and preselect the module remembered in the cookie. A cookie value missing
            ' from the bound list makes the SelectedValue assignment throw, and the Catch below
            ' reports it.
            If Not IsPostBack Then
                BusinessLogicLayer.DBConnectionBL.SetConnectionString = ConfigurationManager.ConnectionStrings("ApplicationServices").ToString()
                BindModules()
                If (Not Request.Cookies("ModuleNo") Is Nothing) Then
                    ddlModule.SelectedValue = Request.Cookies("ModuleNo").Value
                End If

                Dim objencryption = New BusinessLogicLayer.EncryptionBLL()

                ' The decrypted text is converted to Boolean and ModuleID to Integer. Text that is
                ' neither True/False nor numeric throws and is reported by the Catch below.
                If (Not Request.QueryString("ChangePWD") Is Nothing And Not Request.QueryString("ModuleID") Is Nothing) Then
                    Dim pwd = objencryption.Decryptdata(Request.QueryString("ChangePWD"))
                    Dim mod_id As Integer = Request.QueryString("ModuleID")
                    If pwd Then
                        ' Exit Sub skips the message mapping and the organisation-code prefill,
                        ' because the page is leaving.
                        Response.Redirect("~/ChangePassword.aspx?ModuleID=" & mod_id, False)
                        Exit Sub
                    End If
                End If



            End If

            ' The "Session" query value chooses at most one message. RedirectToModules sets
            ' UnAuthenticated and ModuleConfig in DestinationPageUrl. Only UnAuthenticateRole,
            ' AdministrationFailed and ModuleLogedinFailed also sign the user out. Expire calls
            ' Services.Logout(False), and CheckAgreement reopens the agreement popup.
            If Request.QueryString("Session") = "Busy" Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "User is already logged in with these credentials!!!!!!!!!"
            ElseIf Request.QueryString("Session") = "UnAuthenticated" Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "Invalid Username Or Password"
                Trace.Warn("Login failed")

            ElseIf Request.QueryString("Session") = "UnAuthenticateRole" Then

                Login1.FailureText = String.Empty
                Lblerror.Text = "Role not defined for user"
                AuthenticationAuthorizationFailedLogOut()
            ElseIf Request.QueryString("Session") = "AdministrationFailed" Then

                Login1.FailureText = String.Empty
                Lblerror.Text = "Only Administrator can login to Admin Tool"
                AuthenticationAuthorizationFailedLogOut()

            ElseIf Request.QueryString("Session") = "ModuleLogedinFailed" Then

                Login1.FailureText = String.Empty
                ' This needs a selected item; with an empty module list SelectedItem is Nothing
                ' and the line throws.
                Lblerror.Text = "You don't have rights for " & ddlModule.SelectedItem.Text.ToString() & "!"
                AuthenticationAuthorizationFailedLogOut()
            ElseIf Request.QueryString("Session") = "UserLockedOut" Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "User is locked out.Please contact Administrator"
            ElseIf (Request.QueryString("Session") = "DuplicateKey") Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "Multiple users are using same key!"
            ElseIf (Request.QueryString("Session") = "ConcurrentUsers") Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "concurrent users limit for the license exceeds!"
            ElseIf (Request.QueryString("Session") = "InvalidKey") Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "License validation failed for the user!"
            ElseIf Request.QueryString("Session") = "LoggedIn" Then
                Login1.FailureText = String.Empty
                ' Machine is the only query value echoed into the page here, and it is
                ' HTML-encoded first.
                Lblerror.Text = "User already logged in from " & HttpUtility.HtmlEncode(Request.QueryString("Machine"))
            ElseIf Request.QueryString("Session") = "ModuleSubscription" Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "Module not subcribed!"
            ElseIf Request.QueryString("Session") = "ModuleLicense" Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "Module not subcribed for this license!"
            ElseIf Request.QueryString("Session") = "ConnectInternet" Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "Please connect to internet for validating your license!"
            ElseIf (Request.QueryString("Session") = "CheckAgreement") Then
                mdlAgreement.Show()
            ElseIf (Request.QueryString("Session") = "Expire") Then
                Login1.FailureText = String.Empty
                Services.Logout(False)
            ElseIf Request.QueryString("Session") = "ModuleConfig" Then
                Login1.FailureText = String.Empty
                Lblerror.Text = "Module is not configured.Please contact Administrator"
            End If

            ' The code is prefilled only while the box is empty, so text the user has typed
            ' survives a postback.
            If Not Request.Cookies("Organisation") Is Nothing And txtOrgCode.Text = "" Then
                If Not Request.Cookies("Organisation")("Code") Is Nothing Then
                    txtOrgCode.Text = Request.Cookies("Organisation")("Code")
                End If
            End If

        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Parses the text as an IP address, does a reverse DNS lookup and returns the first
    ''' dot-separated label of the host name. Unparsable text or a failed lookup throws to the
    ''' caller.
    ''' </summary>
    Shared Function DetermineCompName(ByVal IP As String) As String
        Dim myIP As System.Net.IPAddress = System.Net.IPAddress.Parse(IP)
        Dim myHost As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(myIP)
        Dim host1 = myHost.HostName.ToString.Split(".").ToList()

        Dim lastitm_Host As String = host1.First
        Return lastitm_Host
    End Function
    Private Sub RedirectToModules(ByVal intModuleNo As Integer, ByVal guid As String)
        Dim objAdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
        Dim dtStaticModl As New DataTable
        Dim dalObj = New DataAccessLayer.DataAccess()
        dtStaticModl = dalObj.GetModules
        ' The id is an Integer, so the filter always compares Module_Id with a plain number
        ' literal.
        Dim module_Row As DataRow() = dtStaticModl.Select("Module_Id=" & intModuleNo) ' execute on dt
        Dim Module_Virtual_Directory = module_Row(0)("Virtual_Directory").ToString.Trim
        Dim Landing_Page = module_Row(0)("Landing_Page").ToString.Trim

        Dim url As String = ""
        If intModuleNo = 103 Then
            url = HttpContext.Current.Request.Url.Scheme + "://" + HttpContext.Current.Request.Url.Authority + "/" + Module_Virtual_Directory.Trim & "/" & "Master%20Library/" & Landing_Page & GetModuleURLQueryString()
        Else
            url = HttpContext.Current.Request.Url.Scheme + "://" + HttpContext.Current.Request.Url.Authority + "/" + Module_Virtual_Directory.Trim & "/" & Landing_Page & GetModuleURLQueryString()
        End If

        Services.IsSessionExpire = True


        ' A trimmed GUID of "0" sends no redirect; it only points DestinationPageUrl at the
        ' UnAuthenticated message that Page_Load shows.
        If (guid.Trim() = "0") Then
            Login1.DestinationPageUrl = "Login.aspx?Session=UnAuthenticated"
        Else
            If Not (url = String.Empty) Then
                Login1.DestinationPageUrl = url
                ' DestinationPageUrl is set to the same URL, and Redirect with False lets the page
                ' lifecycle run on to Page_PreRenderComplete.
                Response.Redirect(url, False)
            Else

                Login1.DestinationPageUrl = "Login.aspx?Session=ModuleConfig"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same session and forms sign-out as LogOut, but without the membership update or a redirect.
    ''' The page goes on rendering the error label that Page_Load has just set.
    ''' </summary>
    Private Sub AuthenticationAuthorizationFailedLogOut()
        Try
            Session("username") = ""
            Session.Clear()
            Session.Abandon()

            FormsAuthentication.SignOut()
            Response.Cookies.Remove(FormsAuthentication.FormsCookieName)
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

    Protected Sub lnkReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkReset.Click
        Try

            ' Only opens the popup; the reset itself happens in btnReset_Click.
            ModalPopupResetPassword.Show()
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An empty user name sets its message but does not stop the method, which carries on to the
    ''' membership lookup. For a known user, DAL.ResetPassword runs and the popup shows the
    ''' ResetPassword app setting as the new password; for an unknown user the popup reopens
    ''' unchanged.
    ''' </summary>
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReset.Click
        Try
            Dim DAL = New DataAccessLayer.DataAccess
            If (txtUserName.Text.Trim() = String.Empty) Then
                lblErrorPopupMsg.Visible = True
                lblErrorPopupMsg.InnerText = "Enter User Name"

            End If

            Dim myUserObject As MembershipUser
            myUserObject = Membership.GetUser(txtUserName.Text.Trim())
            If Not (myUserObject Is Nothing) Then
                DAL.ResetPassword(txtUserName.Text.Trim())
                Dim ResetPassword As String = ConfigurationManager.AppSettings("ResetPassword")
                lblErrorPopupMsg.Visible = True
                lblErrorPopupMsg.InnerText = "Your New Password is '" & ResetPassword & "'"
            End If


            ' The popup is shown again because the postback re-renders the page and the popup
            ' would otherwise close.
            ModalPopupResetPassword.Show()
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the agreement is accepted; an unchecked box does nothing. It records the login and
    ''' goes straight to RedirectToModules, skipping the license-warning and password-expiry popups
    ''' that the accepted-terms branch of Login1_LoggingIn shows. It needs UserId and GUID already
    ''' in session from Login1_LoggingIn.
    ''' </summary>
    Protected Sub lnkContinue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkContinue.Click
        Try
            If chkAgree.Checked Then
                Try
                    Session("LogID") = Services.UpdateLogin(Session("UserId").ToString(), 1, Session("GUID"), hdIP.Value, hdMachineName.Value, hdBrowser.Value, hdOS.Value, "", 0, Val(ddlModule.SelectedValue))

                    RedirectToModules(ddlModule.SelectedValue, Session("GUID").ToString)
                Catch ex As Exception
                    Dim strParam As New StringBuilder

                    ExceptionHandler(ex, strParam.ToString)
                End Try

            End If
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if the markup names it. It sends the
    ''' user to module 101's virtual directory followed directly by the encrypted
    ''' "AC=InActive&amp;M=101" string.
    ''' </summary>
    Protected Sub lnkchangePassword_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim objencryption = New BusinessLogicLayer.EncryptionBLL()


            Dim paramValue As String = "InActive"
            Dim objAdminConfigService = New AdminConfigServiceProxy.AdminConfigService()

            Dim moduleVirtual_Directory = objAdminConfigService.GetModuleVirtualDirectory(101)

            Dim objUrlMessage As New URLMessage
            Dim QueryStr = objUrlMessage.Encrypt("AC=" & paramValue & "&M=" & 101)


            Dim URL As String = Services.GetBaseURL() & "/" & moduleVirtual_Directory.Trim & "/" & QueryStr
            System.Web.HttpContext.Current.Response.Redirect(URL, False)
        Catch ex As Exception
            Dim strParam As New StringBuilder
            strParam.Append("User=" & Session("username"))
            strParam.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same sign-out and redirect as LogOut, but with no Try, so any failure, including no
    ''' membership user for the current identity, goes up to the page.
    ''' </summary>
    Protected Sub lnkrestfake_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkrestfake.Click
        Session("username") = ""
        Session.Clear()
        Session.Abandon()
        Dim usr As MembershipUser = Membership.GetUser(HttpContext.Current.User.Identity.Name)
        usr.LastActivityDate = System.DateTime.Now.AddMinutes(-Membership.UserIsOnlineTimeWindow)
        Membership.UpdateUser(usr)

        FormsAuthentication.SignOut()
        Response.Cookies.Remove(FormsAuthentication.FormsCookieName)
        Dim loginUrl = ConfigurationManager.AppSettings("Signout").ToString()
        Response.Redirect(loginUrl, False)
    End Sub
    ''' <summary>
    ''' The PasswordExpiry flag set in Login1_LoggingIn decides what happens. Expired: record a
    ''' "Manual Logout", sign out and go to module 101's Login.aspx. Otherwise: continue to the
    ''' selected module.
    ''' </summary>
    Protected Sub lnkYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkYes.Click
        If Session("PasswordExpiry") = "PasswordExpiry" Then
            Session("PasswordExpiry") = Nothing
            ' This must come before Session.Clear, because it reads UserId, GUID and LogID from
            ' the session.
            Services.UpdateLogin(Session("UserId").ToString(), False, Session("GUID"), "", "", "", "", "Manual Logout", Session("LogID"), Val(ddlModule.SelectedValue))
            HttpContext.Current.Session("username") = ""
            HttpContext.Current.Session.Clear()
            HttpContext.Current.Session.Abandon()

            FormsAuthentication.SignOut()
            HttpContext.Current.Response.Cookies.Remove(FormsAuthentication.FormsCookieName)

            Dim objAdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
            Dim moduleVirtual_Directory = objAdminConfigService.GetModuleVirtualDirectory(101)

            Dim URLString As String = Services.GetBaseURL() & "/" & moduleVirtual_Directory.Trim & "/Login.aspx?"


            HttpContext.Current.Response.Redirect(URLString, False)

        Else
            RedirectToModules(ddlModule.SelectedValue, Session("GUID").ToString())
        End If

    End Sub
    ''' <summary>
    ''' Same sign-out and redirect as LogOut, with no Try, so failures go up to the page.
    ''' </summary>
    Protected Sub lnkLic_fake_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkLic_fake.Click
        Session("username") = ""
        Session.Clear()
        Session.Abandon()
        Dim usr As MembershipUser = Membership.GetUser(HttpContext.Current.User.Identity.Name)
        usr.LastActivityDate = System.DateTime.Now.AddMinutes(-Membership.UserIsOnlineTimeWindow)
        Membership.UpdateUser(usr)

        FormsAuthentication.SignOut()
        Response.Cookies.Remove(FormsAuthentication.FormsCookieName)
        Dim loginUrl = ConfigurationManager.AppSettings("Signout").ToString()
        Response.Redirect(loginUrl, False)
    End Sub
    ''' <summary>
    ''' Sends the user to module 101 with the user name and organisation code in the encrypted
    ''' string; the session is left as it is.
    ''' </summary>
    Protected Sub lnkNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkNo.Click
        Dim paramValue As String = "InActive"
        Dim objAdminConfigService = New AdminConfigServiceProxy.AdminConfigService()

        Dim moduleVirtual_Directory = objAdminConfigService.GetModuleVirtualDirectory(101)

        Dim objUrlMessage As New URLMessage
        Dim QueryStr = objUrlMessage.Encrypt("AC=" & paramValue & "&M=" & 101 & "&U=" & Session("UserName") & "&C=" & txtOrgCode.Text)

        Dim URL As String = Services.GetBaseURL() & "/" & moduleVirtual_Directory.Trim & "/" & QueryStr
        System.Web.HttpContext.Current.Response.Redirect(URL, False)
    End Sub
    Protected Sub lnklic_Continue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnklic_Continue.Click
        ' Continues past the license warning, relying on the session values set by
        ' Login1_LoggingIn.
        RedirectToModules(ddlModule.SelectedValue, Session("GUID").ToString())
    End Sub
    ''' <summary>
    ''' Signs out after the license warning without recording a logout through UpdateLogin, then
    ''' goes to module 101's Login.aspx.
    ''' </summary>
    Protected Sub lnkLic_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkLic_Cancel.Click
        HttpContext.Current.Session("username") = ""
        HttpContext.Current.Session.Clear()
        HttpContext.Current.Session.Abandon()

        FormsAuthentication.SignOut()
        HttpContext.Current.Response.Cookies.Remove(FormsAuthentication.FormsCookieName)

        Dim objAdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
        Dim moduleVirtual_Directory = objAdminConfigService.GetModuleVirtualDirectory(101)

        Dim URLString As String = Services.GetBaseURL() & "/" & moduleVirtual_Directory.Trim & "/Login.aspx?"


        HttpContext.Current.Response.Redirect(URLString, False)
    End Sub

    Protected Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRenderComplete
        ' Runs after the control event handlers, so it includes everything Login1_LoggingIn
        ' queued. ScriptManager registration with script tags also works during partial postbacks,
        ' and an empty string adds no visible effect.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", strRegisterClientScript, True)
    End Sub
    ''' <summary>
    ''' Same sign-out and redirect to module 101's Login.aspx as lnkLic_Cancel_Click.
    ''' </summary>
    Protected Sub lnkoldsessionno_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkoldsessionno.Click
        HttpContext.Current.Session("username") = ""
        HttpContext.Current.Session.Clear()
        HttpContext.Current.Session.Abandon()

        FormsAuthentication.SignOut()
        HttpContext.Current.Response.Cookies.Remove(FormsAuthentication.FormsCookieName)

        Dim objAdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
        Dim moduleVirtual_Directory = objAdminConfigService.GetModuleVirtualDirectory(101)

        Dim URLString As String = Services.GetBaseURL() & "/" & moduleVirtual_Directory.Trim & "/Login.aspx?"


        HttpContext.Current.Response.Redirect(URLString, False)
    End Sub
    ''' <summary>
    ''' Closes the user's existing logs for this user name and IP through UserLogs_Close, records a
    ''' new login and redirects. UserId and GUID must already be in session.
    ''' </summary>
    Protected Sub lnkoldsessionYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkoldsessionYes.Click
        Dim ObjDal As New DataAccessLayer.DataAccess

        Dim closelogin = ObjDal.UserLogs_Close(Login1.UserName, hdIP.Value)

        Session("LogID") = Services.UpdateLogin(Session("UserId").ToString(), 1, Session("GUID"), hdIP.Value, hdMachineName.Value, hdBrowser.Value, hdOS.Value, "", 0, Val(ddlModule.SelectedValue))

        RedirectToModules(ddlModule.SelectedValue, Session("GUID").ToString())
    End Sub

    ''' <summary>
    ''' Passes the membership update parameters to Membership_UpdateUserInfo: application "/",
    ''' approved True, the attempt limits from app settings, the current UTC time, the user's stored
    ''' last login and activity dates, and the password-correct flag. An unknown user makes GetUser
    ''' return Nothing, and the Catch reports the resulting error.
    ''' </summary>
    Protected Sub UpdateUserInfo(ByVal IsPasswordCorrect As Boolean)
        Try
            Dim objBusinessLogic As New BusinessLogicLayer.LicenseSubscriptionBL
            Dim applicationName As String = "/"
            Dim userName As String = Login1.UserName()
            Dim isApproved As Boolean = True
            ' Convert.ToInt32 of a missing setting (Nothing) returns 0, not an error.
            Dim MaxInvalidPasswordAttempts As Integer = Convert.ToInt32(ConfigurationManager.AppSettings("MaxInvalidPasswordAttempts"))
            Dim PasswordAttemptWindow As Integer = Convert.ToInt32(ConfigurationManager.AppSettings("PasswordAttemptWindow"))
            Dim DateTimeOffset As DateTime = DateTime.UtcNow
            Dim LastLoginDate As Date = Membership.GetUser(Login1.UserName()).LastLoginDate
            Dim LastActivityDate As Date = Membership.GetUser(Login1.UserName()).LastActivityDate
            objBusinessLogic.Membership_UpdateUserInfo(applicationName, userName, IsPasswordCorrect, isApproved, MaxInvalidPasswordAttempts, PasswordAttemptWindow, DateTimeOffset, LastLoginDate, LastActivityDate)
        Catch ex As Exception
            Dim strParam As New StringBuilder

            ExceptionHandler(ex, strParam.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Plain data holder: a validity flag and message, with optional module list, license type and
    ''' concurrency count. The empty constructor leaves them as False, Nothing and 0.
    ''' </summary>
    Public Class mesg

        Sub New(ByVal vald As Boolean, ByVal mesge As String)
            valid = vald
            message = mesge
        End Sub

        ''' <summary>
        ''' Sets all five properties; the two-argument form leaves Modules, License_Type and
        ''' ConcurrencyCount at their defaults.
        ''' </summary>
        Sub New(ByVal vald As Boolean, ByVal mesge As String, ByVal mdls As String, ByVal LicType As Integer, ByVal ConCount As Integer)
            valid = vald
            message = mesge
            Modules = mdls
            License_Type = LicType
            ConcurrencyCount = ConCount
        End Sub

        Sub New()

        End Sub

        Public Property valid As Boolean
        Public Property message As String

        Public Property Modules As String
        Public Property License_Type As Integer
        Public Property ConcurrencyCount As Integer
    End Class
End Class
