' Stands in for the decryption of the encrypted ChangePWD query value that the suite's admin module
' sends back to login. Its cipher key is not in the first commit, and no decoder is written here.

''' <summary>
''' Decryptdata decrypts nothing and answers False for every value, so login never takes the
''' change-password redirect.
''' </summary>
Public Class EncryptionBLL
    Public Function Decryptdata(ByVal strData As String) As Boolean
        Return False
    End Function
End Class
