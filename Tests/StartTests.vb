Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

' The program's start: login up to the licence check, the hand-over to Default.aspx, MainMaster, the error
' pages and the notification service, through the running site.
Public Class StartTests

    ' Logs in on a fresh login page; returns the page that answers.
    Private Shared Function LogIn(site As SiteClient, org As String, user As String, password As String) As String
        ' A fresh GET supplies the form's hidden fields; hdAuthKey is posted as the browser
        ' fingerprint and ddlModule as 106.
        Dim page = site.GetPage("Highrise/Login.aspx")
        Return site.PostBack("Highrise/Login.aspx", page, New Dictionary(Of String, String) From {
            {"txtOrgCode", org}, {"ddlModule", "106"}, {"Login1$UserName", user}, {"Login1$Password", password},
            {"Login1$LoginButton", "Log in"}, {"hdAuthKey", "fp-login"}})
    End Function

    <Fact>
    Public Sub LoginRefusesUnknownUserWrongPasswordLockedOutAndMissingRole()
        ' Each refusal gets a new client, so no cookie from an earlier attempt carries over. The
        ' wrong-password case pairs a real user with the real organisation.
        Dim user As New TestUser(), locked As New TestUser(locked:=True), roleless As New TestUser(withRole:=False)
        Assert.Contains("MsgBox('error', 'Invalid Username Or Password');", LogIn(New SiteClient(), user.OrgCode, "nobody", "x"))
        Assert.Contains("MsgBox('error', 'Invalid Username Or Password');", LogIn(New SiteClient(), user.OrgCode, user.Name, "wrong"))
        Assert.Contains("MsgBox('error', 'User is locked out.Please contact Administrator');", LogIn(New SiteClient(), locked.OrgCode, locked.Name, locked.Password))
        Assert.Contains("MsgBox('error', 'Role not defined for user');", LogIn(New SiteClient(), roleless.OrgCode, roleless.Name, roleless.Password))
    End Sub

    <Fact>
    Public Sub LoginShowsTheOrganisationsLoginControlMessage()
        Dim user As New TestUser()
        ' A Login_Control row for the organisation's GUID makes login show that row's message
        ' instead of signing in.
        Scalar("INSERT INTO H2kAdmin..Login_Control (GUID, Message) VALUES (@GUID, 'Organisation is blocked')", "@GUID", user.GUID)
        Assert.Contains("MsgBox('error', 'Organisation is blocked');", LogIn(New SiteClient(), user.OrgCode, user.Name, user.Password))
    End Sub

    <Fact>
    Public Sub LoginOfAValidUserStopsAtTheLicenceCheck()
        Dim user As New TestUser()
        Dim page = LogIn(New SiteClient(), user.OrgCode, user.Name, user.Password)
        Assert.Matches("MsgBox\('error', '(License validation failed for the user!|Activation Details not found\. Please Contact Administrator\.)'\);", page)
        Assert.Equal(0L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM AdminTool..User_Logs WHERE UserId = @UserId", "@UserId", user.UserId)))
    End Sub

    <Fact>
    Public Sub OpeningLoginLeavesTheModulePagesOnTheirDatabase()
        Dim user As New TestUser()
        Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm, PANNo, Organization_Type_ID, Group_Id) VALUES (@G, 'Gamma Civil', 'GAM1', 2, 0)", "@G", user.GUID)
        Dim site = user.SignedIn()
        ' A failed login by another client runs between the sign-in and the WebMethod call, which
        ' must still read the signed-in organisation's contractor.
        LogIn(New SiteClient(), user.OrgCode, "nobody", "x")
        Assert.Contains("Gamma Civil", site.PostJson("Contractor.aspx/BindContractor", "{}"))
        site.GetPage("Login.aspx")
        ' The module's Login.aspx ends, after redirects, at the Highrise login page.
        Assert.Equal("/Highrise/Login.aspx", site.LastUrl.AbsolutePath)
    End Sub

    <Fact>
    Public Sub HandOverLeavesOtherUsersOnTheModuleDatabase()
        Dim user As New TestUser(), other As New TestUser()
        Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm, PANNo, Organization_Type_ID, Group_Id) VALUES (@G, 'Delta Civil', 'DEL1', 2, 0)", "@G", user.GUID)
        Dim site = user.SignedIn()
        ' A hand-over that fails after its PC-user lookup (a user name longer than PC_UserNm) ends before Default.aspx
        ' sets the module's connection again.
        other.OpenLogin()
        Dim handOver As New SiteClient()
        ' The 300-character user name makes this hand-over fail and land on the support desk,
        ' while the first session must still see Delta Civil.
        handOver.GetPage("Default.aspx?" & TestUser.Encrypt("username=" & New String("u"c, 300) & "&RoleId=" & other.RoleId & "&RoleName=" & other.RoleName &
                         "&GUID=" & other.GUID & "&UserId=" & other.UserId & "&LogID=" & other.LogID & "&Modules=106&LicenseKey=" & other.LicenseKey))
        Assert.EndsWith("/DordezoSupportDesk.aspx", handOver.LastUrl.AbsolutePath)
        Assert.Contains("Delta Civil", site.PostJson("Contractor.aspx/BindContractor", "{}"))
    End Sub

    <Fact>
    Public Sub PageWithoutRightShowsAccessDenied()
        Dim user As New TestUser()
        ' The menu is registered for the page with RightValue 0 for the role, so opening it must
        ' redirect to AccessDenied.aspx with status 200.
        Scalar("INSERT INTO AdminTool..Menus (Menu_Id, Module_Id, Parent_Id, Menu_Name, Menu_Url, Menu_Type) VALUES (@Id, 106, 0, 'Tax schemes', 'taxschemes.aspx', 1);" &
               "INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@RoleId, 106, 0, @Id, 0)",
               "@Id", user.GUID, "@RoleId", user.RoleId)
        Dim site = user.SignedIn()
        Assert.Contains("Access denied", site.GetPage("taxschemes.aspx"))
        Assert.Equal("/AccessDenied.aspx", site.LastUrl.AbsolutePath)
        Assert.Equal(200, site.LastStatus)
    End Sub

    <Fact>
    Public Sub LoginErrorLandsOnTheSupportDesk()
        Dim site As New SiteClient()
        ' A 300-character organisation code makes login fail with a database error, which is shown
        ' on the support desk page with status 200.
        Dim page = LogIn(site, New String("O"c, 300), "nobody", "x")
        Assert.Equal("/Highrise/DordezoSupportDesk.aspx", site.LastUrl.AbsolutePath)
        Assert.Equal(200, site.LastStatus)
        Assert.Contains("Data too long", page)
    End Sub

    <Fact>
    Public Sub ResetPasswordSetsTheDefaultPassword()
        Dim user As New TestUser()
        Dim site As New SiteClient()
        ' The lnkReset postback opens the reset form; the second post, built from that response,
        ' submits the user name.
        Dim page = site.PostBack("Highrise/Login.aspx", site.GetPage("Highrise/Login.aspx"), New Dictionary(Of String, String), "lnkReset")
        page = site.PostBack("Highrise/Login.aspx", page, New Dictionary(Of String, String) From {{"txtUserName", user.Name}, {"btnReset", "Reset password"}})
        Assert.Contains("Your New Password is &#39;Welcome@123&#39;", page)
        ' The stored password must equal this fixed literal, compared as the column holds it.
        Assert.Equal("V2DaR88sWBEjHnB=", Scalar("SELECT Password FROM AdminTool..aspnet_Membership WHERE UserId = @UserId", "@UserId", user.UserId))
    End Sub

    <Fact>
    Public Sub AgreementWithoutConsentKeepsTheUserOnTheLoginPage()
        Dim site As New SiteClient()
        ' Continuing the agreement without consent must leave the login form in place.
        Dim page = site.PostBack("Highrise/Login.aspx", site.GetPage("Highrise/Login.aspx"), New Dictionary(Of String, String), "lnkContinue")
        Assert.Equal("/Highrise/Login.aspx", site.LastUrl.AbsolutePath)
        Assert.Contains("Login1$UserName", page)
    End Sub

    <Fact>
    Public Sub PasswordExpiryPromptsChangeGoesToTheAdminModule()
        ' With redirects off, LastUrl is the Location target, so the path can be compared with
        ' Encrypt's output; this relies on Encrypt giving the same text for the same query.
        Dim site As New SiteClient(followRedirects:=False)
        site.PostBack("Highrise/Login.aspx", site.GetPage("Highrise/Login.aspx"), New Dictionary(Of String, String) From {{"txtOrgCode", "ORG1"}}, "lnkNo")
        Assert.Equal("/Highrise/" & TestUser.Encrypt("AC=InActive&M=101&U=&C=ORG1"), site.LastUrl.AbsolutePath)
    End Sub

    <Fact>
    Public Sub ChangePasswordHandOverStoresTheNewPasswordAsLoginsResetDoes()
        Dim user As New TestUser()
        Dim site As New SiteClient()
        ' Opens the change-password hand-over directly with an encrypted query; the page must
        ' prefill the organisation code.
        Dim path = "Highrise/" & TestUser.Encrypt("AC=InActive&M=101&U=" & user.Name & "&C=" & user.OrgCode)
        Dim page = site.GetPage(path)
        Assert.Contains("value=""" & user.OrgCode & """", page)
        Dim form As New Dictionary(Of String, String) From {{"txtOrg", user.OrgCode}, {"txtUser", user.Name}, {"txtOld", "wrong"},
            {"txtNew", "new" & user.GUID}, {"txtConfirm", "new" & user.GUID}, {"btnSave", "Change password"}}
        ' Both posts reuse the same GET's hidden fields: first the wrong old password, then the
        ' right one.
        Assert.Contains("Invalid organisation, user name or password.", site.PostBack(path, page, form))
        form("txtOld") = user.Password
        Assert.Contains("Your password has been changed.", site.PostBack(path, page, form))
        ' The new password must be stored as Base64 of its UTF-8 bytes, the form TestUser writes.
        Assert.Equal(Convert.ToBase64String(Encoding.UTF8.GetBytes("new" & user.GUID)), Scalar("SELECT Password FROM AdminTool..aspnet_Membership WHERE UserId = @UserId", "@UserId", user.UserId))
    End Sub

    ' Login's agreement and old-session paths record the platform (hdOS) where a plain login records the fingerprint.
    <Fact>
    Public Sub HandOverAfterTheAgreementOrOldSessionPathKeepsTheSession()
        Dim user As New TestUser()
        user.OpenLogin()
        ' The open login now records a platform string instead of the fingerprint the hand-over
        ' carries, and the session must still hold on Default.aspx.
        Scalar("UPDATE AdminTool..User_Logs SET Operating_System = 'Linux x86_64' WHERE Log_Id = @LogID", "@LogID", user.LogID)
        Dim site As New SiteClient()
        site.GetPage(user.HandOverUrl())
        Dim page = site.GetPage("Default.aspx")
        Assert.Equal("/Default.aspx", site.LastUrl.AbsolutePath)
        Assert.Contains(">" & user.Name & "</span>", page)
    End Sub

    <Fact>
    Public Sub TheImagesTheMarkupAndTheTreesNameAnswer()
        Dim site = New TestUser().SignedIn()
        Dim page = site.GetPage("LabourRateMaster.aspx")
        Dim constants = Assembly.LoadFrom(Path.Combine(TestBin, "..", "..", "Web", "bin", "App.dll")).GetType("Constants").GetFields() _
            .Where(Function(f) f.IsLiteral AndAlso TypeOf f.GetValue(Nothing) Is String).Select(Function(f) CStr(f.GetValue(Nothing))).Where(Function(v) v.Contains("Images"))
        ' Merges the image paths in the page with the Constants string literals that mention
        ' Images, normalised to site paths; e.g. ~\Images\a.png becomes Images/a.png.
        Dim images = Regex.Matches(page, "src=""/?(Images/[^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value) _
            .Concat(constants.Select(Function(v) v.Replace("~", "").Replace("\", "/").TrimStart("/"c))).Distinct().ToList()
        Assert.True(images.Count > 15)
        For Each image In images
            site.GetPage(image)
            ' Passing the path as the message names the image that failed.
            Assert.True(200 = site.LastStatus, image)
        Next
        ' The image-only buttons (search, rate lists, WBS filter) show an image a mouse can hit (PNG width and height).
        Dim buttons = Regex.Matches(page & site.GetPage("RABillBrowse.aspx"), "<input type=""image""[^>]*src=""([^""]+)""")
        Assert.True(buttons.Count >= 2)
        For Each button As Match In buttons
            Dim png = File.ReadAllBytes(Path.Combine(TestBin, "..", "..", "Web", button.Groups(1).Value))
            ' In a PNG the width and height are big-endian at bytes 16–19 and 20–23, so indexes 19
            ' and 23 are their low bytes; a 16×16 image passes.
            Assert.True(png(19) >= 16 AndAlso png(23) >= 16, button.Value)
        Next
    End Sub

    <Fact>
    Public Sub HandOverSignsInAndShowsUserAndModules()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        Dim page = site.GetPage("Default.aspx")
        Assert.EndsWith("/Default.aspx", site.LastUrl.AbsolutePath)
        Assert.Contains(">" & user.Name & "</span>", page)
        Assert.Contains(">Contracting</a>", page)
        Assert.Contains("Organisation : " & user.OrgCode, page)
        ' The hand-over must leave the .MONOAUTH cookie, and Default.aspx must reference exactly
        ' six scripts under /Resources/Scripts/, each answering 200.
        Assert.NotNull(site.Cookie(".MONOAUTH"))
        Dim scripts = Regex.Matches(page, "src=""([^""]*/Resources/Scripts/[^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        Assert.Equal(6, scripts.Count)
        For Each script In scripts
            site.GetPage(script)
            Assert.Equal(200, site.LastStatus)
        Next
    End Sub

    <Fact>
    Public Sub MenuListsTheMenusTheRoleHasRightsOn()
        Dim user As New TestUser()
        Dim menuId = user.GUID
        ' Two menus are added, but the role only gets RightValue 1 on the first, so the menu JSON
        ' must omit the second.
        Scalar("INSERT INTO AdminTool..Menus (Menu_Id, Module_Id, Parent_Id, Menu_Name, Menu_Url, Menu_Type) VALUES (@Id, 106, 0, @Name, 'Contractor.aspx', 1);" &
               "INSERT INTO AdminTool..Menus (Menu_Id, Module_Id, Parent_Id, Menu_Name, Menu_Url, Menu_Type) VALUES (@Id + 1, 106, 0, 'No right', 'x.aspx', 1);" &
               "INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@RoleId, 106, 0, @Id, 1)",
               "@Id", menuId, "@Name", "Menu " & menuId, "@RoleId", user.RoleId)
        Dim json = user.SignedIn().PostJson("Default.aspx/LoadModuleWiseMenu", "{}")
        Assert.Contains("Menu " & menuId, json)
        Assert.DoesNotContain("No right", json)
    End Sub

    <Fact>
    Public Sub MasterLogsOutWhenTheLicenceIsInUseElsewhere()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        ' A second open login from another IP must make this client's next page go to
        ' SessionTimeout.aspx with LogKillSession=True.
        user.OpenLogin("10.1.2.3")
        Dim page = site.GetPage("Default.aspx")
        Assert.Equal("/Highrise/SessionTimeout.aspx", site.LastUrl.AbsolutePath)
        Assert.Equal("?LogKillSession=True", site.LastUrl.Query)
        Assert.Contains("your login is in use elsewhere", page)
        Assert.Contains("href=""Login.aspx""", page)
    End Sub

    <Fact>
    Public Sub MasterLogsOutWithoutAnOpenLogin()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        ' Closing every login of the user must send the next page to either the timeout page or
        ' the login page.
        Scalar("UPDATE AdminTool..User_Logs SET Login_Status = 0 WHERE UserId = @UserId", "@UserId", user.UserId)
        site.GetPage("Default.aspx")
        Assert.Contains(site.LastUrl.AbsolutePath, {"/Highrise/SessionTimeout.aspx", "/Highrise/Login.aspx"})
    End Sub

    <Fact>
    Public Sub LogoutClosesTheLogin()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        Dim page = site.GetPage("Default.aspx")
        ' Posts the logout link found in the page; the log row must then be closed with Manual
        ' Logout.
        site.PostBack("Default.aspx", page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "LoginStatus1"))
        Assert.Equal("/Highrise/Login.aspx", site.LastUrl.AbsolutePath)
        Assert.Equal("Manual Logout", Scalar("SELECT Remarks FROM AdminTool..User_Logs WHERE Log_Id = @LogID AND Login_Status = 0", "@LogID", user.LogID))
    End Sub

    <Fact>
    Public Sub ChangePasswordGoesToTheAdminModulesLogin()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        Dim page = site.GetPage("Default.aspx")
        page = site.PostBack("Default.aspx", page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "lnkChangePwd"))
        Assert.Equal("/Highrise/Login.aspx", site.LastUrl.AbsolutePath)
        ' The link must lead to the Highrise login with the encrypted query AC=Active&M=101,
        ' showing the change-password title.
        Assert.Equal("?" & TestUser.Encrypt("AC=Active&M=101"), site.LastUrl.Query)
        Assert.Contains("<title>Change password</title>", page)
    End Sub

    <Fact>
    Public Sub ClearCacheReloadsTheMenuAndReturnsToTheReferrer()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        Dim page = site.GetPage("Default.aspx")
        Assert.DoesNotContain("Cached " & user.GUID, site.PostJson("Default.aspx/LoadModuleWiseMenu", "{}"))
        Scalar("INSERT INTO AdminTool..Menus (Menu_Id, Module_Id, Parent_Id, Menu_Name, Menu_Url, Menu_Type) VALUES (@Id, 106, 0, @Name, 'y.aspx', 1);" &
               "INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@RoleId, 106, 0, @Id, 1)",
               "@Id", user.GUID, "@Name", "Cached " & user.GUID, "@RoleId", user.RoleId)
        ' The menu added after the first load must stay hidden because the menu is cached.
        Assert.DoesNotContain("Cached " & user.GUID, site.PostJson("Default.aspx/LoadModuleWiseMenu", "{}"))
        ' The Referer makes clear-cache return to BusyPage.aspx; after that the new menu must be
        ' listed.
        site.PostBack("Default.aspx", page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "lnkClearCache"), SiteClient.BaseUrl & "BusyPage.aspx")
        Assert.Equal("/BusyPage.aspx", site.LastUrl.AbsolutePath)
        Assert.Contains("Cached " & user.GUID, site.PostJson("Default.aspx/LoadModuleWiseMenu", "{}"))
    End Sub

    ' An error in a signed-in session (a hand-over whose LogID is not a number) goes to the support desk.
    Private Shared Function SessionWithError(user As TestUser) As SiteClient
        Dim site = user.SignedIn()
        ' The hand-over with LogID=x is opened in an already signed-in session, so the error comes
        ' from inside that session.
        site.GetPage("Default.aspx?" & TestUser.Encrypt("username=" & user.Name & "&UserId=" & user.UserId & "&LogID=x&GUID=" & user.GUID))
        Return site
    End Function

    <Fact>
    Public Sub SupportDeskShowsTheErrorAndMailsIt()
        Dim user As New TestUser()
        Dim mail = Path.Combine(TestBin, "..", "..", ".run", "mail")
        Dim site = SessionWithError(user)
        Dim page = site.GetPage("DordezoSupportDesk.aspx")
        Assert.Contains("[MSG:", page)
        ' The error mail is read from the .run/mail folder, and at least one file must mention the
        ' organisation code.
        Assert.Contains(user.OrgCode, String.Join("", Directory.GetFiles(mail).Select(Function(f) File.ReadAllText(f))))
    End Sub

    <Fact>
    Public Sub BusyPageShowsTheError()
        Dim site = SessionWithError(New TestUser())
        Assert.Contains("[MSG:", site.GetPage("BusyPage.aspx"))
    End Sub

    <Fact>
    Public Sub NotificationServiceListsAndMarksAlerts()
        Dim user As New TestUser()
        ' Adds one unread alert and takes its id as the user's highest Alert_Log_Id.
        Dim id = CInt(Scalar("INSERT INTO AdminTool..Alert_Log (GUID, User_Name, Alert_Type, Event_Id, Alert_Message, Alert_Date, Is_Read) VALUES (@GUID, @Name, 3, 33, @Text, NOW(), 0);" &
                             "SELECT MAX(Alert_Log_Id) FROM AdminTool..Alert_Log WHERE GUID = @GUID", "@GUID", user.GUID, "@Name", user.Name, "@Text", "Alert " & user.GUID))
        Dim site = user.SignedIn()
        Assert.Contains("Alert " & user.GUID, site.PostJson("Notifcationservice.asmx/GetAlerts", "{""pageIndex"":""1""}"))
        Assert.Contains("read", site.PostJson("Notifcationservice.asmx/MarkRead_Notification", "{""Alert_Log_Id"":""" & id & """}"))
        ' Marking it read must set Is_Read to 1 in the table, not just return text containing
        ' read.
        Assert.Equal(1, Convert.ToInt32(Scalar("SELECT Is_Read FROM AdminTool..Alert_Log WHERE Alert_Log_Id = @Id", "@Id", id)))
    End Sub

    <Fact>
    Public Sub NotifyBoxMarksAllAlertsRead()
        Dim user As New TestUser()
        Scalar("INSERT INTO AdminTool..Alert_Log (GUID, User_Name, Alert_Type, Event_Id, Alert_Message, Alert_Date, Is_Read) VALUES (@GUID, @Name, 3, 33, 'One', NOW(), 0), (@GUID, @Name, 3, 33, 'Two', NOW(), 0)",
               "@GUID", user.GUID, "@Name", user.Name)
        Dim site = user.SignedIn()
        ' The page must include the mark-all hook; the service is then called with id 0, and no
        ' unread alert may remain for the organisation.
        Assert.Contains("MarkAllAlertsRead()", site.GetPage("Default.aspx"))
        Assert.Contains("read", site.PostJson("Notifcationservice.asmx/AllMarkRead_Notification", "{""Alert_Log_Id"":""0""}"))
        Assert.Equal(0L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM AdminTool..Alert_Log WHERE GUID = @GUID AND Is_Read = 0", "@GUID", user.GUID)))
    End Sub

End Class
