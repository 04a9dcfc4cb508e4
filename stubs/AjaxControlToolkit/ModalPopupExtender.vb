' Stands in for AjaxControlToolkit.ModalPopupExtender. The control named by PopupControlID is shown (display:block,
' in the page's flow, no background layer) in the response in which Show() was called, and rendered hidden
' (display:none) otherwise. In the browser a click on the TargetControlID control shows it and a click on the
' CancelControlID control hides it without a postback.
Public Class ModalPopupExtender
    Inherits ExtenderControlBase

    Private _shown As Boolean

    Public Property PopupControlID As String
    Public Property CancelControlID As String
    Public Property X As Integer = -1
    Public Property Y As Integer = -1

    Public Sub Show()
        _shown = True
    End Sub

    Public Sub Hide()
        _shown = False
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        Dim popup As Control = FindControlByID(PopupControlID)
        If Not Enabled OrElse popup Is Nothing Then Return
        Dim style As CssStyleCollection = StyleOf(popup)
        If style IsNot Nothing Then style("display") = If(_shown, "block", "none")
        Dim element As String = "document.getElementById('" & popup.ClientID & "').style.display="
        SetAttribute(FindControlByID(TargetControlID), "onclick", element & "'block';return false;")
        SetAttribute(FindControlByID(CancelControlID), "onclick", element & "'none';return false;")
    End Sub
End Class
