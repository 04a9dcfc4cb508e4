' Stands in for AjaxControlToolkit's ExtenderControlBase. No toolkit script is sent: an extender works on the
' control named by TargetControlID when the page renders, and renders nothing itself.
Imports System.Web.UI.HtmlControls

Public MustInherit Class ExtenderControlBase
    Inherits Control

    Public Property TargetControlID As String
    Public Property Enabled As Boolean = True

    ' Looks for the control in this extender's naming container and in each one above it, as the toolkit does.
    Protected Function FindControlByID(ByVal id As String) As Control
        If String.IsNullOrEmpty(id) Then Return Nothing
        Dim container As Control = NamingContainer
        While container IsNot Nothing
            Dim found As Control = container.FindControl(id)
            If found IsNot Nothing Then Return found
            container = container.NamingContainer
        End While
        Return Nothing
    End Function

    Protected Shared Function StyleOf(ByVal target As Control) As CssStyleCollection
        If TypeOf target Is WebControl Then Return DirectCast(target, WebControl).Style
        If TypeOf target Is HtmlControl Then Return DirectCast(target, HtmlControl).Style
        Return Nothing
    End Function

    Protected Shared Sub SetAttribute(ByVal target As Control, ByVal name As String, ByVal value As String)
        Dim accessor As IAttributeAccessor = TryCast(target, IAttributeAccessor)
        If accessor IsNot Nothing Then accessor.SetAttribute(name, value)
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
    End Sub
End Class
