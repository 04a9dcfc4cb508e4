' Shared helpers for the web pages: a per-request session-expiry flag, logout and redirect, error
' logging with a user-facing redirect, base URL and report path resolution, in-memory paging of a
' DataTable, and thin wrappers over the admin-configuration, user-rights and error-log service
' proxies. Most wrappers create a new proxy per call and return its DataTable or value unchanged.
' Logout reads IsSessionExpire, so any code that sets that flag must do so earlier in the same
' request. The error handlers write to the current Response or Session, so they need a live
' HttpContext.
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports OfficeOpenXml.Drawing

Imports AdminConfigServiceProxy
Imports System
Imports System.Configuration
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports BaseClass
Imports System.Data.SqlClient

''' <summary>
''' Holds one menu entry's availability, markup or name, message, license and module id; the
''' constructor sets all five properties and nothing else.
''' </summary>
Public Class MenuData

    Public Property available As Boolean
    Public Property menu As String
    Public Property message As String
    Public Property license As String
    Public Property ModuleID As String
    Public Sub New(ByVal availabl As Boolean, ByVal menus As String, ByVal messageText As String, ByVal license As String, ByVal modulID As String)
        available = availabl
        menu = menus
        message = messageText
        Me.license = license
        Me.ModuleID = modulID
    End Sub
