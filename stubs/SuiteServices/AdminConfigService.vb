' Stands in for the web-service client proxy AdminConfigServiceProxy.AdminConfigService of the suite's
' admin module (not shipped), and for the suite's ModuleIdentity enum. Modules, organisation (GUID)
' subscriptions and login records are kept in AdminTool tables.
Namespace AdminConfigServiceProxy

    Public Class AdminConfigService

        Private Const ModuleColumns As String = "SELECT m.Module_Id, m.Module_Name, m.Virtual_Directory, m.Landing_Page FROM AdminTool..Modules m "

        ''' <summary>"" when the module is not configured.</summary>
        Public Function GetModuleVirtualDirectory(ByVal Module_Id As Integer) As String
            Return Convert.ToString(Scalar("SELECT Virtual_Directory FROM AdminTool..Modules WHERE Module_Id = @Module_Id", "@Module_Id", Module_Id))
        End Function

        Public Function GetModuleList() As DataTable
            Return Table(ModuleColumns & "ORDER BY m.Module_Id")
        End Function

        ''' <summary>Modules the organisation subscribes to and the role has a module right on.</summary>
        Public Function GetSubscribedModules(ByVal GUID As Integer, ByVal RoleId As String) As DataTable
            Return Table(ModuleColumns & "JOIN AdminTool..Module_Subscription s ON s.Module_Id = m.Module_Id " &
                         "JOIN AdminTool..User_Rights r ON r.RightId = m.Module_Id " &
                         "WHERE s.GUID = @GUID AND r.RoleId = @RoleId AND r.RightType = @RightType AND r.RightValue <> 0 ORDER BY m.Module_Id",
                         "@GUID", GUID, "@RoleId", RoleId, "@RightType", ModuleRightType)
        End Function

        ''' <summary>Modules subscribed by the organisation(s) of the user's open logins.</summary>
        Public Function GetSubscribedModulesByUserId(ByVal UserId As String) As DataTable
            Return Table(ModuleColumns & "JOIN AdminTool..Module_Subscription s ON s.Module_Id = m.Module_Id " &
                         "WHERE s.GUID IN (SELECT l.GUID FROM AdminTool..User_Logs l WHERE l.UserId = @UserId AND l.Login_Status = 1) ORDER BY m.Module_Id",
                         "@UserId", UserId)
        End Function

        Public Function GetModuleSubscriptionByGUID(ByVal GUID As Integer, ByVal Module_Id As String) As DataTable
            Return Table("SELECT GUID, Module_Id FROM AdminTool..Module_Subscription WHERE GUID = @GUID AND Module_Id = @Module_Id",
                         "@GUID", GUID, "@Module_Id", CInt(Module_Id))
        End Function

        ''' <summary>
        ''' LoginStatus True opens a login record and returns its Log_Id; False closes the record LogID
        ''' and returns LogID.
        ''' </summary>
        Public Function UpdateLoginStatus(ByVal UserId As String, ByVal LoginStatus As Boolean, ByVal GUID As Integer, ByVal IpAddress As String, ByVal MachineName As String, ByVal Browser As String, ByVal OperatingSystem As String, ByVal Remarks As String, ByVal LogID As String, ByVal MODULE_ID As Integer) As String
            If LoginStatus Then
                Execute("INSERT INTO AdminTool..User_Logs (UserId, GUID, Module_Id, IP_Address, Machine_Name, Browser, Operating_System, Remarks, Login_Time, Login_Status) " &
                        "VALUES (@UserId, @GUID, @Module_Id, @IP_Address, @Machine_Name, @Browser, @Operating_System, @Remarks, @Login_Time, 1)",
                        "@UserId", UserId, "@GUID", GUID, "@Module_Id", MODULE_ID, "@IP_Address", IpAddress, "@Machine_Name", MachineName,
                        "@Browser", Browser, "@Operating_System", OperatingSystem, "@Remarks", Remarks, "@Login_Time", DateTime.Now)
                Return Convert.ToString(Scalar("SELECT MAX(Log_Id) FROM AdminTool..User_Logs WHERE UserId = @UserId", "@UserId", UserId))
            End If
            Execute("UPDATE AdminTool..User_Logs SET Login_Status = 0, Logout_Time = @Logout_Time, Remarks = @Remarks WHERE Log_Id = @Log_Id AND UserId = @UserId",
                    "@Logout_Time", DateTime.Now, "@Remarks", Remarks, "@Log_Id", CInt(Val(LogID)), "@UserId", UserId)
            Return LogID
        End Function

        ''' <summary>The user's open login records; no row means the user is not logged in.</summary>
        Public Function CheckLoginStatus(ByVal UserId As String) As DataTable
            Return Table("SELECT Log_Id, UserId, GUID, Module_Id, Login_Time FROM AdminTool..User_Logs WHERE UserId = @UserId AND Login_Status = 1",
                         "@UserId", UserId)
        End Function

    End Class

End Namespace

''' <summary>
''' The suite's module ids (the App's own Constants.ModuleIdentity numbers modules differently: its 103
''' is Engineering). 103 is the module whose landing pages sit under "Master Library" (login.aspx).
''' </summary>
Public Enum ModuleIdentity
    Admin_Module_Id = 101
    Marketing_Campaign_Planning = 103
End Enum
