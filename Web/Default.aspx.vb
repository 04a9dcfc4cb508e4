' Serves the default page. When the query string carries a full set of user and license
' parameters, it copies them into session state and SessionManager, issues a forms authentication
' cookie and redirects to the same page without the parameters. PreInit makes the same check first
' and sets a smaller set of session values; Load repeats it with the full setup, the lookups and a
' custom ticket. On a first, non-postback request Load empties the application cache, then records
' a successful login attempt through UpdateUserInfo. A shared web method returns the user's module
' menu as JSON, cached per user for one hour.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Web.Services
Imports System.Web.Security
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Data
Imports System.Data.SqlClient
Imports BusinessLogicLayer
Imports DataAccessLayer
Imports System.Web.Caching
Imports System.Threading
Imports Newtonsoft.Json
Imports System.Net.NetworkInformation

Public Partial Class _Default
    Inherits System.Web.UI.Page

#Region "Events"

    Protected Sub _Default_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim url As New URLMessage()

            ' The eight distinct parameters UserId, LogID, GUID, UserName, RoleId, RoleName,
            ' Modules and LicenseKey must all be present; Currency, Group_Code and the browser and
            ' machine values are optional and fall back to their defaults. Because the operator is
            ' And, every GetParam call runs even after one fails.
            If (Not url.GetParam("UserId", "") = "") And (Not url.GetParam("LogID", -1) = -1) And (Not url.GetParam("GUID", -1) = -1) And (Not url.GetParam("UserName", "") = "") And (Not url.GetParam("RoleId", "") = "") And (Not url.GetParam("RoleName", "") = "") And (Not url.GetParam("Modules", "") = "") And (Not url.GetParam("LicenseKey", "") = "") And (Not url.GetParam("GUID", -1) = -1) Then
                Session("username") = url.GetParam("UserName", "").ToString()
                Session("RoleId") = url.GetParam("RoleId", "").ToString()
                Session("RoleName") = url.GetParam("RoleName", "").ToString()
                SessionManager.GUID = CInt(url.GetParam("GUID", -1).ToString())
                Session("UserId") = url.GetParam("UserId", "").ToString()
                Session("LogID") = url.GetParam("LogID", -1).ToString()
                Session("LicenseKey") = url.GetParam("LicenseKey", "").ToString()
                Session("Currency") = url.GetParam("Currency", -1).ToString()
                Session("Modules") = url.GetParam("Modules", "").ToString()
                Session("Group_Code") = url.GetParam("Group_Code", "").ToString()
                Session("BrowserFingerPrintKey") = url.GetParam("BrowserFingerPrintKey", "").ToString()
                Session("IPAddress") = url.GetParam("IPAddress", "").ToString()
                Session("MachineName") = url.GetParam("MachineName", "").ToString()
                Session("Browser") = url.GetParam("Browser", "").ToString()

                SessionManager.UserId = url.GetParam("UserId", "").ToString()
                SessionManager.RoleId = url.GetParam("RoleId", "").ToString()
                SessionManager.LicenseKey = url.GetParam("LicenseKey", "").ToString()
                ' The second host address is used when the machine has more than one, otherwise
                ' the first; for example, with an IPv6 and an IPv4 address it stores the one at
                ' index 1.
                Dim allComputerIPs() As IPAddress = Dns.GetHostAddresses(Dns.GetHostName())
                Dim myip As String = ""
                If allComputerIPs.Length > 1 Then
                    myip = allComputerIPs(1).ToString()
                Else
                    myip = allComputerIPs(0).ToString()
                End If
                Session("CompName") = myip
                DBConnectionDL.SetConnectionString = ConfigurationManager.ConnectionStrings("HighriseContractingWebConnectionString").ToString()
                Session("mnuName") = "Contractors"
                FormsAuthentication.SetAuthCookie(Session("username"), True)

                'Doing similar to authentication service

                Dim appString As String = System.Configuration.ConfigurationManager.ConnectionStrings("ApplicationServices").ToString()
                Dim objLogin As New LoginBL(appString)

                Dim ds As DataSet
                ' An empty first table leaves PCUSER_Id as an empty string rather than Nothing, so
                ' later reads can call ToString safely.
                ds = objLogin.GetPCUserId(Session("username"), Session("GUID"))
                If ds.Tables(0).Rows.Count = 0 Then
                    Session("PCUSER_Id") = ""
                Else
                    Session("PCUSER_Id") = System.Convert.ToString(ds.Tables(0).Rows(0)("PCUSER_Id"))
                End If

                Dim objService As New AlertService.Service1()
                Dim dt As DataTable = objService.Get_EventList(Session("GUID"))
                ' EventList is only assigned when the alert service returns a row, so with no rows
                ' any earlier value stays in SessionManager.
                If dt.Rows.Count > 0 Then
                    SessionManager.EventList = dt.Rows(0)("EventList").ToString()
                End If

                Dim tokenEndTime As String = ConfigurationManager.AppSettings("TokenEndTime").ToString()
                Dim minutes As Integer
                ' An empty TokenEndTime setting gives a 20 minute ticket; a setting of "30" gives
                ' 30 minutes.
                If tokenEndTime = "" Then
                    minutes = 20
                Else
                    minutes = Convert.ToInt32(tokenEndTime)
                End If

                ' The ticket is not persistent, and it stores the whole original query string as
                ' its user data, so the parameters stay available after the redirect removes them
                ' from the URL.
                Dim ticket As New FormsAuthenticationTicket(1, url.GetParam("UserName", "").ToString(), DateTime.Now, DateTime.Now.AddMinutes(minutes), False, Request.QueryString.ToString(), FormsAuthentication.FormsCookiePath)
                Response.Cookies.Add(New HttpCookie(FormsAuthentication.FormsCookieName, FormsAuthentication.Encrypt(ticket)))
                ' Passing False means the response is not ended, so the cache clearing and
                ' UpdateUserInfo below still run on this request.
                Response.Redirect("~/Default.aspx", False)

            End If

            If Not IsPostBack Then
                DBConnectionDL.SetConnectionString = ConfigurationManager.ConnectionStrings("HighriseContractingWebConnectionString").ToString()
                ' The cache is shared by the whole application, so this removes every entry for
                ' every user, including the menus stored by LoadModuleWiseMenu, and the next menu
                ' request rebuilds them from the service.
                Dim _cacheEnum As IDictionaryEnumerator = System.Web.HttpContext.Current.Cache.GetEnumerator()
                'This code is for removing the Cache data if some data not used 
                Do While _cacheEnum.MoveNext()
                    System.Web.HttpContext.Current.Cache.Remove(_cacheEnum.Key.ToString())
                Loop
            End If

            Services.IsSessionExpire = True
            ' This runs on every Load, not only after a parameter login; UpdateUserInfo does
            ' nothing when no username is in session.
            UpdateUserInfo(True)
        Catch threadEx As ThreadAbortException
        Catch ex As Exception
            ExceptionHandler(ex, "Default Page Loading Error")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a context string from session values and shows the formatted error in lblMessage
    ''' instead of moving to an error page. The prefix is joined with no separator, giving text such
    ''' as "DefaultUser=...; CurrentCompany=...".
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim sb As New StringBuilder()
            'Will attach all important objects if any other objects requried it will add later
            sb.Append("User=" & Session("username"))
            sb.Append("; CurrentCompany=" & Session("CurrentCompany"))
            sb.Append("; CurrentProject=" & Session("CurrentProject"))
            'Important point instead of go to error page it will show on the same page
            If strAdditionalInfo.Length > 0 Then
                sb.Append("; Additional Info=" & strAdditionalInfo)
            End If
            lblMessage.Text = Services.ErrorHandlingService(ex, "Default" + sb.ToString())
        Catch exx As Exception
            ' If error formatting itself fails, the raw exception text is written straight into
            ' the response.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + exx.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' PreInit runs before Load in the page lifecycle, so these session values are already set when
    ''' Load makes the same check and adds the remaining values and lookups.
    ''' </summary>
    Protected Sub Page_PreInit(sender As Object, e As EventArgs) Handles Me.PreInit

        Dim url As New URLMessage()
        Try


            If (Not url.GetParam("UserId", "") = "") And (Not url.GetParam("LogID", -1) = -1) And (Not url.GetParam("GUID", -1) = -1) And (Not url.GetParam("UserName", "") = "") And (Not url.GetParam("RoleId", "") = "") And (Not url.GetParam("RoleName", "") = "") And (Not url.GetParam("Modules", "") = "") And (Not url.GetParam("LicenseKey", "") = "") And (Not url.GetParam("GUID", -1) = -1) Then

                FormsAuthentication.SetAuthCookie(url.GetParam("UserName", "").ToString(), True)
                Session("username") = url.GetParam("UserName", "").ToString()
                Session("RoleId") = url.GetParam("RoleId", "").ToString()
                Session("RoleName") = url.GetParam("RoleName", "").ToString()
                SessionManager.GUID = CInt(url.GetParam("GUID", -1).ToString())
                Session("LogID") = url.GetParam("LogID", -1).ToString()
                Session("Modules") = url.GetParam("Modules", "").ToString()
                Response.Redirect("~\Default.aspx", False)

            End If
        Catch ex As Exception
            ' The builder is empty, so the length check in ExceptionHandler leaves out the
            ' Additional Info part.
            Dim sb As New StringBuilder()
            'Will attach all important objects if any other objects requried it will add later
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub

