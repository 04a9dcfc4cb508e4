Public Class EncryptionVB6

#Region "Encrypt"

    Public Shared Function Encrypt(ByVal Name As String) As String
        Dim lob_t As String 'intermediate variable
        Dim ls_main As String 'final value
        Dim ll_counter1 As Long 'variable for encryption key
        Dim string_count As Long 'variable for looping through string

        'set the encryption key value to 73.
        ll_counter1 = 73

        ls_main = ""
        For string_count = 1 To Len(Name) 'number of characters in string
            lob_t = Asc(Mid(Name, string_count, 1)) 'get ascii code of character
            lob_t = Chr(lob_t + ll_counter1) 'increase ascii value of character by ll_counter1
            ls_main = ls_main & lob_t 'add character to final variable
        Next string_count

        Encrypt = ls_main

    End Function
#End Region

#Region "Descrypt"
    Public Shared Function Decrypt(ByVal Name As String) As String
        Dim lob_t As String 'intermediate variable
        Dim ls_main As String 'final value
        Dim ll_counter1 As Long 'variable for encryption key
        Dim string_count As Long 'variable for looping through string

        'set the encryption key value to 73.
        ll_counter1 = 73

        ls_main = ""
        For string_count = 1 To Len(Name) 'number of characters in string
            lob_t = Asc(Mid(Name, string_count, 1)) 'get ascii code of character
            lob_t = Chr(lob_t - ll_counter1) 'decrease ascii value of character by ll_counter1
            ls_main = ls_main & lob_t 'add character to final variable
        Next string_count

        Decrypt = ls_main

    End Function
#End Region



End Class
