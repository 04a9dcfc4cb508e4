' Shows an error screen: on load it clears the error label and, only when the ErrorLogInfo setting
' is true, fills it from the session's ErrorMessage, then stamps the time. Init adds any CSS and
' JavaScript resources to the page head. Exceptions there go to ExceptionHandler, which falls back
' to writing raw HTML if the error service throws.
Imports System.Configuration
Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI.HtmlControls

Partial Public Class BusyPage
    Inherits System.Web.UI.Page


    Protected Sub lbtnLoginAgain_Click(sender As Object, e As EventArgs) Handles lbtnLoginAgain.Click
        ' Passing False redirects without ending the response, so the current request's remaining
        ' page processing still runs.
        Response.Redirect("Default.aspx", False)
    End Sub

    Protected Sub BusyPage_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.lbllblErrorMessge.Text = ""
        ' The setting must be present and parse as a Boolean such as "True"; a missing key makes
        ' ToString throw.
        If CBool(ConfigurationManager.AppSettings("ErrorLogInfo").ToString()) Then
            If HttpContext.Current.Session("ErrorMessage") IsNot Nothing Then
                Me.lbllblErrorMessge.Text = CType(HttpContext.Current.Session("ErrorMessage"), String)
            End If
        End If

        ' Seconds are fixed to 00, so 14:37:52 displays as 14:37:00.000.
        Me.lblLogTime.Text = DateTime.Now.ToString("yyyy-MM-dd HH:mm:00.000")
    End Sub

    Protected Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        Try

            For Each resource As ResourceURL In New List(Of ResourceURL)()
                If resource.ResourceType = "text/css" Then
                    Dim link As New HtmlLink()
                    link.Href = resource.ResourceHref
                    link.Attributes.Add("rel", resource.ResourceRel)
                    link.Attributes.Add("type", resource.ResourceType)
                    Page.Header.Controls.Add(link)
                End If
                If resource.ResourceType = "text/javascript" Then

                    Dim script As New HtmlGenericControl("script")
                    script.Attributes("type") = resource.ResourceType
                    script.Attributes("src") = resource.ResourceHref
                    Page.Header.Controls.Add(script)
                End If
            Next
        Catch ex As Exception

            ' Frame 0 is this method, so the label passed on is "Page_Init".
            ExceptionHandler(ex, (New StackTrace()).GetFrame(0).GetMethod().Name)
        End Try

    End Sub


    Private Sub ExceptionHandler(ex As Exception, Optional strAdditionalInfo As String = "")
        Try


            ' No separator is added, giving text like "busy PagePage_Init".
            Services.ErrorHandlingService(ex, "busy Page" & strAdditionalInfo)
        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">" & "Error in Application" & "</h1> <br />" & ex1.ToString())
        End Try
    End Sub
End Class
