' Appends timestamped lines to a per-day log file under the application's AppLog folder, but only
' while the IsTrackActive app setting is true. One shared Logger is handed out through GetInstance
' and created lazily under the padlock object. WriteToFile takes that same lock, so concurrent
' requests write one line at a time. Each line is prefixed with the session user name when one is
' set.
Imports System
Imports System.Configuration
Imports System.Web

Public Class Logger

#Region "Structure and Instance creation"

    Private Shared logInstance As Logger = Nothing
    Private Shared ReadOnly padlock As New Object
    Public IsTrackActive As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates the single instance on first read. The lock keeps two first callers from each
    ''' building one. The setter discards any value it is given.
    ''' </summary>
    Public Shared Property GetInstance As Logger
        Get
            SyncLock (padlock)
                If logInstance Is Nothing Then
                    logInstance = New Logger()
                End If
                Return logInstance
            End SyncLock
        End Get
        Set(value As Logger)

        End Set
    End Property

#End Region

#Region "LogFile"

    Public Sub WriteToFile(strContent As String)

        ' A missing setting converts to False, so logging stays off unless the setting reads true.
        If Convert.ToBoolean(ConfigurationManager.AppSettings("IsTrackActive")) = True Then

            Dim strFilePath As String = System.Web.Hosting.HostingEnvironment.ApplicationPhysicalPath & "AppLog"
            If Not (System.IO.Directory.Exists(strFilePath)) Then
                System.IO.Directory.CreateDirectory(strFilePath)
            End If

            ' One file per calendar day: the date as yyyy-MM-dd, then a space and the fixed file
            ' suffix, so each new day starts a new file.
            Dim strLogfilePath As String =
            System.Web.Hosting.HostingEnvironment.ApplicationPhysicalPath & "\AppLog\" & String.Format("{0:yyyy-MM-dd}", Date.Now) & " LogHighriseLogin.log"

            ' Reads HttpContext.Current, so this only works while a request with session state is
            ' being handled.
            If Not String.IsNullOrEmpty(HttpContext.Current.Session("username")) Then
                strContent = HttpContext.Current.Session("username") & " : " & strContent
            End If

            Dim TextLine As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} __ {1}", Date.Now, strContent)

            ' Shares the lock used for instance creation, so only one thread opens the file at a
            ' time.
            SyncLock (padlock)
            If Not (IO.File.Exists(strLogfilePath)) Then
                Using sw As IO.StreamWriter = IO.File.CreateText(strLogfilePath)
                    sw.WriteLine(TextLine)
                End Using
            Else
                Using sw As IO.StreamWriter = IO.File.AppendText(strLogfilePath)
                    sw.WriteLine(TextLine)
                End Using
            End If
            End SyncLock

        End If

    End Sub


#End Region

End Class
