' Master page that, during Init, turns each resource in a list into a stylesheet link or script
' element in the page header; errors in its handlers go to one routine that shows a message on a
' master label.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls


Partial Public Class WaterDrop
    Inherits System.Web.UI.MasterPage

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return Me.Context.Profile
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            Dim mylist As New List(Of ResourceURL)
            For Each resource As ResourceURL In mylist
                ' Only the exact type strings "text/css" and "text/javascript" produce an element;
                ' any other type is skipped silently.
                If resource.ResourceType = "text/css" Then
                    Dim link As New HtmlLink
                    link.Href = resource.ResourceHref
                    link.Attributes.Add("rel", resource.ResourceRel)
                    link.Attributes.Add("type", resource.ResourceType)
                    Page.Header.Controls.Add(link)
                End If
                If resource.ResourceType = "text/javascript" Then
                    Dim js As New HtmlGenericControl("script")
                    js.Attributes("type") = resource.ResourceType
                    js.Attributes("src") = resource.ResourceHref
                    Page.Header.Controls.Add(js)
                End If

            Next
        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the handler receives "Page_Init"
            ' and builds the context "WaterDrop DropPage_Init", with no separator.
            ExceptionHandler(ex, (New StackTrace).GetFrame(0).GetMethod.Name)
        End Try

    End Sub

    Protected Sub WaterDrop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

        Catch ex As Exception
            ExceptionHandler(ex, (New StackTrace).GetFrame(0).GetMethod.Name)
        End Try
    End Sub

    Private Sub ExceptionHandler(ByVal ex As Exception, Optional ByVal strAdditionalInfo As String = "")
        Try
            ' The text the service returns is shown on the master label.
            lblMasterMsg.Text = Services.ErrorHandlingService(ex, "WaterDrop Drop" + strAdditionalInfo)
        Catch exx As Exception
            ' If reporting itself fails, a red heading and the second exception's text are written
            ' straight into the response.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">" + "Error in Application" + "</h1> <br />" & exx.ToString())
        End Try
    End Sub

End Class