#End Region

#Region "Custom Methods"
    ''' <summary>
    ''' The lockout flag starts as True and all three timestamps start at the current UTC time; the
    ''' business layer receives them together with the attempt limits. A missing
    ''' MaxInvalidPasswordAttempts or PasswordAttemptWindow setting converts to 0.
    ''' </summary>
    Protected Sub UpdateUserInfo(IsPasswordCorrect As Boolean)
        Try
            Dim memberShipBL As New LicenseSubscriptionBL()
            Dim _applicationName As String = "/"

            If Session("username") Is Nothing Then
                Exit Sub
            End If
            Dim _UserName As String = Session("username").ToString()
            Dim _IsLockedOut As Boolean = True
            Dim _MaxInvalidPasswordAttempts As Integer = Convert.ToInt32(System.Configuration.ConfigurationManager.AppSettings("MaxInvalidPasswordAttempts"))
            Dim _PasswordAttemptWindow As Integer = Convert.ToInt32(System.Configuration.ConfigurationManager.AppSettings("PasswordAttemptWindow"))
            Dim _currentTimeUtc As DateTime = DateTime.UtcNow
            Dim _lastLockoutDate As DateTime = DateTime.UtcNow
            Dim _FailedPasswordAttemptWindowStart As DateTime = DateTime.UtcNow
            memberShipBL.Membership_UpdateUserInfo(_applicationName, _UserName, IsPasswordCorrect, _IsLockedOut, _MaxInvalidPasswordAttempts, _PasswordAttemptWindow, _currentTimeUtc, _lastLockoutDate, _FailedPasswordAttemptWindowStart)
        Catch ex As Exception
            Dim sb As New StringBuilder()

            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub

#End Region

#Region "Web Method"

    <WebMethod()> _
    Public Shared Function LoadModuleWiseMenu() As String
        ' Logout happens only when username, RoleId and RoleName are all missing or blank; if any
        ' one of them is set, the menu is still built. CStr of Nothing gives an empty string, so
        ' the non-short-circuit Or does not throw.
        If (HttpContext.Current.Session("username") Is Nothing Or "".Equals(Trim(CStr(HttpContext.Current.Session("username"))))) And (HttpContext.Current.Session("RoleId") Is Nothing Or "".Equals(Trim(CStr(HttpContext.Current.Session("RoleId"))))) And (HttpContext.Current.Session("RoleName") Is Nothing Or "".Equals(Trim(CStr(HttpContext.Current.Session("RoleName"))))) Then
            Services.Logout(False)
            Return String.Empty
        End If

        Dim _dtMenu As New DataTable()
        Dim objUserRight As New UserRightService.UserRightService()

        ' TryCast returns Nothing both when the key is absent and when the entry is not a
        ' DataTable, and either case reloads the menu from the service.
        If IsNothing(TryCast(HttpContext.Current.Cache("ContractingModule_LoadModuleWiseMenu_" + SessionManager.UserId.ToString()), DataTable)) Then
            _dtMenu = objUserRight.LoadModuleWiseMenu(106, SessionManager.UserId.ToString(), SessionManager.LicenseKey)

            ' The key combines a fixed prefix with the user id, so each user gets a separate
            ' entry. It expires one hour after insertion however often it is read, unless Load
            ' clears the cache sooner.
            HttpContext.Current.Cache.Insert("ContractingModule_LoadModuleWiseMenu_" + SessionManager.UserId.ToString(), _dtMenu, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)
        Else
            _dtMenu = TryCast(HttpContext.Current.Cache("ContractingModule_LoadModuleWiseMenu_" + SessionManager.UserId.ToString()), DataTable)
        End If

        ' Json.NET writes a DataTable as an array with one object per row, keyed by column name.
        Return JsonConvert.SerializeObject(_dtMenu)
    End Function
#End Region
End Class
