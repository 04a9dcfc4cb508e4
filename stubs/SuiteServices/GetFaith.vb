' Stands in for the web-service client proxy GetFaith.GetFaith, the suite's licence server (not
' shipped). It always refuses: CheckKey answers that the key is not valid and CheckPullMenuStatus
' returns nothing. Its Url is the appSetting "GetFaith.GetFaith".
Imports System.Configuration

Namespace GetFaith

    Public Class GetFaith

        Public Property Url As String = ConfigurationManager.AppSettings("GetFaith.GetFaith")

        ''' <summary>JSON of the App's mesg shape, always with valid = false.</summary>
        Public Function CheckKey(ByVal LicenseKey As String, ByVal GUID As String, ByVal InstallationId As String, ByVal KeyType As Integer) As String
            Return "{""valid"":false,""message"":""Licence key not valid""}"
        End Function

        Public Function CheckPullMenuStatus(ByVal LicenseKey As String) As DataTable
            Return Nothing
        End Function

    End Class

End Namespace
