' Makes every content page depend on a live, licensed session. On load it checks the session user
' name, the license key, the database login status and a license usage test, and calls Logout when
' any check fails; otherwise it fills the user label, the hidden fields and a navigation list of
' modules. On init it adds CSS and script tags to the page header from a resource list. Module
' links come from SetModuleList, which points each link at GetURL, and GetURL appends an encrypted
' bundle of session values from GetModuleURLQueryString. Caught errors go through
' ExceptionHandler, which adds the session user name before passing them to
' Services.ErrorHandlingService.
Imports System.Web.UI
Imports System.Web.Security
Imports System.Web
Imports System.Reflection
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Configuration
Imports System.Web.Profile
Imports System.Collections
Imports System.Collections.Generic

Partial Class MainMaster
    Inherits System.Web.UI.MasterPage
    ''' <summary>
    ''' Target path, relative to the application root, used by RedirectURL; while it is empty
    ''' RedirectURL does nothing.
    ''' </summary>
    Dim url As String = ""

    ''' <summary>
    ''' CType throws InvalidCastException if the current profile is not a DefaultProfile.
    ''' </summary>
    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

    ''' <summary>
    ''' The checks run in a fixed order: user name, license key, module list, database login status,
    ''' then license usage. Each later check exits early after Logout, so a failed check leaves the
    ''' rest of the page state unset.
    ''' </summary>
    Protected Sub MainMaster_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Dim obj As New HighriseVersionInfo

        ' A missing or blank user name logs out without marking the session as expired.
        If Session("username") Is Nothing Or Trim(Session("username")) = "" Then
            IsSessionExpire = False
            Logout(False)
        Else

            If (Session("username") <> "" Or Session("username") <> Nothing) Then
                lblUser.Text = Session("username")
            End If

            ' Set up a default message
            lblMainMasterMessage.Visible = False

            ' Cleared on every load so a message from an earlier request does not carry over.
            lblMainMasterMessage.InnerText = ""

            Try

                ' A missing license key ends the load before any database call is made.
                If Session("LicenseKey") Is Nothing Then
                    Logout(False)
                    Exit Sub
                End If

                If Not String.IsNullOrEmpty(Session("username")) Then
                    SetModuleList()

                    SessionManager.BuildVersion = aBuildVersion.InnerHtml
                    Dim vLogger As Logger
                    vLogger = Logger.GetInstance
                    vLogger.WriteToFile("MainMaster_Load  : Checking for Database Login Status")
                    ' These values are rendered into the page as hidden form fields.
                    hdfGUID.Value = SessionManager.GUID

                    hdfUserId.Value = SessionManager.UserId

                    ' An empty result table counts as a failed database login.
                    Dim dtCheckLogin As DataTable = Services.CheckLoginStatus(Session("UserId").ToString())


                    If dtCheckLogin.Rows.Count = 0 Then
                        vLogger.WriteToFile("MainMaster_Load  : Database Login Failed - Calling Services.Logout()")
                        Logout(False)
                        Exit Sub

                    End If


                    ' A missing Group_Code throws here; the empty catch swallows it, so the label
                    ' keeps its markup text and the load goes on.
                    Try

                        lnkOrgCode.Text = "Organisation : " + Session("Group_Code").ToString()

                    Catch ex As Exception
                    End Try

                    ' A missing Dev setting throws a NullReferenceException, which the outer catch
                    ' passes to ExceptionHandler.
                    hdfdev.Value = ConfigurationManager.AppSettings("Dev").ToLower

                    ' Unlike the other logout paths, a failed usage check marks the session as
                    ' expired before logging out.
                    If (Not License_Usage_Type1(Session("LicenseKey"), Session("username"), Session("IPAddress"), Session("BrowserFingerPrintKey"))) Then
                        IsSessionExpire = True
                        Logout(True)
                        Exit Sub
                    End If

                End If


            Catch ex As Exception
                ' Frame 0 of a new StackTrace is this method, so the additional info is its name.
                ExceptionHandler(ex, (New StackTrace).GetFrame(0).GetMethod.Name)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' The list is passed empty to the ResourceFactory constructor and only read afterwards, so
    ''' every header tag comes from entries that constructor adds.
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            Dim lstResources As New List(Of ResourceURL)()
            Dim vResourceFactory As New ResourceFactory(lstResources)

            For Each vResURL As ResourceURL In lstResources
                ' Only exact matches on "text/css" and "text/javascript" are emitted; any other
                ' resource type is ignored.
                If vResURL.ResourceType = "text/css" Then
                    Dim link As New HtmlLink
                    link.Href = vResURL.ResourceHref
                    link.Attributes.Add("rel", vResURL.ResourceRel)
                    link.Attributes.Add("type", vResURL.ResourceType)
                    Page.Header.Controls.Add(link)
                End If
                If vResURL.ResourceType = "text/javascript" Then

                    ' A generic control is used because it renders both an opening and a closing
                    ' script tag.
                    Dim link As HtmlGenericControl
                    link = New HtmlGenericControl("script")
                    link.Attributes("type") = vResURL.ResourceType
                    link.Attributes("src") = vResURL.ResourceHref
                    Page.Header.Controls.Add(link)
                End If
            Next

        Catch ex As Exception
            ' The builder is always empty, so ExceptionHandler adds no "Additional Info" part.
            Dim strAdditionalInfo As New StringBuilder
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the message "User=name", then adds "; Additional Info=info" only when the info is not
    ''' empty. For user u and info "MainMaster_Load", the service receives "Master Page User=u;
    ''' Additional Info=MainMaster_Load".
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Dim strErrorMsg As New StringBuilder
        strErrorMsg.Append("User=" & Session("username"))

        If (strAdditionalInfo.Length > 0) Then
            strErrorMsg.Append("; Additional Info=" & strAdditionalInfo)
        End If
        Services.ErrorHandlingService(ex, "Master Page " & strErrorMsg.ToString)
    End Sub

    Protected Sub lnkChangePwd_Click(sender As Object, e As System.EventArgs) Handles lnkChangePwd.Click
        Try

            Dim encrpt_bll As New BusinessLogicLayer.EncryptionBLL()
            Dim strAccountCode = "Active"

            Dim AdminObj As New AdminConfigServiceProxy.AdminConfigService()

            Dim dirModule As String = AdminObj.GetModuleVirtualDirectory(ModuleIdentity.Admin_Module_Id)

            Dim objMsg As New URLMessage
            ' The account code and the admin module id are encrypted together into a single query
            ' string.
            Dim enc_AcctCode As String = objMsg.Encrypt("AC=" & strAccountCode & "&M=" & ModuleIdentity.Admin_Module_Id)
            Dim strRedirectURL As String = Services.GetBaseURL() + "/" + dirModule.Trim() + "/Login.aspx?" + enc_AcctCode
            ' Passing False lets the request finish instead of ending it at once.
            System.Web.HttpContext.Current.Response.Redirect(strRedirectURL, False)

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False and shows the message when no row comes back or the first row's "right" value
    ''' is 0. Any rows after the first are not looked at.
    ''' </summary>
    Private Function CheckModuleRights(ByVal ModuleId As Integer) As Boolean
        Dim dt As New DataTable
        '' Set up a default message
        lblMainMasterMessage.Visible = False

        lblMainMasterMessage.InnerText = ""
        dt = Services.GetModuleListByRoleId(Session("RoleId").ToString, ModuleId)
        If dt.Rows.Count = 0 Then

            lblMainMasterMessage.Visible = True
            lblMainMasterMessage.InnerText = "You are not authorized person"
            Return False

        End If
        If dt.Rows(0)("right") = 0 Then
            lblMainMasterMessage.Visible = True
            lblMainMasterMessage.InnerText = "You are not authorized person"
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub RedirectURL()
        If Not url = "" Then
            Response.Redirect("~/" & url, False)
        End If
    End Sub

    ''' <summary>
    ''' The encrypted query string is appended straight after the landing page, with no separator
    ''' added here. For directory " Sales " and page P, the URL is base + "/Sales/" + P + encrypted
    ''' text. Only the Marketing Campaign Planning module gets the "/Master%20Library/" segment,
    ''' where %20 encodes a space.
    ''' </summary>
    Private Function GetURL(ByVal intModuleId As Integer, ByVal Landing_Page As String) As String

        Dim AdminObj As New AdminConfigServiceProxy.AdminConfigService()
        Dim dirModule As String = AdminObj.GetModuleVirtualDirectory(intModuleId)
        Dim strURL As String
        If (intModuleId = ModuleIdentity.Marketing_Campaign_Planning) Then
            strURL = Services.GetBaseURL() + "/" + dirModule.Trim() + "/Master%20Library/" + Landing_Page + GetModuleURLQueryString()
        Else
            strURL = Services.GetBaseURL() + "/" + dirModule.Trim() + "/" + Landing_Page + GetModuleURLQueryString()
        End If

        Return strURL

    End Function

    Private Sub ValidateModule(ByVal lnk As HtmlGenericControl, ByVal status As Integer)

        ' Only a status of exactly 1 shows the link; every other value hides it.
        If status = 1 Then
            lnk.Visible = True
        Else
            lnk.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Clears and abandons the session, then moves the membership last-activity date back by the
    ''' online time window so Membership stops counting the user as online. After that it signs out
    ''' of forms authentication and drops the auth cookie from the response.
    ''' </summary>
    Protected Sub LoginStatus1_LoggedOut(sender As Object, e As System.EventArgs) Handles LoginStatus1.LoggedOut
        Try
            Session("username") = ""

            Session.Clear()
            Session.Abandon()

            Dim user As MembershipUser = Membership.GetUser(System.Web.HttpContext.Current.User.Identity.Name)
            user.LastActivityDate = DateTime.Now.AddMinutes(-Membership.UserIsOnlineTimeWindow)
            Membership.UpdateUser(user)


            FormsAuthentication.SignOut()
            Response.Cookies.Remove(FormsAuthentication.FormsCookieName)

            IsSessionExpire = False

            Logout(False)
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before LoggedOut, while the session still holds the values it sends. A manual logout is
    ''' recorded only when a browser fingerprint key is present.
    ''' </summary>
    Protected Sub LoginStatus1_LoggingOut(sender As Object, e As System.Web.UI.WebControls.LoginCancelEventArgs) Handles LoginStatus1.LoggingOut
        If Not Session("BrowserFingerPrintKey") Is Nothing Then
            Services.UpdateLogin(Session("UserId").ToString(), False, Session("GUID"), Session("IPAddress"), Session("MachineName"), Session("Browser"), Session("BrowserFingerPrintKey"), "Manual Logout", Session("LogID"), 106)
        End If
    End Sub

    ''' <summary>
    ''' Adds one li/anchor pair to ModulePanel for each subscribed module that is also listed in the
    ''' semicolon-separated Session("Modules") and has a Landing_Page. For a module named "Sales
    ''' Report", the li ID is "Sales-Report", the anchor ID is "Sales-Reporta" and the anchor class
    ''' is "Sales-Report".
    ''' </summary>
    Private Sub SetModuleList()

        Try

            Dim dtModules As New DataTable

            dtModules = Services.GetSubscribedModulesByUserId(SessionManager.UserId)

            ' Session("Modules") must be set; if it is missing, ToString throws and the outer
            ' catch logs the error, so no links are built.
            Dim ArrayOfModules() As String = Session("Modules").ToString.Split(";")

            Try

                Dim tempFound As Boolean
                For Each dr As DataRow In dtModules.Rows

                    Try
                        tempFound = False

                        ' Linear search with exact string comparison, so "3" matches "3" but " 3"
                        ' does not.
                        For k As Integer = 0 To ArrayOfModules.Length - 1
                            If (ArrayOfModules(k).ToString = dr("Module_Id").ToString) Then
                                tempFound = True
                                Exit For
                            End If
                        Next


                        If Not tempFound = True Then
                            GoTo NextDR
                        End If

                        If Not IsDBNull(dr("Landing_Page")) Then

                            Dim li As HtmlGenericControl
                            Dim anchor As HtmlGenericControl

                            li = New HtmlGenericControl

                            li.ID = dr("Module_Name").ToString.Replace(" ", "-")
                            li.TagName = "li"
                            li.Attributes.Add("runat", "server")

                            ' Errors from GetURL, such as a missing session value in the query
                            ' string, are swallowed by the per-row catch, so only this module's
                            ' link is skipped.
                            Dim str As String = GetURL(dr("Module_Id").ToString.Trim(), dr("Landing_Page").ToString())

                            anchor = New HtmlGenericControl
                            anchor.ID = dr("Module_Name").ToString.Replace(" ", "-") & "a"
                            anchor.Attributes.Add("href", str)
                            anchor.TagName = "a"
                            anchor.InnerText = dr("Module_Name").ToString
                            anchor.Attributes.Add("runat", "server")
                            anchor.Attributes.Add("class", dr("Module_Name").ToString.Replace(" ", "-"))

                            li.Controls.Add(anchor)
                            ModulePanel.Controls.Add(li)

                        End If

                    Catch ex As Exception
                    End Try

