' Adds the theme's client scripts to a caller-supplied resource list. The theme directory is
' looked up once for module 101, then six JavaScript URLs are appended in a fixed order under the
' base URL.
Imports Microsoft.VisualBasic

Public Class ResourceFactory

    Public Sub New(ByVal ResourceURLS As List(Of ResourceURL))
        Dim adminProxy As New AdminConfigServiceProxy.AdminConfigService
        ' The directory is trimmed at each use, so stray whitespace from the lookup never reaches
        ' the URLs.
        Dim themeDirectory As String = adminProxy.GetModuleVirtualDirectory(101)
        ' This mutates the caller's list, and the scripts appear in the order added here, so
        ' moment comes before moment-with-locales and livestamp.
        ResourceURLS.Add(New ResourceURL("text/javascript", "", Services.GetBaseURL() + "/" + themeDirectory.Trim() + "/Resources/Scripts/Theme.js"))
        ResourceURLS.Add(New ResourceURL("text/javascript", "", Services.GetBaseURL() + "/" + themeDirectory.Trim() + "/Resources/Scripts/alertnotification.js"))
        ResourceURLS.Add(New ResourceURL("text/javascript", "", Services.GetBaseURL() + "/" + themeDirectory.Trim() + "/Resources/Scripts/Plugins/scrollbar/jquery.scrollbar.min.js"))
        ResourceURLS.Add(New ResourceURL("text/javascript", "", Services.GetBaseURL() + "/" + themeDirectory.Trim() + "/Resources/Scripts/moment.js"))
        ResourceURLS.Add(New ResourceURL("text/javascript", "", Services.GetBaseURL() + "/" + themeDirectory.Trim() + "/Resources/Scripts/moment-with-locales.js"))
        ResourceURLS.Add(New ResourceURL("text/javascript", "", Services.GetBaseURL() + "/" + themeDirectory.Trim() + "/Resources/Scripts/livestamp.js"))

    End Sub

End Class
