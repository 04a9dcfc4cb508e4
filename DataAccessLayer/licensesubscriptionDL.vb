''' <summary>
''' Licence and membership administration against the admintool catalog: reads and stores subscribed
''' menus for a module, licence key and menu level, updates login info through the ASP.NET
''' membership procedure, and reads user group info. Each method builds its own dictionary and
''' SQLHelper, so no state carries between calls. Read methods return only the first table of the
''' result; write methods return ExecuteStoredProcedure's Integer result.
''' </summary>
Public Class LicenseSubscriptionDL

    ''' <summary>
    ''' Takes Tables(0) without checking, so an empty DataSet throws here, unlike CheckUserRight,
    ''' which returns Nothing in that case.
    ''' </summary>
    Public Function GetSubscribedMenu(ByVal ModuleID As Integer, ByVal key As String, ByVal MenuLevel As Integer) As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim strStoredProcName As String = ""
        Dim htInputParameters As Dictionary(Of String, Object)
        strStoredProcName = "admintool..SP_Web_GetMenuSubcription"
        htInputParameters = New Dictionary(Of String, Object)
        htInputParameters.Add("@ModuleID", ModuleID)
        htInputParameters.Add("@LicenseKey", key)
        htInputParameters.Add("@MenuLevel", MenuLevel)
        Return objSqlHelper.GetMultipleResultSets(strStoredProcName, htInputParameters).Tables(0)
    End Function

    ''' <summary>
    ''' Stores a menu for the same module, licence key and level that GetSubscribedMenu reads back;
    ''' the menu arrives as a single string.
    ''' </summary>
    Public Function SubscribedMenuInsert(ByVal ModuleID As Integer, ByVal key As String, ByVal MenuLevel As Integer, ByVal Menustring As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim strStoredProcName As String = ""
        Dim htInputParameters As Dictionary(Of String, Object)
        strStoredProcName = "admintool..SP_Web_MenuSubcriptionInsert"
        htInputParameters = New Dictionary(Of String, Object)
        htInputParameters.Add("@ModuleID", ModuleID)
        htInputParameters.Add("@LicenseKey", key)
        htInputParameters.Add("@MenuLevel", MenuLevel)
        htInputParameters.Add("@Menu", Menustring)
        Return objSqlHelper.ExecuteStoredProcedure(strStoredProcName, htInputParameters)
    End Function

    'aspnet_Membership_UpdateUserInfo
    Public Function Membership_UpdateUserInfo(ByVal ApplicationName As String, ByVal UserName As String, ByVal IsPasswordCorrect As Boolean, _
                                              ByVal UpdateLastLoginActivityDate As Boolean, ByVal MaxInvalidPasswordAttempts As Integer, _
                                              ByVal PasswordAttemptWindow As Integer, ByVal CurrentTimeUtc As DateTime, _
                                              ByVal LastLoginDate As DateTime, ByVal LastActivityDate As DateTime) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim strStroedProcName As String, RecordesAffected As Integer
        Dim dictInputParams As Dictionary(Of String, Object)
        ' The procedure name is qualified with the AdminTool catalog, so the membership update
        ' runs there whatever the connection's default database is.
        strStroedProcName = "AdminTool..aspnet_Membership_UpdateUserInfo"

        dictInputParams = New Dictionary(Of String, Object)
        dictInputParams.Add("@ApplicationName", ApplicationName)
        dictInputParams.Add("@UserName", UserName)
        dictInputParams.Add("@IsPasswordCorrect", IsPasswordCorrect)
        dictInputParams.Add("@UpdateLastLoginActivityDate", UpdateLastLoginActivityDate)
        dictInputParams.Add("@MaxInvalidPasswordAttempts", MaxInvalidPasswordAttempts)
        dictInputParams.Add("@PasswordAttemptWindow", PasswordAttemptWindow)
        dictInputParams.Add("@CurrentTimeUtc", CurrentTimeUtc)
        dictInputParams.Add("@LastLoginDate", LastLoginDate)
        dictInputParams.Add("@LastActivityDate", LastActivityDate)
        ' The Integer is ExecuteStoredProcedure's return value, passed straight back to the
        ' caller.
        RecordesAffected = objSqlHelper.ExecuteStoredProcedure(strStroedProcName, dictInputParams)
        Return RecordesAffected
    End Function
    Public Function GetUserGroupInfo(ByVal GUID As Integer) As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim strStroedProcName As String
        Dim dictInputParams As Dictionary(Of String, Object)
        strStroedProcName = "admintool..SP_Web_GetUserGroupInfo"
        dictInputParams = New Dictionary(Of String, Object)
        dictInputParams.Add("@GUID", GUID)
        ' As in GetSubscribedMenu, only the first table is returned and an empty DataSet throws
        ' here.
        Return objSqlHelper.GetMultipleResultSets(strStroedProcName, dictInputParams).Tables(0)
    End Function
End Class
