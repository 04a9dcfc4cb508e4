''' <summary>
''' Holds a menu availability flag, menu text, message and license string, set together through the
''' four-argument constructor or one at a time.
''' </summary>
Public Class Menus
    Property available() As Boolean
    Property menu() As String
    Property message() As String
    Property license() As String

    Public Sub New(ByVal availabl As Boolean, ByVal menus As String, ByVal Message As String, ByVal license As String)
        Me.available = availabl
        Me.menu = menus
        Me.message = Message
        Me.license = license
    End Sub
    Public Sub New()

    End Sub

End Class
