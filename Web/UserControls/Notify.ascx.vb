''' <summary>
''' Alert box of MainMaster. No server code uses its members: Notifcationservice.asmx (GetAlerts,
''' MarkRead_Notification, AllMarkRead_Notification) serves it from the browser.
''' </summary>
Public Class UserControls_Notify
    Inherits System.Web.UI.UserControl
End Class
