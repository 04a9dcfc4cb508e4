' Stands in for the web-service client proxy UserRightService.UserRightService of the suite's admin
' module (not shipped). Rights are AdminTool..User_Rights rows per role (RoleId, RightType, RefId,
' RightId, RightValue); a user's role comes from AdminTool..aspnet_UsersInRoles. Module rights have
' RightType 1 and RightId = Module_Id; menu (page) rights have RightType = the menu's Module_Id and
' RightId = Menu_Id.
Namespace UserRightService

    Public Class UserRightService

        Private Const UserRights As String = "FROM AdminTool..aspnet_UsersInRoles u JOIN AdminTool..User_Rights r ON r.RoleId = u.RoleId "
        Private Const MenuColumns As String = "SELECT m.Menu_Id, m.Parent_Id, m.Menu_Name, m.Menu_Url, m.Menu_Type FROM AdminTool..Menus m JOIN AdminTool..User_Rights r ON r.RightId = m.Menu_Id "

        ''' <summary>One row per module right of the user's role, with its "right" flag (0 = no right).</summary>
        Public Function GetModuleListByUserId(ByVal UserId As String, ByVal Right_Id As Integer) As DataTable
            Return WithRightColumn(Table("SELECT r.RightId AS Module_Id, r.RightValue " & UserRights & "WHERE u.UserId = @UserId AND r.RightType = @RightType AND r.RightId = @RightId",
                                        "@UserId", UserId, "@RightType", ModuleRightType, "@RightId", Right_Id))
        End Function

        Public Function GetModuleListByRoleId(ByVal RoleId As String, ByVal Right_Id As Integer) As DataTable
            Return WithRightColumn(Table("SELECT RightId AS Module_Id, RightValue FROM AdminTool..User_Rights WHERE RoleId = @RoleId AND RightType = @RightType AND RightId = @RightId",
                                        "@RoleId", RoleId, "@RightType", ModuleRightType, "@RightId", Right_Id))
        End Function

        ''' <summary>The granted process right, if any: no row means no authority.</summary>
        Public Function GetProcessListByUserId(ByVal UserId As String, ByVal Right_Type As Integer, ByVal Ref_Id As Integer, ByVal Right_Id As Integer) As DataTable
            Return WithRightColumn(Table("SELECT r.RightType, r.RefId, r.RightId, r.RightValue " & UserRights &
                                        "WHERE u.UserId = @UserId AND r.RightType = @RightType AND r.RefId = @RefId AND r.RightId = @RightId AND r.RightValue <> 0",
                                        "@UserId", UserId, "@RightType", Right_Type, "@RefId", Ref_Id, "@RightId", Right_Id))
        End Function

        Public Function GetProcessListByRoleId(ByVal RoleId As String, ByVal Right_Type As Integer, ByVal Ref_Id As Integer, ByVal Right_Id As Integer) As DataTable
            Return WithRightColumn(Table("SELECT RightType, RefId, RightId, RightValue FROM AdminTool..User_Rights " &
                                        "WHERE RoleId = @RoleId AND RightType = @RightType AND RefId = @RefId AND RightId = @RightId AND RightValue <> 0",
                                        "@RoleId", RoleId, "@RightType", Right_Type, "@RefId", Ref_Id, "@RightId", Right_Id))
        End Function

        ''' <summary>The user's right on the module's menu entry for the page; no row leaves the page open.</summary>
        Public Function GetPageSecurityByUserId(ByVal UserId As String, ByVal Right_Type As Integer, ByVal PageSecurityName As String) As DataTable
            Return WithRightColumn(Table("SELECT m.Menu_Url, r.RightValue FROM AdminTool..Menus m JOIN AdminTool..User_Rights r ON r.RightId = m.Menu_Id AND r.RightType = m.Module_Id " &
                                        "JOIN AdminTool..aspnet_UsersInRoles u ON u.RoleId = r.RoleId WHERE u.UserId = @UserId AND m.Module_Id = @Module_Id AND m.Menu_Url = @Menu_Url",
                                        "@UserId", UserId, "@Module_Id", Right_Type, "@Menu_Url", PageSecurityName))
        End Function

        Public Function GetMenuListByRoleId(ByVal RoleId As String, ByVal RightType As Integer, ByVal Menu_Type As Integer) As DataTable
            Return Table(MenuColumns & "WHERE r.RoleId = @RoleId AND r.RightType = @RightType AND m.Menu_Type = @Menu_Type AND r.RightValue <> 0 ORDER BY m.Menu_Id",
                         "@RoleId", RoleId, "@RightType", RightType, "@Menu_Type", Menu_Type)
        End Function

        ''' <summary>The module's menu entries the user's role has a right on (the licence key selects nothing here).</summary>
        Public Function LoadModuleWiseMenu(ByVal Module_Id As Integer, ByVal UserId As String, ByVal LicenseKey As String) As DataTable
            Return Table(MenuColumns & "AND r.RightType = m.Module_Id JOIN AdminTool..aspnet_UsersInRoles u ON u.RoleId = r.RoleId " &
                         "WHERE m.Module_Id = @Module_Id AND u.UserId = @UserId AND r.RightValue <> 0 ORDER BY m.Menu_Id",
                         "@Module_Id", Module_Id, "@UserId", UserId)
        End Function

        ''' <summary>Guid.Empty when there is no such role.</summary>
        Public Function GetRoleIdForUser(ByVal RoleName As String) As Guid
            Dim id As String = Convert.ToString(Scalar("SELECT RoleId FROM AdminTool..aspnet_Roles WHERE RoleName = @RoleName", "@RoleName", RoleName))
            Return If(id = "", Guid.Empty, New Guid(id))
        End Function

    End Class

End Namespace
