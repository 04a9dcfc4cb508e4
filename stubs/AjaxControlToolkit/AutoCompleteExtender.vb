' Stands in for AjaxControlToolkit.AutoCompleteExtender. It offers no suggestions: the target text box is typed
' into as it is (the page's web methods named by ServiceMethod stay callable on their own).
Public Class AutoCompleteExtender
    Inherits ExtenderControlBase

    Public Property ServiceMethod As String
    Public Property ServicePath As String
    Public Property ContextKey As String
    Public Property UseContextKey As Boolean
    Public Property MinimumPrefixLength As Integer = 3
    Public Property CompletionSetCount As Integer = 10
    Public Property CompletionInterval As Integer = 1000
    Public Property EnableCaching As Boolean = True
    Public Property CompletionListCssClass As String
    Public Property CompletionListItemCssClass As String
    Public Property CompletionListHighlightedItemCssClass As String
    Public Property DelimiterCharacters As String
    Public Property FirstRowSelected As Boolean
    Public Property OnClientItemSelected As String
End Class
