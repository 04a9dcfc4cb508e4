<%@ WebHandler Language="VB" Class="GetImageHandler" %>
' The image handler that MainMaster (client logo) and appimagegallery.ascx (photos) link to: writes the image ImageName
' kept in the document folder Type (the folder's path followed directly by the name, as the gallery joins its videos).
Public Class GetImageHandler
    Implements System.Web.IHttpHandler

    Public Sub ProcessRequest(ByVal context As System.Web.HttpContext) Implements System.Web.IHttpHandler.ProcessRequest
        Dim filePath As String = context.Request.QueryString("Type") & context.Request.QueryString("ImageName")
        If Not System.IO.Path.IsPathRooted(filePath) Then filePath = context.Server.MapPath("~/" & filePath)
        context.Response.ContentType = "image/jpeg"
        context.Response.WriteFile(filePath)
    End Sub

    Public ReadOnly Property IsReusable() As Boolean Implements System.Web.IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

End Class