End Class
Public Class Services

    ''' <summary>
    ''' Held in the current request's HttpContext.Items, so each request has its own value.
    ''' </summary>
    Public Shared Property IsSessionExpire As Boolean
        Get
            ' Without a request context, or before the flag is set in this request, the getter
            ' reports False rather than failing.
            Dim ctx As HttpContext = HttpContext.Current
            If ctx Is Nothing OrElse ctx.Items("Services.IsSessionExpire") Is Nothing Then
                Return False
            End If
            Return CBool(ctx.Items("Services.IsSessionExpire"))
        End Get
        Set(ByVal value As Boolean)
            Dim ctx As HttpContext = HttpContext.Current
            ' Outside a request the assignment is dropped silently, so a later read there still
            ' returns False.
            If ctx IsNot Nothing Then
                ctx.Items("Services.IsSessionExpire") = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns True when EventNo exactly equals one comma-separated entry of the session's event
    ''' list. Only the whole list is trimmed, not each entry, so for a list "10, 20" the entry is "
    ''' 20" and EventNo "20" does not match, while "10" does.
    ''' </summary>
    Public Shared Function CheckVaildEvent(ByVal EventNo As String) As Boolean
        Dim EventList As String() = SessionManager.EventList.Trim().Split(","c)
        Dim HasEvent As Boolean = False
        For intToCheckEvent As Integer = 0 To EventList.Length - 1
            If EventList(intToCheckEvent) = EventNo.ToString() Then
                HasEvent = True
                Exit For
            End If
        Next
        Return HasEvent
    End Function

    ''' <summary>
    ''' Logs the exception through the error-log service and decides what the caller sees. SQL
    ''' errors numbered 50000 or above are logged and their message is returned so the page can show
    ''' it. Any other error is logged, its description is put in Session("ErrorMessage") and the
    ''' user is redirected to the support page, with an empty string returned. When logging fails,
    ''' the HTML-encoded exception is written to the response instead.
    ''' </summary>
    Public Shared Function ErrorHandlingService(ByVal ex As Exception, ByVal additionalInfo As String) As String
        Try
            Dim errorLog As New ErrorLogService.ErrorLogService()
            Dim IP_Add As String
            ' With more than one local address the second one is recorded, otherwise the first;
            ' this throws if the host has no address, which lands in the Catch below.
            Dim address() As Net.IPAddress = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName)
            If address.Length > 1 Then
                IP_Add = address(1).ToString
            Else
                IP_Add = address(0).ToString
            End If

            Dim errorLogowj As New ErrorLogService.ErrorMessage()
            errorLogowj.ErrorMessageID = 0
            errorLogowj.ErrorHostAddress = IP_Add
            errorLogowj.ErrorMessageDate = Now
            ' Built once here and rebuilt below for SQL errors, because additionalInfo then gains
            ' the stored procedure name.
            errorLogowj.ErrorMessageDescription = "[MSG:" + ex.Message.ToString.Trim + "];  [DEBUG_INFO:" + additionalInfo + "]; [STACK_TRACE: " + ex.StackTrace.ToString.Trim + "]"
            errorLogowj.ModuleName = ConfigurationManager.AppSettings("ModuleName")
            errorLogowj.ModuleVersion = SessionManager.BuildVersion
            errorLogowj.ProductName = ConfigurationManager.AppSettings("ProductName")
            errorLogowj.ProductVersion = ConfigurationManager.AppSettings("ProductVersion")


            ' Matched by the runtime type name, so only an exception whose class is named
            ' SqlException reaches the DirectCast.
            If ex.GetType().Name.Trim().ToUpper() = "SQLEXCEPTION" Then
                Dim checkError As SqlException
                checkError = DirectCast(ex, SqlException)
                additionalInfo = additionalInfo + " ;SPName= " + checkError.Procedure
                errorLogowj.ErrorMessageDescription = "[MSG:" + ex.Message.ToString.Trim + "];  [DEBUG_INFO:" + additionalInfo + "]; [STACK_TRACE: " + ex.StackTrace.ToString.Trim + "]"
                ' SQL Server gives user-defined errors raised with a text message the number 50000
                ' and custom messages higher numbers, so this branch treats those as messages
                ' meant for the user rather than faults to redirect on.
                If checkError IsNot Nothing AndAlso checkError.Number >= 50000 Then
                    If errorLog.WriteErrorLog(errorLogowj, False) = False Then
                        HttpContext.Current.Response.Write("Error in Error Handling Service<br />" + HttpUtility.HtmlEncode(ex.ToString()))
                    End If
                    Return checkError.Message
                End If
            End If
            If errorLog.WriteErrorLog(errorLogowj, False) Then
                HttpContext.Current.Session("ErrorMessage") = Nothing
                HttpContext.Current.Session("ErrorMessage") = errorLogowj.ErrorMessageDescription
                ' Passing False lets the page keep running instead of ending the response with a
                ' ThreadAbortException; the caller still receives String.Empty.
                HttpContext.Current.Response.Redirect("~\DordezoSupportDesk.aspx", False)
            Else
                HttpContext.Current.Response.Write("Error in Error Handling Service<br />" + HttpUtility.HtmlEncode(ex.ToString()))
            End If
            Return String.Empty
        Catch ex1 As Exception
            HttpContext.Current.Response.Write("Error in Error Handling Service<br />" + HttpUtility.HtmlEncode(ex.ToString()))
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as ErrorHandlingService, but prefixes the description with the page
    ''' name, records fixed module, product and version values instead of reading them from
    ''' configuration, and redirects to a page path relative to the current request.
    ''' </summary>
    Public Shared Function ErrorHandlingServiceForPopup(ByVal ex As Exception, ByVal Page As String, ByVal additionalInfo As String) As String
        Try
            Dim errorLog As New ErrorLogService.ErrorLogService()
            Dim IP_Add As String
            Dim address() As Net.IPAddress = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName)
            If address.Length > 1 Then
                IP_Add = address(1).ToString
            Else
                IP_Add = address(0).ToString
            End If

            Dim objHigriseVersionInfor As New HighriseVersionInfo
            Dim errorLogowj As New ErrorLogService.ErrorMessage()
            errorLogowj.ErrorMessageID = 0
            errorLogowj.ErrorHostAddress = IP_Add
            errorLogowj.ErrorMessageDate = Now
            errorLogowj.ErrorMessageDescription = "[Page: " + Page + "];[MSG:" + ex.Message.ToString.Trim + "];  [DEBUG_INFO:" + additionalInfo + "]; [STACK_TRACE: " + ex.StackTrace.ToString.Trim + "]"
            errorLogowj.ModuleName = "Contracting"
            errorLogowj.ModuleVersion = "15.0.02"
            errorLogowj.ProductName = "Highrise"
            errorLogowj.ProductVersion = "15.0.02"


            If ex.GetType().Name.Trim().ToUpper() = "SQLEXCEPTION" Then
                Dim checkError As SqlException
                checkError = DirectCast(ex, SqlException)
                additionalInfo = additionalInfo + " ;SPName= " + checkError.Procedure
                errorLogowj.ErrorMessageDescription = "[Page: " + Page + "];[MSG:" + ex.Message.ToString.Trim + "];  [DEBUG_INFO:" + additionalInfo + "]; [STACK_TRACE: " + ex.StackTrace.ToString.Trim + "]"
                If checkError IsNot Nothing AndAlso checkError.Number >= 50000 Then
                    If errorLog.WriteErrorLog(errorLogowj, False) = False Then
                        HttpContext.Current.Response.Write("Error in Error Handling Service<br />" + HttpUtility.HtmlEncode(ex.ToString()))
                    End If
                    Return checkError.Message
                End If
            End If
            If errorLog.WriteErrorLog(errorLogowj, False) Then
                HttpContext.Current.Session("ErrorMessage") = Nothing
                HttpContext.Current.Session("ErrorMessage") = errorLogowj.ErrorMessageDescription
                HttpContext.Current.Response.Redirect("ReportBusyPage.aspx", False)
            Else
                HttpContext.Current.Response.Write("Error in Error Handling Service<br />" + HttpUtility.HtmlEncode(ex.ToString()))
            End If
            Return String.Empty
        Catch ex1 As Exception
            HttpContext.Current.Response.Write("Error in Error Handling Service<br />" + HttpUtility.HtmlEncode(ex.ToString()))
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Clears and abandons the session in both branches, then redirects to a page under the virtual
    ''' directory that the admin service returns for module 101. An expired session goes to the
    ''' timeout page, with LogKillSession appended only when it is True; otherwise the user goes to
    ''' the login page.
    ''' </summary>
    Public Shared Sub Logout(Optional ByVal LogKillSession As Boolean = False)
        Dim objLogger As Logger = Logger.GetInstance
        Dim Url As String = String.Empty
        If IsSessionExpire = True Then
            objLogger.WriteToFile("Services.Logout - IsSessionExpire = True")
            ' The username is blanked before Clear and Abandon, so it reads as empty for the rest
            ' of this request as well.
            HttpContext.Current.Session("username") = ""
            HttpContext.Current.Session.Clear()
            HttpContext.Current.Session.Abandon()
            Dim obj As AdminConfigServiceProxy.AdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
            Dim VirtualDirectory As String = obj.GetModuleVirtualDirectory(101)
            If LogKillSession = False Then
                Url = GetBaseURL() + "/" + VirtualDirectory.Trim + "/SessionTimeout.aspx?"
            Else
                ' CType of True to String gives "True", so the query string becomes
                ' LogKillSession=True.
                Url = GetBaseURL() + "/" + VirtualDirectory.Trim + "/SessionTimeout.aspx?LogKillSession=" + CType(LogKillSession, String)
            End If
        Else
            objLogger.WriteToFile("Services.Logout - IsSessionExpire = False")
            HttpContext.Current.Session("username") = ""
            HttpContext.Current.Session.Clear()
            HttpContext.Current.Session.Abandon()
            Dim obj As AdminConfigServiceProxy.AdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
            Dim VirtualDirectory As String = obj.GetModuleVirtualDirectory(101)
            Url = GetBaseURL() + "/" + VirtualDirectory.Trim + "/Login.aspx?"
        End If
        objLogger.WriteToFile("Services.Logout - Redirecting to " + Url)
        ' Redirect with False does not stop execution, so code after the Logout call still runs in
        ' this request.
        HttpContext.Current.Response.Redirect(Url, False)
    End Sub

    ''' <summary>
    ''' Passes an empty string as the last argument to the error-log service and returns its table
    ''' unchanged.
    ''' </summary>
    Public Shared Function GetErrorDetails(ByVal moduleName As String, ByVal fromdate As DateTime, ByVal todate As DateTime, ByVal moduleVersion As String) As DataTable
        Dim errorLog As New ErrorLogService.ErrorLogService()
        Dim dt As DataTable
        dt = errorLog.GetErrorLogDetails(moduleName, fromdate, todate, moduleVersion, "")
        Return dt
    End Function

    Public Shared Function GetMenuListByRoleId(ByVal roleId As String, ByVal rightType As Integer, menu_Type As Integer) As DataTable
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim dt As DataTable
        dt = obj.GetMenuListByRoleId(roleId, rightType, menu_Type)
        Return dt
    End Function

    Public Shared Function GetRoleIdForUser(ByVal roleName As String) As Guid
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim roleId As Guid
        roleId = obj.GetRoleIdForUser(roleName)
        Return roleId
    End Function
    Public Shared Function GetProcessListByRoleId(ByVal roleId As String, ByVal Right_Type As Integer, ByVal Ref_Id As Integer, ByVal Right_Id As Integer) As DataTable
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim dt As DataTable
        ' In Visual Basic, comparing a String to Nothing with = also matches an empty string, so
        ' both null and "" return Nothing without calling the service.
        If roleId = Nothing Then
            dt = Nothing
        Else
            dt = obj.GetProcessListByRoleId(roleId, Right_Type, Ref_Id, Right_Id)

        End If
        Return dt
    End Function

    Public Shared Function GetModuleListByRoleId(ByVal roleId As String, ByVal right_Id As Integer) As DataTable
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim dt As DataTable
        dt = obj.GetModuleListByRoleId(roleId, right_Id)
        Return dt
    End Function

    Public Shared Function GetBaseURL() As String
        If ConfigurationManager.AppSettings("Dev") IsNot Nothing Then
            If ConfigurationManager.AppSettings("Dev").ToLower() = "True".ToLower() Then
                Return "http://203.0.113.10"
            Else
                Return HttpContext.Current.Request.Url.Scheme + "://" + HttpContext.Current.Request.Url.Authority
            End If
        Else
            Return HttpContext.Current.Request.Url.Scheme + "://" + HttpContext.Current.Request.Url.Authority
        End If
    End Function
    Public Shared Function GetModuleList() As DataTable
        Dim objService As AdminConfigServiceProxy.AdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
        Dim dt As DataTable


        dt = objService.GetModuleList()

        Return dt
    End Function

    Public Shared Function GetSubscribedModules(ByVal guid As Integer, ByVal RoleId As String) As DataTable
        Dim obj As AdminConfigServiceProxy.AdminConfigService = New AdminConfigServiceProxy.AdminConfigService()

        Dim dt As DataTable
        dt = obj.GetSubscribedModules(guid, RoleId)
        Return dt
    End Function


    ''' <summary>
    ''' Returns a DataSet whose first table is one zero-based page of dt and whose second table
    ''' holds a single RecordCount row with dt's total row count. With 25 rows and a page size of
    ''' 10, page 2 yields rows 20 to 24 and RecordCount 25.
    ''' </summary>
    Public Shared Function FilterDataPageWise(ByVal dt As DataTable, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim dtRecordCountTable As New DataTable()
        Dim dsReturn As New DataSet()

        ' The LINQ query is deferred, so Count and CopyToDataTable below each run it again.
        Dim QueryFilter = From row In dt Skip (intCurrentPageIndex * intPageSize) Take intPageSize

        If QueryFilter.Count > 0 Then
            dsReturn.Tables.Add(QueryFilter.CopyToDataTable)
            dtRecordCountTable.Columns.Add("RecordCount", GetType(Integer))
            dtRecordCountTable.Rows.Add(dt.Rows.Count)
            dsReturn.Tables.Add(dtRecordCountTable)
            ' AcceptChanges marks every row as unchanged, so callers that inspect RowState see no
            ' pending edits.
            dsReturn.AcceptChanges()
        Else
            Dim dtTemp As New DataTable()
            dtTemp = dt.Copy
            dsReturn.Tables.Add(dtTemp)
            dtRecordCountTable.Columns.Add("RecordCount", GetType(Integer))
            dtRecordCountTable.Rows.Add(dt.Rows.Count)
            dsReturn.Tables.Add(dtRecordCountTable)
            dsReturn.AcceptChanges()
        End If
        Return dsReturn
    End Function

    ''' <summary>
    ''' Forwards all login details to the admin service and returns the id it gives back unchanged.
    ''' </summary>
    Public Shared Function UpdateLogin(ByVal UserId As String, ByVal LoginStatus As Boolean, ByVal GUID As Integer, ByVal IpAddress As String, ByVal MachineName As String, ByVal Browser As String, ByVal OperatingSystem As String, ByVal Remarks As String, ByVal LogID As String, ByVal MODULE_ID As Integer) As String
        Dim objService As AdminConfigServiceProxy.AdminConfigService = New AdminConfigServiceProxy.AdminConfigService()
        Dim ReturnID As String


        ReturnID = objService.UpdateLoginStatus(UserId, LoginStatus, GUID, IpAddress, MachineName, Browser, OperatingSystem, Remarks, LogID, MODULE_ID)
        Return ReturnID


    End Function

    ''' <summary>
    ''' Prefers a copy of the report in the subfolder named after the session GUID and falls back to
    ''' the shared Reports folder. With GUID 7 and "Sales.rpt", Reports\7\Sales.rpt is returned if
    ''' that file exists, otherwise Reports\Sales.rpt. The fallback path is returned whether or not
    ''' that file exists, and MapPath resolves both relative to the current request's path.
    ''' </summary>
    Public Shared Function ReportCall(ByVal strReportName As String) As String
        Dim intGUID As Integer = SessionManager.GUID
        Dim ReportPath As String = HttpContext.Current.Server.MapPath("Reports\" & intGUID & "\" & strReportName)
        If File.Exists(ReportPath) Then
            Return HttpContext.Current.Server.MapPath("Reports\" & intGUID & "\" & strReportName)
        Else
            Return HttpContext.Current.Server.MapPath("Reports\" & strReportName)
        End If
    End Function

    ''' <summary>
    ''' Follows the same lookup as the single-argument overload, but inside the module's Reports
    ''' folder and with the GUID supplied by the caller instead of read from the session.
    ''' </summary>
    Public Shared Function ReportCall(ByVal ModuleIdentity As String, ByVal strReportName As String, ByVal intGUID As Integer) As String

        Dim ReportPathtemp As String = HttpContext.Current.Server.MapPath("Highrise_Report\" & ModuleIdentity & "\Reports\" & intGUID & "\" & strReportName)
        If File.Exists(ReportPathtemp) Then
            Dim ReportPath As String = HttpContext.Current.Server.MapPath("Highrise_Report\" & ModuleIdentity & "\Reports\" & intGUID & "\" & strReportName)
            Return ReportPath
        Else
            Dim ReportPath As String = HttpContext.Current.Server.MapPath("Highrise_Report\" & ModuleIdentity & "\Reports\" & strReportName)
            Return ReportPath
        End If


    End Function
    Public Shared Function CheckLoginStatus(ByVal UserID As String) As DataTable

        Dim objService As AdminConfigServiceProxy.AdminConfigService
        Dim dt As DataTable
        objService = New AdminConfigServiceProxy.AdminConfigService()
        dt = objService.CheckLoginStatus(UserID)

        Return dt
    End Function

    Public Shared Function GetModuleSubscriptionByGUID(ByVal GUID As Integer, ByVal moduleID As Integer) As DataTable

        Dim objService As AdminConfigServiceProxy.AdminConfigService
        Dim dt As DataTable
        objService = New AdminConfigServiceProxy.AdminConfigService()
        ' The service takes the module id as a string, so the integer is converted here.
        dt = objService.GetModuleSubscriptionByGUID(GUID, CStr(moduleID))

        Return dt
    End Function

    Public Shared Function GetModuleListByUserId(ByVal Userid As String, ByVal right_Id As Integer) As DataTable
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim dt As DataTable
        dt = obj.GetModuleListByUserId(Userid, right_Id)
        Return dt
    End Function

    Public Shared Function GetSubscribedModulesByUserId(ByVal UserId As String) As DataTable

        Dim objService As AdminConfigServiceProxy.AdminConfigService
        Dim dt As DataTable
        objService = New AdminConfigServiceProxy.AdminConfigService()
        dt = objService.GetSubscribedModulesByUserId(UserId)

        Return dt
    End Function
    ''' <summary>
    ''' This overload takes a role id and calls the service's role-based process lookup, so it
    ''' returns the same data as GetProcessListByRoleId but without that method's empty-id check.
    ''' </summary>
    Public Shared Function GetSubscribedModulesByUserId(ByVal roleId As String, ByVal Right_Type As Integer, ByVal Ref_Id As Integer, Right_Id As Integer) As DataTable
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim dt As DataTable

        dt = obj.GetProcessListByRoleId(roleId, Right_Type, Ref_Id, Right_Id)


        Return dt
    End Function
    Public Shared Function GetProcessListByUserId(ByVal userId As String, ByVal Right_Type As Integer, ByVal Ref_Id As Integer, ByVal Right_Id As Integer) As DataTable
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim dt As DataTable
        ' As in GetProcessListByRoleId, a null or empty user id returns Nothing without calling
        ' the service.
        If userId = Nothing Then
            dt = Nothing
        Else
            dt = obj.GetProcessListByUserId(userId, Right_Type, Ref_Id, Right_Id)

        End If
        Return dt
    End Function
    Public Shared Function GetPageSecurityByUserId(ByVal UserId As String, ByVal Right_Type As Integer, ByVal PageSecurityName As String) As DataTable
        Dim obj As UserRightService.UserRightService = New UserRightService.UserRightService()
        Dim dt As DataTable
        ' A null or empty UserId returns Nothing, so callers must handle a missing table as well
        ' as an empty one.
        If UserId = Nothing Then
            dt = Nothing
        Else
            dt = obj.GetPageSecurityByUserId(UserId, Right_Type, PageSecurityName)

        End If
        Return dt
    End Function

End Class
