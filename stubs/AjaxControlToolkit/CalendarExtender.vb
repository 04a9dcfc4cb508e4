' Stands in for AjaxControlToolkit.CalendarExtender and its CalendarPosition enum. No pop-up calendar is rendered:
' the date is typed into the target text box.
Public Class CalendarExtender
    Inherits ExtenderControlBase

    Public Property Format As String = "d"
    Public Property PopupButtonID As String
    Public Property PopupPosition As CalendarPosition
    Public Property CssClass As String
End Class

Public Enum CalendarPosition
    BottomLeft
    BottomRight
    TopLeft
    TopRight
    Right
    Left
End Enum
