' Stands in for AjaxControlToolkit.AutoCompleteExtender. It offers no suggestions: the target text box is typed
' into as it is (the page's web methods named by ServiceMethod stay callable on their own).
Public Class AutoCompleteExtender
    Inherits ExtenderControlBase

    Public Property ServiceMethod As String
    Public Property ContextKey As String
End Class
