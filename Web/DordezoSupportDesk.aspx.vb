' Serves an error page that shows the error text left in the session, mails it once to a
' configured support address when error logging is switched on, and stamps the time to the minute.
' A link on the page sends the user back to the main application by redirecting to its
' Default.aspx with the session's login details packed into one encrypted query string. Page_Init
' adds stylesheet and script tags to the header from a resource list, and a failure there is shown
' in the same error label through ExceptionHandler. The mail helper is Shared but still reads
' SessionManager.GUID, so it needs a live session.
Imports System.Web.UI.HtmlControls

Partial Class DordezoSupportDesk
    Inherits System.Web.UI.Page

    Protected Sub lbtnLoginAgain_Click(sender As Object, e As EventArgs) Handles lbtnLoginAgain.Click
        ' Sends the user back through the redirect built in RedirectToModules, which carries the
        ' current session's login values.
        RedirectToModules(106)
    End Sub

    ''' <summary>
    ''' Joins the session's login values as name=value pairs and encrypts the whole string with
    ''' URLMessage, so the receiving page gets a single opaque value after the "?". Keys read with
    ''' .ToString must be in the session, or a NullReferenceException is thrown.
    ''' </summary>
    Private Function GetModuleURLQueryString() As String

        Dim encryptURLParams As New URLMessage()
        ' The Time pair is added on each call, so two redirects from the same session produce
        ' different strings.
        Dim strURLParam As String = encryptURLParams.Encrypt("username=" & Session("UserName") &
                                                        "&RoleId=" & Session("RoleId").ToString &
                                                         "&RoleName=" & Session("RoleName").ToString &
                                                        "&GUID=" & SessionManager.GUID &
                                                        "&UserId=" & Session("UserId") &
                                                        "&LogID=" & Session("LogID") &
                                                        "&Modules=" & Session("Modules") &
                                                                 "&LicenseKey=" & Session("LicenseKey").ToString & "&Currency=" & Session("Currency").ToString + "&Time=" + DateTime.Now.ToString() + "&Group_Code=" + Session("Group_Code") + "&BrowserFingerPrintKey=" + Session("BrowserFingerPrintKey").ToString + "&IPAddress=" + Session("IPAddress").ToString + "&MachineName=" + Session("MachineName").ToString + "&Browser=" + Session("Browser").ToString)

        Return strURLParam

    End Function

    Private Sub RedirectToModules(intModuleNo As Integer)

        ' objDA is created here but nothing below reads it.
        Dim strURL As String = "", objDA As New DataAccessLayer.DataAccess
        Dim strDBName As String = "HighriseContracting"
        strURL = System.Web.HttpContext.Current.Request.Url.Scheme + "://" + System.Web.HttpContext.Current.Request.Url.Authority + "/" + strDBName.Trim() + "/Default.aspx?" + GetModuleURLQueryString()
        ' Passing False stops Response.Redirect from ending the response with a
        ' ThreadAbortException, so the rest of the page life cycle still runs after the redirect
        ' is set.
        Response.Redirect(strURL, False)
    End Sub
    Protected Sub DordezoSupportDesk_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Cleared first so a message from an earlier request does not stay in the label unless the
        ' session still holds one.
        lbllblErrorMessge.Text = ""
        ' These are the addresses of the web server's own host name, not of the client, and they
        ' go into the mail as the IP address.
        Dim Iplocal = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName())
        Dim ip As String
        ' With more than one address the second one in DNS order is used; with one, the first.
        ' Indexing (0) assumes the lookup returns at least one address.
        If Iplocal.Length > 1 Then
            ip = Iplocal(1).ToString
        Else
            ip = Iplocal(0).ToString
        End If
        ' The setting must exist and hold a value CBool accepts, such as "True"; otherwise the
        ' conversion throws during Load.
        If CBool(System.Configuration.ConfigurationManager.AppSettings.Item("ErrorLogInfo").ToString()) Then
            ' vbNullString is Nothing, so this only checks that the session key exists. An empty
            ' string passes too.
            If System.Web.HttpContext.Current.Session("ErrorMessage") IsNot vbNullString Then
                lbllblErrorMessge.Text = System.Web.HttpContext.Current.Session("ErrorMessage")

                ' Load runs again on a refresh and before the click handler on a postback, so the
                ' mailed message is kept in the session and the same message is mailed only once.
                If System.Web.HttpContext.Current.Session("ErrorMessageMailed") <> lbllblErrorMessge.Text Then
                    sendEmail(lbllblErrorMessge.Text, System.Configuration.ConfigurationManager.AppSettings("ModuleName"), SessionManager.BuildVersion, System.Web.HttpContext.Current.Session("UserName"), ip)
                    System.Web.HttpContext.Current.Session("ErrorMessageMailed") = lbllblErrorMessge.Text
                End If
            End If

        End If

        ' Seconds and milliseconds are written as fixed zeros, so 14:37:52 is shown as
        ' 14:37:00.000.
        lblLogTime.Text = DateTime.Now.ToString("yyyy-MM-dd HH:mm:00.000")

    End Sub
    ''' <summary>
    ''' Mails an HTML report of one error to the configured address. Nothing is sent unless the
    ''' session GUID matches at least one group row and all five mail settings are present.
    ''' </summary>
    Public Shared Sub sendEmail(ByVal Errorinfo As String, ByVal ModuleName As String, ByVal Buildversion As String, ByVal UserName As String, ByVal ipaddress As String)
        Try
            Dim businessLicense As New BusinessLogicLayer.LicenseSubscriptionBL()
            Dim emailsubject As String = ""
            ' Only the first row is used, for the subject's group code and for the client name,
            ' GUID and installation id in the body.
            Dim dtinfoGUID As DataTable = businessLicense.GetUserGroupInfo(SessionManager.GUID)
            If dtinfoGUID.Rows.Count > 0 Then
                emailsubject = "Highrise Exception @ " + dtinfoGUID.Rows(0)("Group_Code").ToString() + " - " + ModuleName + " - " + Buildversion
                Dim sendrcvemail As String = System.Configuration.ConfigurationManager.AppSettings.Item("FromEmail")
                Dim torcvemail As String = System.Configuration.ConfigurationManager.AppSettings.Item("ToEmail")
                Dim strServer As String = System.Configuration.ConfigurationManager.AppSettings.Item("server")
                Dim strPort As String = System.Configuration.ConfigurationManager.AppSettings.Item("port")
                Dim strPassword As String = System.Configuration.ConfigurationManager.AppSettings.Item("pass")
                ' And evaluates every operand, so all five settings are always checked before the
                ' values are decoded.
                If sendrcvemail IsNot vbNullString And strServer IsNot vbNullString And strPort IsNot vbNullString And strPassword IsNot vbNullString And torcvemail IsNot vbNullString Then
                    ' The mail settings are stored Base64-encoded in configuration and are decoded
                    ' here before use.
                    sendrcvemail = BusinessLogicLayer.Base64.Base64Decode(sendrcvemail)
                    torcvemail = BusinessLogicLayer.Base64.Base64Decode(torcvemail)
                    strServer = BusinessLogicLayer.Base64.Base64Decode(strServer)
                    strPort = BusinessLogicLayer.Base64.Base64Decode(strPort)
                    strPassword = BusinessLogicLayer.Base64.Base64Decode(strPassword)
                    Dim Body As String = "<div> <p>  Dear Team, </p> <p> following ErrorMessage Details : </p>" +
                                        "<table style='width:100%;border: 1px solid #ccc;border-collapse: collapse;'>" +
                                         "<tr> <td style='border: 1px solid black;'> Client Name </td> <td style='border: 1px solid black;'> " + dtinfoGUID.Rows(0)("Group_Name").ToString().Trim() + " </td> </tr>" +
                                         "<tr> <td style='border: 1px solid black;'> GUID </td> <td style='border: 1px solid black;'> " + dtinfoGUID.Rows(0)("GUID").ToString().Trim() + " </td> </tr>" +
                                         "<tr> <td style='border: 1px solid black;'>Installation _Id </td> <td style='border: 1px solid black;'> " + dtinfoGUID.Rows(0)("Installation_Id").ToString().Trim() + " </td> </tr>" +
                                         "<tr> <td style='border: 1px solid black;'> IP Address </td> <td style='border: 1px solid black;'> " + ipaddress + " </td> </tr>" +
                                          "<tr> <td style='border: 1px solid black;'> User name </td> <td style='border: 1px solid black;'> " + UserName + " </td> </tr>" +
                                         "<tr> <td style='border: 1px solid black;'> Date Time  </td> <td style='border: 1px solid black;'> " + DateTime.Now.ToString() + "</td> </tr>" +
                                         "<tr> <td style='border: 1px solid black;'> Reference Id  </td> <td style='border: 1px solid black;'>    </td> </tr>" +
                                        "<tr> <td style='border: 1px solid black;'> Module </td> <td style='border: 1px solid black;'> " + ModuleName + "  </td> </tr>" +
                                         "<tr> <td style='border: 1px solid black;'> Version </td> <td style='border: 1px solid black;'> " + Buildversion + " </td> </tr>" +
                                           "<tr> <td style='border: 1px solid black;'> Description</td> <td style='border: 1px solid black;'> " + Errorinfo + " </td> </tr>" +
                                        " </table> </div>"
                    ' The Using block disposes the message and its resources once the send
                    ' finishes or fails.
                    Dim mail As New System.Net.Mail.MailMessage(sendrcvemail, torcvemail)
                    Using (mail)
                        mail.Subject = emailsubject
                        mail.Body = Body
                        mail.IsBodyHtml = True

                        ' With the value fixed at "Network", the If below always picks direct SMTP
                        ' delivery to Host and Port.
                        Dim deliveryMethod As String = "Network"
                        Using client As New System.Net.Mail.SmtpClient

                        client.UseDefaultCredentials = False
                        client.EnableSsl = False

                        client.Host = strServer
                        ' A port value that is not numeric throws here, and the outer Catch ends
                        ' the method without sending.
                        client.Port = Convert.ToInt32(strPort)

                        ' The sender address also serves as the SMTP user name.
                        Dim credential As New System.Net.NetworkCredential(sendrcvemail, strPassword)
                        client.Credentials = credential

                        If deliveryMethod = "IIS" Then
                            client.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.PickupDirectoryFromIis
                        ElseIf deliveryMethod = "Specified" Then
                            client.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.SpecifiedPickupDirectory
                        Else
                            client.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
                        End If
                        ' A send failure is caught by the outer Try and ends the method quietly,
                        ' so mail problems never interrupt Load.
                        client.Send(mail)
                        End Using
                    End Using
                End If

            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        Try
            Dim pageResourceList As New List(Of ResourceURL)

            ' Each resource becomes a link tag if its type is text/css or a script tag if it is
            ' text/javascript, and resources of any other type are skipped.
            For Each resource As ResourceURL In pageResourceList
                If resource.ResourceType = "text/css" Then

                    Dim linkTag As HtmlLink = New HtmlLink
                    linkTag.Href = resource.ResourceHref
                    linkTag.Attributes.Add("rel", resource.ResourceRel)
                    linkTag.Attributes.Add("type", resource.ResourceType)
                    Me.Page.Header.Controls.Add(linkTag)
                End If

                If resource.ResourceType = "text/javascript" Then
                    Dim script As HtmlGenericControl = New HtmlGenericControl("script")
                    script.Attributes.Item("type") = resource.ResourceType
                    script.Attributes.Item("src") = resource.ResourceHref
                    Me.Page.Header.Controls.Add(script)
                End If
            Next
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the error text is tagged with
            ' "Page_Init".
            ExceptionHandler(ex, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name)
        End Try

    End Sub
    ''' <summary>
    ''' Puts the text returned by ErrorHandlingService into the page's error label.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As System.Exception, Optional ByVal strAdditionalInfo As String = "")
        Try
            lbllblErrorMessge.Text = Services.ErrorHandlingService(ex, strAdditionalInfo)
        Catch innerEx As Exception
            ' If the error service itself fails, a red heading and the inner exception text are
            ' written straight into the response.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + innerEx.ToString)
        End Try
    End Sub


End Class
