Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

' The site keeps process-wide state (SQLHelper's shared connection string): tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The running site (scripts/test.sh starts it) as a browser sees it: one cookie jar per client, GET, postback with
''' the page's own hidden fields, JSON POST to a WebMethod.
''' </summary>
Public Class SiteClient

    Public Const BaseUrl As String = "http://127.0.0.1:8090/"

    Private ReadOnly cookies As New CookieContainer()
    Private ReadOnly followRedirects As Boolean

    ''' <summary>The address of the last page received, after redirects (the redirect's target when not followed).</summary>
    Public Property LastUrl As Uri
    Public Property LastStatus As Integer

    Public Sub New(Optional followRedirects As Boolean = True)
        Me.followRedirects = followRedirects
    End Sub

    Public Function GetPage(path As String) As String
        Return Send("GET", path, Nothing, Nothing)
    End Function

    ''' <summary>Posts the form of page (its hidden inputs) back to path with fields; eventTarget names a __doPostBack target.</summary>
    Public Function PostBack(path As String, page As String, fields As IDictionary(Of String, String), Optional eventTarget As String = "", Optional referer As String = Nothing) As String
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(page, "<input[^>]*>", RegexOptions.IgnoreCase)
            Dim attributes As New Dictionary(Of String, String)
            For Each a As Match In Regex.Matches(input.Value, "(\w+)=""([^""]*)""")
                attributes(a.Groups(1).Value.ToLowerInvariant()) = WebUtility.HtmlDecode(a.Groups(2).Value)
            Next
            If attributes.ContainsKey("name") AndAlso attributes.ContainsKey("type") AndAlso attributes("type").ToLowerInvariant() = "hidden" Then
                form(attributes("name")) = If(attributes.ContainsKey("value"), attributes("value"), "")
            End If
        Next
        form("__EVENTTARGET") = eventTarget
        form("__EVENTARGUMENT") = ""
        For Each field In fields
            form(field.Key) = field.Value
        Next
        Dim body = String.Join("&", form.Select(Function(f) WebUtility.UrlEncode(f.Key) & "=" & WebUtility.UrlEncode(f.Value)))
        Return Send("POST", path, "application/x-www-form-urlencoded", body, referer)
    End Function

    ''' <summary>The __doPostBack target whose name contains part (e.g. a LinkButton's ID).</summary>
    Public Shared Function PostBackTarget(page As String, part As String) As String
        Return Regex.Matches(WebUtility.HtmlDecode(page), "__doPostBack\('([^']*)'").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).First(Function(t) t.Contains(part))
    End Function

    ''' <summary>Whether page tells the browser that the control (its UniqueID) posts back the whole page, not just its
    ''' UpdatePanel: the control or one of its containers is among the page's full-postback controls (PostBackTriggers).</summary>
    Public Shared Function PostsInFull(page As String, uniqueId As String) As Boolean
        Dim full = Regex.Match(page, "_updateControls\(\[[^\]]*\], \[[^\]]*\], \[([^\]]*)\]").Groups(1).Value
        Return Regex.Matches(full, "'([^']+)'").Cast(Of Match)().Any(Function(m) uniqueId = m.Groups(1).Value OrElse uniqueId.StartsWith(m.Groups(1).Value & "$"))
    End Function

    ''' <summary>POSTs JSON to a WebMethod; returns the response body.</summary>
    Public Function PostJson(path As String, json As String) As String
        Return Send("POST", path, "application/json; charset=utf-8", json)
    End Function

    Public Function Cookie(name As String) As Cookie
        Return cookies.GetCookies(New Uri(BaseUrl))(name)
    End Function

    Private Function Send(method As String, path As String, contentType As String, body As String, Optional referer As String = Nothing) As String
        Dim request = DirectCast(WebRequest.Create(New Uri(New Uri(BaseUrl), path)), HttpWebRequest)
        request.Method = method
        request.CookieContainer = cookies
        request.AllowAutoRedirect = followRedirects
        request.Timeout = 180000
        If referer IsNot Nothing Then request.Referer = referer
        If body IsNot Nothing Then
            request.ContentType = contentType
            Dim data = Encoding.UTF8.GetBytes(body)
            Using stream = request.GetRequestStream()
                stream.Write(data, 0, data.Length)
            End Using
        End If
        Dim response As HttpWebResponse
        Try
            response = DirectCast(request.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            response = DirectCast(ex.Response, HttpWebResponse)
        End Try
        Using reader As New StreamReader(response.GetResponseStream())
            LastUrl = response.ResponseUri
            LastStatus = CInt(response.StatusCode)
            If response.Headers("Location") IsNot Nothing Then LastUrl = New Uri(LastUrl, response.Headers("Location"))
            Dim text = reader.ReadToEnd()
            response.Close()
            Return text
        End Using
    End Function

End Class

''' <summary>The databases, through the SQL Server stand-in with the site's own ApplicationServices connection.</summary>
Public Module Db

    Private ReadOnly connectionString As String = XDocument.Load(Path.Combine(TestBin, "..", "..", "Web", "Web.config")) _
        .Descendants("add").First(Function(e) CStr(e.Attribute("name")) = "ApplicationServices").Attribute("connectionString").Value

    ''' <summary>args are name/value pairs: "@Name", value, ...</summary>
    Public Function Scalar(sql As String, ParamArray args() As Object) As Object
        Using con As New SqlConnection(connectionString), cmd As New SqlCommand(sql, con)
            For i = 0 To args.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
            Next
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

End Module

''' <summary>
''' A user of a new organisation with a role, a licence key, a subscription to Contracting (106) and the right on it,
''' as the admin module would set them up.
''' </summary>
Public Class TestUser

    Private Shared ReadOnly random As New Random()

    Public ReadOnly Name As String, Password As String, OrgCode As String, LicenseKey As String, FingerPrint As String
    Public ReadOnly UserId As String = System.Guid.NewGuid().ToString(), RoleId As String = System.Guid.NewGuid().ToString(), RoleName As String
    Public ReadOnly GUID As Integer
    Public LogID As Integer

    Public Sub New(Optional locked As Boolean = False, Optional withRole As Boolean = True)
        SyncLock random
            GUID = random.Next(100000, Integer.MaxValue)
        End SyncLock
        Name = "user" & GUID
        Password = "pw" & GUID
        OrgCode = "ORG" & GUID
        LicenseKey = "KEY-" & GUID
        FingerPrint = "fp" & GUID
        RoleName = "Role" & GUID
        Scalar("INSERT INTO AdminTool..User_Groups (GUID, Group_Code, Group_Name, Installation_Id, Currency) VALUES (@GUID, @Org, @Org, 'INST', 'INR');" &
               "INSERT INTO AdminTool..aspnet_Users (UserId, UserName) VALUES (@UserId, @Name);" &
               "INSERT INTO AdminTool..aspnet_Membership (UserId, GUID, Password, LicenseKey, IsLockedOut) VALUES (@UserId, @GUID, @Password, @Key, @Locked);" &
               "INSERT INTO AdminTool..Module_Subscription (GUID, Module_Id) VALUES (@GUID, 106);",
               "@GUID", GUID, "@Org", OrgCode, "@UserId", UserId, "@Name", Name, "@Password", Convert.ToBase64String(Encoding.UTF8.GetBytes(Password)),
               "@Key", LicenseKey, "@Locked", locked)
        If withRole Then
            Scalar("INSERT INTO AdminTool..aspnet_Roles (RoleId, RoleName) VALUES (@RoleId, @RoleName);" &
                   "INSERT INTO AdminTool..aspnet_UsersInRoles (UserId, RoleId) VALUES (@UserId, @RoleId);" &
                   "INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@RoleId, 1, 0, 106, 1);",
                   "@RoleId", RoleId, "@RoleName", RoleName, "@UserId", UserId)
        End If
    End Sub

    ''' <summary>An open login of this user from ip, as login records it; sets LogID.</summary>
    Public Sub OpenLogin(Optional ip As String = "127.0.0.1")
        LogID = CInt(Scalar("INSERT INTO AdminTool..User_Logs (UserId, GUID, Module_Id, IP_Address, Machine_Name, Browser, Operating_System, Remarks, Login_Time, Login_Status) " &
                            "VALUES (@UserId, @GUID, 106, @Ip, 'tests', 'tests', @Fp, '', NOW(), 1); SELECT MAX(Log_Id) FROM AdminTool..User_Logs WHERE UserId = @UserId",
                            "@UserId", UserId, "@GUID", GUID, "@Ip", ip, "@Fp", FingerPrint))
    End Sub

    ''' <summary>Default.aspx with the hand-over that login's RedirectToModules builds (encrypted by the App's URLMessage).</summary>
    Public Function HandOverUrl() As String
        Dim query = "username=" & Name & "&RoleId=" & RoleId & "&RoleName=" & RoleName & "&GUID=" & GUID & "&UserId=" & UserId & "&LogID=" & LogID &
                    "&Modules=106&LicenseKey=" & LicenseKey & "&Currency=INR&Time=" & DateTime.Now.ToString() & "&Group_Code=" & OrgCode &
                    "&BrowserFingerPrintKey=" & FingerPrint & "&IPAddress=127.0.0.1&MachineName=tests&Browser=tests"
        Return "Default.aspx?" & Encrypt(query)
    End Function

    Public Shared Function Encrypt(query As String) As String
        Dim app = Assembly.LoadFrom(Path.Combine(TestBin, "..", "..", "Web", "bin", "App.dll"))
        Dim message = Activator.CreateInstance(app.GetType("URLMessage"), "")
        Return CStr(message.GetType().GetMethod("Encrypt").Invoke(message, {query}))
    End Function

    ''' <summary>A client signed in to Contracting through the hand-over (with an open login).</summary>
    Public Function SignedIn() As SiteClient
        OpenLogin()
        Dim site As New SiteClient()
        site.GetPage(HandOverUrl())
        Return site
    End Function

End Class

''' <summary>The folder of the test assembly (Tests/bin), whatever app domain the runner uses.</summary>
Public Module TestPaths
    Public ReadOnly TestBin As String = Path.GetDirectoryName(GetType(SiteClient).Assembly.Location)
End Module
