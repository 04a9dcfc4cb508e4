' Script-callable web service that forwards notification requests to AlertService, using the
' session's GUID and username. GetAlerts returns one page of alerts. AllMarkRead_Notification
' fetches the alert list and marks each entry read one call at a time. MarkRead_Notification marks
' a single alert read. The methods enable session state because every call reads
' SessionManager.GUID, and the alert lookups also read the session username.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Linq

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<ScriptService()> _
Public Class Notifcationservice
    Inherits System.Web.Services.WebService

    <WebMethod()> _
        Public Function HelloWorld() As String
        Return "Hello World"
    End Function

    <WebMethod(EnableSession:=True)>
    Public Function GetAlerts(ByVal pageIndex As String) As List(Of AlertService.Alert_Log)
        Dim svcAlert As New AlertService.Service1()
        Dim objAlertDetailList As New List(Of AlertService.Alert_Log)

        ' A missing username is stored as an empty string, so the alert lookup gets an empty name
        ' and the key stays set for later calls in the same session.
        If HttpContext.Current.Session.Item("username") Is Nothing Then
            HttpContext.Current.Session.Item("username") = ""
        End If

        objAlertDetailList = svcAlert.GetAlertWebUser(CStr(SessionManager.GUID), CStr(HttpContext.Current.Session.Item("username")), CStr(3), pageIndex).ToList
        Return objAlertDetailList
    End Function

    <WebMethod(EnableSession:=True)>
    Public Function AllMarkRead_Notification(ByVal Alert_Log_Id As String) As String
        Dim svcAlert As New AlertService.Service1()
        Dim Read_Notification As String = ""
        Dim objAlertDetailList As New List(Of AlertService.Alert_Log)
        ' The list is fetched with page "0". Each alert is then marked read in turn, and every
        ' service reply overwrites Read_Notification.
        objAlertDetailList = svcAlert.GeAlert_Log(CStr(SessionManager.GUID), CStr(HttpContext.Current.Session.Item("username")), CStr(3), "0").ToList
        For index = 0 To objAlertDetailList.Count - 1
            Read_Notification = svcAlert.MarkRead_Notification(objAlertDetailList(index).Alert_Log_Id, CStr(3), SessionManager.GUID.ToString())
        Next
        Return "read"
    End Function

    <WebMethod(EnableSession:=True)>
    Public Function MarkRead_Notification(ByVal Alert_Log_Id As String) As String
        Dim svcAlert As New AlertService.Service1()
        Dim Read_Notification As String = ""
        Dim objAlertDetailList As New List(Of AlertService.Alert_Log)
        ' The service reply is kept but not returned; the caller always receives "read" whether or
        ' not marking succeeded.
        Read_Notification = svcAlert.MarkRead_Notification(Alert_Log_Id, CStr(3), SessionManager.GUID.ToString())
        Return "read"
    End Function

End Class