' Jump target for modules that are not listed in Session("Modules").
NextDR:
                Next

            Catch ex As Exception
                Dim strAdditionalInfo As New StringBuilder
                ExceptionHandler(ex, strAdditionalInfo.ToString)
            End Try

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try


    End Sub

    Private Function GetModuleURLQueryString() As String
        Dim objMsg As New URLMessage
        ' Builds key=value pairs joined by "&", including the current time, and encrypts the whole
        ' string. If any session value that is called with ToString is missing, a
        ' NullReferenceException goes back to the caller.
        Dim enc_ModuleName As String = objMsg.Encrypt("username=" & Session("UserName") & "&RoleId=" & Session("RoleId").ToString() & "&RoleName=" & Session("RoleName").ToString() & "&GUID=" & SessionManager.GUID & "&UserId=" & Session("UserId") & "&LogID=" & Session("LogID") & "&Modules=" & Session("Modules") & "&LicenseKey=" & Session("LicenseKey").ToString() & "&Currency=" & Session("Currency").ToString() + "&Time=" + DateTime.Now.ToString() + "&Group_Code=" + Session("Group_Code") + "&BrowserFingerPrintKey=" + Session("BrowserFingerPrintKey").ToString() + "&IPAddress=" + Session("IPAddress").ToString() + "&MachineName=" + Session("MachineName").ToString() + "&Browser=" + Session("Browser").ToString())
        Return enc_ModuleName
    End Function

    Protected Sub SetClientLogo()

        Try

            Dim ObjDocService As New DocumentManagementService.DocumentManagementService

            ' Looks up the client logo location for the session GUID. If there is no table or no
            ' row, imglogo keeps the src from its markup.
            Dim dsDocPath As DataSet = ObjDocService.GetDocumentPath(DocumentPathName.ClientLogoPath, SessionManager.GUID)
            If dsDocPath.Tables.Count > 0 Then
                Dim dt As DataTable = dsDocPath.Tables(0)
                Dim ImageName As String = "logo.jpg"
                If dt.Rows.Count > 0 Then
                    Dim Type As String = dt.Rows(0)("Default_Location").ToString().Trim()
                    ' The first row's Default_Location is passed as the handler's Type, along with
                    ' the fixed name logo.jpg and the GUID.
                    imglogo.Attributes.Add("src", "GetImageHandler.ashx?ImageName=logo.jpg&Type=" & Type & "&GUID=" & SessionManager.GUID.ToString())
                End If
            End If

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Removes every entry from the application-wide cache, which is shared by all users, and then
    ''' redirects back to the referring page.
    ''' </summary>
    Protected Sub lnkClearCache_Click(sender As Object, e As System.EventArgs)
        Try
            Dim cache As IDictionaryEnumerator = HttpContext.Current.Cache.GetEnumerator()

            While cache.MoveNext()
                HttpContext.Current.Cache.Remove(cache.Key.ToString())
            End While
            ' If there is no referrer, this throws; the empty catch swallows it and the current
            ' page renders again.
            Response.Redirect(Request.UrlReferrer.AbsoluteUri)
        Catch ex As Exception

        End Try
    End Sub


End Class
