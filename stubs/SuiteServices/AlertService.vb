' Stands in for the web-service client proxy AlertService (Service1, Alert_Log) of the suite's alert
' module (not shipped), and for the suite's EventList enum. AdminTool..Alert_Event says which users of
' an organisation (GUID) get which event, with which alert type; AdminTool..Alert_Log holds the alerts.
Namespace AlertService

    Public Class Alert_Log
        Public Property Alert_Log_Id As Integer
        Public Property Alert_Message As String
        Public Property Alert_Date As DateTime
        Public Property Is_Read As Boolean
    End Class

    Public Class Service1

        Private Const PageSize As Integer = 10

        ''' <summary>One row whose EventList holds the organisation's event ids, comma-separated.</summary>
        Public Function Get_EventList(ByVal GUID As String) As DataTable
            Dim ids = Table("SELECT DISTINCT Event_Id FROM AdminTool..Alert_Event WHERE GUID = @GUID", "@GUID", CInt(Val(GUID))).AsEnumerable().Select(Function(r) r("Event_Id").ToString())
            Dim dt As New DataTable
            dt.Columns.Add("EventList", GetType(String))
            dt.Rows.Add(String.Join(",", ids))
            Return dt
        End Function

        ''' <summary>Alerts every recipient of the event in the sender's organisation (from the sender's open logins).</summary>
        Public Sub SendEventAlerts(ByVal Event_Id As String, ByVal Proj_No As String, ByVal Ref_Id As String, ByVal UserId As String)
            Execute("INSERT INTO AdminTool..Alert_Log (GUID, User_Name, Alert_Type, Event_Id, Proj_No, Ref_Id, Sent_By, Alert_Message, Alert_Date, Is_Read) " &
                    "SELECT e.GUID, e.User_Name, e.Alert_Type, e.Event_Id, @Proj_No, @Ref_Id, @Sent_By, CONCAT(e.Event_Name, ' ', @Ref_Id), @Alert_Date, 0 FROM AdminTool..Alert_Event e " &
                    "WHERE e.Event_Id = @Event_Id AND e.GUID IN (SELECT l.GUID FROM AdminTool..User_Logs l WHERE l.UserId = @Sent_By AND l.Login_Status = 1)",
                    "@Proj_No", CInt(Val(Proj_No)), "@Ref_Id", Ref_Id, "@Sent_By", UserId, "@Alert_Date", DateTime.Now, "@Event_Id", CInt(Val(Event_Id)))
        End Sub

        ''' <summary>The user's alerts, newest first; PageIndex n >= 1 gives page n, otherwise all.</summary>
        Public Function GetAlertWebUser(ByVal GUID As String, ByVal UserName As String, ByVal Alert_Type As String, ByVal PageIndex As String) As Alert_Log()
            Return ReadAlerts(GUID, UserName, Alert_Type, PageIndex, "")
        End Function

        ''' <summary>The user's unread alerts, paged like GetAlertWebUser.</summary>
        Public Function GeAlert_Log(ByVal GUID As String, ByVal UserName As String, ByVal Alert_Type As String, ByVal PageIndex As String) As Alert_Log()
            Return ReadAlerts(GUID, UserName, Alert_Type, PageIndex, "AND Is_Read = 0 ")
        End Function

        Public Function MarkRead_Notification(ByVal Alert_Log_Id As String, ByVal Alert_Type As String, ByVal GUID As String) As String
            Return CStr(Execute("UPDATE AdminTool..Alert_Log SET Is_Read = 1 WHERE Alert_Log_Id = @Alert_Log_Id AND Alert_Type = @Alert_Type AND GUID = @GUID",
                                "@Alert_Log_Id", CInt(Val(Alert_Log_Id)), "@Alert_Type", CInt(Val(Alert_Type)), "@GUID", CInt(Val(GUID))))
        End Function

        Private Function ReadAlerts(ByVal GUID As String, ByVal UserName As String, ByVal Alert_Type As String, ByVal PageIndex As String, ByVal Filter As String) As Alert_Log()
            Dim rows As IEnumerable(Of DataRow) = Table("SELECT Alert_Log_Id, Alert_Message, Alert_Date, Is_Read FROM AdminTool..Alert_Log WHERE GUID = @GUID AND User_Name = @User_Name AND Alert_Type = @Alert_Type " &
                             Filter & "ORDER BY Alert_Date DESC, Alert_Log_Id DESC",
                             "@GUID", CInt(Val(GUID)), "@User_Name", UserName, "@Alert_Type", CInt(Val(Alert_Type))).AsEnumerable()
            Dim page As Integer = CInt(Val(PageIndex))
            If page >= 1 Then rows = rows.Skip((page - 1) * PageSize).Take(PageSize)
            Return rows.Select(Function(r) New Alert_Log With {.Alert_Log_Id = CInt(r("Alert_Log_Id")), .Alert_Message = r("Alert_Message").ToString(),
                                                               .Alert_Date = CDate(r("Alert_Date")), .Is_Read = CInt(r("Is_Read")) <> 0}).ToArray()
        End Function

    End Class

End Namespace

''' <summary>The suite's alert event ids; the App's Constants holds the same numbers (WO_Raise_Event, Raise_Wo_forWorkflow).</summary>
Public Enum EventList
    WO_Submitted_Completed_For_Approval = 33
    WO_Submitted_Completed_For_Approval_Workflow_Intimation = 133
End Enum
