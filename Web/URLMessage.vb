''' <summary>
''' Carries a whole query string as one encrypted token (EncryptDecryptQueryString). Encrypt turns
''' "a=1&amp;b=2" into the token that callers append after "?". GetParam reads a name back from a token:
''' built with no argument, the current request's query string; built with one, the given token
''' (the forms ticket's UserData holds the query string Default.aspx was opened with). Names match
''' without regard to case, so "UserName" reads "username=". Values are taken as written, up to the
''' next "&amp;"; a missing name gives the default passed in.
''' </summary>
Public Class URLMessage

    Private ReadOnly strToken As String
    Private objParams As Dictionary(Of String, String)

    Public Sub New()
        Me.New(HttpContext.Current.Request.QueryString.ToString())
    End Sub

    Public Sub New(ByVal strEncryptedQuery As String)
        strToken = strEncryptedQuery
    End Sub

    Public Function Encrypt(ByVal strQueryString As String) As String
        Return New EncryptDecryptQueryString().Encrypt(strQueryString)
    End Function

    Public Function GetParam(ByVal strName As String, ByVal objDefault As Object) As Object
        If objParams Is Nothing Then
            objParams = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If Not String.IsNullOrEmpty(strToken) Then
                For Each strPair As String In New EncryptDecryptQueryString().Decrypt(strToken).Split("&"c)
                    Dim intPos As Integer = strPair.IndexOf("="c)
                    If intPos > 0 Then objParams(strPair.Substring(0, intPos)) = strPair.Substring(intPos + 1)
                Next
            End If
        End If
        Dim strValue As String = Nothing
        If objParams.TryGetValue(strName, strValue) Then Return strValue
        Return objDefault
    End Function

End Class
