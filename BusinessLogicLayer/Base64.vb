''' <summary>
''' Plain Base64 of the UTF-8 bytes of a string, as the login sends passwords and as the mail
''' settings are stored.
''' </summary>
Public Class Base64
    Public Shared Function Base64Encode(ByVal plainText As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(plainText))
    End Function

    Public Shared Function Base64Decode(ByVal base64Text As String) As String
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(base64Text))
    End Function
End Class
