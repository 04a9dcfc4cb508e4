''' <summary>
''' Wraps stored procedures for users, roles, rights, licenses, logins, logs and backups, one method
''' per procedure. Each method puts named parameters in a dictionary and hands the procedure name
''' and dictionary to SQLHelper. Reads return either the first table or the whole DataSet, and
''' writes return the helper's integer. Output parameters are named in a separate list, and their
''' values are read back from the same dictionary after the call. No state is kept apart from the
''' helper field, which relies on SQLHelper.strConnectionString, set through DBConnectionDL. Most
''' names carry the AdminTool database prefix, a few carry other prefixes, and two have none.
''' </summary>
Public Class DataAccess

    ''' <summary>
    ''' Shared helper for every method that has no local of the same name. Methods that declare
    ''' their own objSqlHelper shadow this field with a fresh instance for that call.
    ''' </summary>
    Dim objSqlHelper As New SQLHelper

    ''' <summary>
    ''' Maps seven arguments one-to-one onto procedure parameters. The password is sent exactly as
    ''' received.
    ''' </summary>
    Public Function SavePCUser(ByVal strUserName As String, ByVal strPassword As String, ByVal strEmail As String, ByVal intType As Integer, ByVal GUID As Integer, ByVal License_Key As String, ByVal Mobile_No As String) As Integer
        Dim cmdName As String = "AdminTool..SP_Web_PCUser_CreateUSer"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserName", strUserName)
        htParameters.Add("@Password", strPassword)
        htParameters.Add("@Email", strEmail)
        htParameters.Add("@Type", intType)
        htParameters.Add("@GUID", GUID)
        htParameters.Add("@License_Key", License_Key)
        htParameters.Add("@Mobile_No", Mobile_No)
        ' Passing Nothing as the output list requests no output parameters, so the caller gets the
        ' helper's own integer result.
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)

    End Function

    ''' <summary>
    ''' The procedure takes no parameters, but an empty dictionary is still passed rather than
    ''' Nothing.
    ''' </summary>
    Function GetModuleDetail() As DataTable
        Dim cmdName As String = "AdminTool..SP_Web_GetModuleDetail"
        Dim htParameters As New Dictionary(Of String, Object)

        ' Only the first result set is kept. Tables(0) throws IndexOutOfRangeException if the
        ' procedure returns no result set at all.
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

    End Function

    Function GetModules() As DataTable
        ' With no database prefix, SQL Server resolves this name in the connection's current
        ' database, unlike the AdminTool-qualified calls.
        Dim cmdName As String = "SP_Web_GetModules"
        Dim htParameters As New Dictionary(Of String, Object)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

    End Function

    Function GetAllRightTypes() As DataTable
        Dim cmdName As String = "AdminTool..SP_Web_GetAllRightTypes"
        Dim htParameters As New Dictionary(Of String, Object)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function


    ''' <summary>
    ''' Returns the whole DataSet rather than Tables(0), so every result set the procedure produces
    ''' reaches the caller.
    ''' </summary>
    Function GetRightItems(ByVal typeId As Integer, ByVal GUID As Integer) As DataSet
        Dim cmdName As String = "AdminTool..SP_Web_GetRightItems"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@TypeID", typeId)
        htParameters.Add("@GUID", GUID)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing)

    End Function

    ''' <summary>
    ''' Insert-or-update of one right, keyed by role name. UserRightsInsertUpdate_ByRoleID is the
    ''' same call keyed by role id.
    ''' </summary>
    Public Function UserRightsInsertUpdate(ByVal UserRight_Id As Integer, ByVal RoleName As String, _
                                 ByVal RightType As Integer, ByVal RefId As Integer, ByVal RightId As Integer, ByVal Right As Integer, _
                                 ByVal Remark As String) As Integer
        Dim cmdName As String = "AdminTool..sp_Web_UserRights_InsertUpdate"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserRight_Id", UserRight_Id)
        htParameters.Add("@RoleName", RoleName)
        htParameters.Add("@RightType", RightType)
        htParameters.Add("@RefId", RefId)
        htParameters.Add("@RightId", RightId)
        htParameters.Add("@Right", Right)
        htParameters.Add("@Remark", Remark)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function

    Function ForgotPasswordActivation(ByVal UserId As String, ByVal ActivateKey As String, ByVal Type As Integer) As Integer
        Dim cmdName As String = "AdminTool..SP_Web_ForgotPasswordActivation"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserId", UserId)
        htParameters.Add("@ActivateKey", ActivateKey)
        htParameters.Add("@Type", Type)

        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function

    Public Function UserRightsInsertUpdate_ByRoleID(ByVal UserRight_Id As Integer, ByVal RoleId As String, _
                              ByVal RightType As Integer, ByVal RefId As Integer, ByVal RightId As Integer, ByVal Right As Integer, _
                              ByVal Remark As String) As Integer
        Dim cmdName As String = "AdminTool..sp_Web_UserRights_InsertUpdate_ByRoleId"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserRight_Id", UserRight_Id)
        htParameters.Add("@RoleId", RoleId)
        htParameters.Add("@RightType", RightType)
        htParameters.Add("@RefId", RefId)
        htParameters.Add("@RightId", RightId)
        htParameters.Add("@Right", Right)
        htParameters.Add("@Remark", Remark)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)

    End Function

    ''' <summary>
    ''' Lookup by role name. It pairs with GetUserRightsByRoleID, which filters on the role id
    ''' instead.
    ''' </summary>
    Public Function GetUserRights(ByVal RoleName As String, ByVal RightType As Integer, ByVal RefId As Integer) As DataTable
        Dim cmdName As String = "AdminTool..SP_Web_GetUser_Rights"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@RoleName", RoleName)
        htParameters.Add("@RightType", RightType)
        htParameters.Add("@RefId", RefId)

        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function

    Public Function GetUserRightsByRoleID(ByVal RoleID As String, ByVal RightType As Integer, ByVal RefId As Integer) As DataTable
        Dim cmdName As String = "AdminTool..SP_Web_GetUser_RightsByRoleID"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@RoleId", RoleID)
        htParameters.Add("@RightType", RightType)
        htParameters.Add("@RefId", RefId)

        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Resolves a role name to its RoleId, reading only the first row of the first table.
    ''' </summary>
    Public Function GetRoleIdForUser(ByVal RoleName As String) As System.Guid
        Dim cmdName As String = "AdminTool..SP_Web_GetRoleIdForUser"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@RoleName", RoleName)

        Dim dt As DataTable = objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
        Dim obj As Object = Nothing
        ' Extra rows are ignored, and an empty table leaves obj as Nothing.
        If dt.Rows.Count > 0 Then obj = dt.Rows(0)("RoleId")
        ' Returning Nothing from a Guid function yields Guid's default value. A missing row and a
        ' null RoleId therefore come back identical.
        If (obj Is Nothing OrElse obj Is DBNull.Value) Then
            Return Nothing
        Else
            ' The Object is converted to Guid on return, so the RoleId column must hold a
            ' uniqueidentifier or the conversion throws InvalidCastException.
            Return obj
        End If
    End Function

    ''' <summary>
    ''' Fetches every role for the given GUID, then pages in memory. The page index and size never
    ''' reach the database, so each call loads the full role list.
    ''' </summary>
    Public Function GetAllRoles(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal Guid As Integer) As DataSet
        Dim dt As New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@GUID", Guid)
        Dim cmdName As String = "AdminTool..SP_Web_GetAllRoles"
        dt = New DataTable
        dt = objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

        ' FilterDataPageWise cuts the requested page out of the complete table and wraps it in a
        ' DataSet.
        Return objSqlHelper.FilterDataPageWise(dt, intCurrentPageIndex, intPageSize)
    End Function
    ''' <summary>
    ''' Renames the role identified by RoleId, which is passed as a string.
    ''' </summary>
    Public Function UpdateRole(ByVal RoleName As String, ByVal RoleId As String) As Integer
        Dim cmdName As String = "AdminTool..SP_Web_UpdateRole"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@RoleName", RoleName)
        htParameters.Add("@RoleId", RoleId)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function
    Public Function CheckRoleIsUsed(ByVal RoleId As String) As DataTable
        Dim cmdName As String = "AdminTool..SP_Web_CheckRoleIsUsed"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@RoleId", RoleId)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function


    ''' <summary>
    ''' Checks by role name, whereas CheckRoleIsUsed checks by role id.
    ''' </summary>
    Public Function CheckRightsIsDefine(ByVal RoleName As String) As DataTable
        Dim cmdName As String = "AdminTool..Sp_web_CheckRightsIsDefine"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@RoleName", RoleName)

        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Argument order matters: rights flow from RoleNameFrom to RoleNameTo, so swapping the
    ''' arguments copies them the other way.
    ''' </summary>
    Public Function UserRightsCopy(ByVal RoleNameFrom As String, ByVal RoleNameTo As String) As Integer
        Dim cmdName As String = "AdminTool..Sp_web_UserRights_Copy"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@RoleNameFrom", RoleNameFrom)
        htParameters.Add("@RoleNameTo", RoleNameTo)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)

    End Function

    ''' <summary>
    ''' Single-parameter write. The helper's integer result is passed straight back.
    ''' </summary>
    Public Function ExpireUser(ByVal UserID As String) As Integer
        Dim cmdName As String = "AdminTool..SP_Web_ExpireUser"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserID", UserID)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function

    Public Function LockUser(ByVal UserID As String) As Integer
        Dim cmdName As String = "AdminTool..SP_Web_LockUser"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserID", UserID)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function

    Public Function IsUnapprovedUser(ByVal UserName As String) As DataTable
        Dim cmdName As String = "AdminTool..SP_Web_UserIsUnApproved"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserName", UserName)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Takes only a user name. ResetPwd, by contrast, takes a user id and an explicit password.
    ''' </summary>
    Public Function ResetPassword(ByVal UserName As String) As Integer
        Dim cmdName As String = "AdminTool..SP_Web_ResetPassword"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserName", UserName)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function

    Public Function ValidateUser(ByVal UserName As String, ByVal OrgCode As String) As DataTable
        'login spearate pass pe , org separate pehle org check kro
        Dim objSqlHelper As New SQLHelper
        ' Sends only user name and org code, with no password.
        Dim cmdName As String = "AdminTool..SP_Web_ValidateUser"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserName", UserName)
        htParameters.Add("@OrgCode", OrgCode)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Sends the same three parameters as ValidateLogin; the two methods differ only in the
    ''' procedure they call.
    ''' </summary>
    Public Function ValidateOrganisation(ByVal UserName As String, ByVal Password As String, ByVal OrgCode As String) As DataTable
        Dim dtUserValidation As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "AdminTool..SP_Web_ValidateOrganisation"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@UserName", UserName)
        htParameters.Add("@Password", Password)
        htParameters.Add("@OrgCode", OrgCode)
        ' The new DataTable is replaced immediately by the query result.
        dtUserValidation = New DataTable
        dtUserValidation = objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

        Return dtUserValidation
    End Function

    Public Function ValidateLogin(ByVal UserName As String, ByVal Password As String, ByVal OrgCode As String) As DataTable
        'login spearate pass pe , org separate pehle org check kro
        Dim dtUserValidation As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "AdminTool..SP_Web_ValidateLogin"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@UserName", UserName)
        htParameters.Add("@Password", Password)
        htParameters.Add("@OrgCode", OrgCode)
        dtUserValidation = New DataTable
        dtUserValidation = objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

        Return dtUserValidation
    End Function
    ''' <summary>
    ''' Creates a role under the given GUID and returns the helper's integer result.
    ''' </summary>
    Public Function InsertRole(ByVal RoleName As String, ByVal GUID As Integer) As Integer
        Dim dtUserValidation As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "AdminTool..SP_Web_InsertRole"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@RoleName", RoleName)
        htParameters.Add("@GUID", GUID)
        dtUserValidation = New DataTable
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)

    End Function
    ''' <summary>
    ''' Gets existence through an output parameter rather than a result set.
    ''' </summary>
    Public Function RoleExists(ByVal RoleName As String, ByVal GUID As Integer) As Boolean
        Dim dtUserValidation As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "AdminTool..SP_Web_RoleExists"
        Dim htParameters As New Dictionary(Of String, Object)
        Dim liParam As New List(Of String)
        htParameters.Add("@RoleName", RoleName)
        htParameters.Add("@GUID", GUID)
        ' Seeding @Exist with False gives the parameter a Boolean value before the call. Listing
        ' it in liParam marks it as output.
        htParameters.Add("@Exist", False)
        liParam.Add("@Exist")
        dtUserValidation = New DataTable
        ' The helper's return value is ignored here; only the output parameter matters.
        objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, liParam)

        ' The value is read back from the dictionary after the call. Convert.ToBoolean maps 1 to
        ' True and 0 to False, and throws InvalidCastException if the value is DBNull.
        Return Convert.ToBoolean(htParameters("@Exist"))

    End Function

    ''' <summary>
    ''' Creates a membership user and reports the new user id and a result code packed into one
    ''' string.
    ''' </summary>
    Public Function CreateUser(ByVal ApplicationName As String, ByVal UserName As String, _
                               ByVal Password As String, ByVal Email As String, ByVal IsApproved As Boolean, _
                               ByVal GU_ID As Integer, ByVal licensekey As String, _
                               ByVal Mobile As String) As String

        Dim dtUserValidation As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "AdminTool..Sp_Web_Membership_CreateUser"
        Dim htParameters As New Dictionary(Of String, Object)
        Dim liParam As New List(Of String)
        htParameters.Add("@ApplicationName", ApplicationName)
        htParameters.Add("@UserName", UserName)
        htParameters.Add("@Password", Password)
        ' Every user created here gets the same fixed salt string.
        htParameters.Add("@PasswordSalt", "copyrightbuild")
        htParameters.Add("@Email", Email)
        ' The password question and answer are always sent as empty strings.
        htParameters.Add("@PasswordQuestion", "")
        htParameters.Add("@PasswordAnswer", "")
        htParameters.Add("@IsApproved", IsApproved)
        ' Both date parameters get today's local date at midnight, not a UTC instant, despite the
        ' @CurrentTimeUtc name.
        htParameters.Add("@CurrentTimeUtc", DateTime.Now.Date)
        htParameters.Add("@CreateDate", DateTime.Now.Date)
        htParameters.Add("@GUID", GU_ID)
        htParameters.Add("@LicenseKey", licensekey)
        htParameters.Add("@Mobile", Mobile)

        ' @Result and @UserId are seeded with placeholders, 1 and a default Guid, and both are
        ' listed as outputs so the procedure can overwrite them.
        htParameters.Add("@Result", 1)
        htParameters.Add("@UserId", New System.Guid())
        liParam.Add("@UserId")
        liParam.Add("@Result")
        dtUserValidation = New DataTable
        objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, liParam)
        ' If the procedure sets @UserId to Guid g and @Result to 0, this returns g's text followed
        ' by "#0". A caller must split on '#' to recover both values.
        Return htParameters("@UserId").ToString + "#" + htParameters("@Result").ToString
    End Function

    ''' <summary>
    ''' Takes both ids as Guids, unlike most methods here, which pass ids as strings.
    ''' </summary>
    Public Function AddUserToRoles(ByVal RoleID As System.Guid, ByVal UserID As System.Guid) As Integer
        Dim cmdName As String = "AdminTool..Sp_Web_AddUserToRoles"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserID", UserID)
        htParameters.Add("@RoleID", RoleID)

        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)

    End Function

    ''' <summary>
    ''' Returns the first table of users for the given GUID.
    ''' </summary>
    Function GetAllUsers(ByVal GUID As Integer) As DataTable

        Dim cmdName As String = "AdminTool..Sp_Web_GetAllUsers"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@GUID", GUID)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

    End Function


    Function UpdateUser(ByVal RoleID As String, ByVal UserID As String, ByVal LicenseKey As String, _
                        ByVal email As String, ByVal Mobile As String) As String

        Dim cmdName As String = "AdminTool..SP_Web_UpdateUser"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserID", UserID)
        htParameters.Add("@LicenseKey", LicenseKey)
        htParameters.Add("@Email ", email)
        htParameters.Add("@Role", RoleID)
        htParameters.Add("@Mobile", Mobile)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).ToString

    End Function

    Function UpdateLicenseKey(ByVal UserID As String, ByVal LicenseKey As String) As String

        Dim cmdName As String = "AdminTool..SP_Web_UpdateLicenseKey"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserID", UserID)
        htParameters.Add("@LicenseKey", LicenseKey)

        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).ToString

    End Function

   
    ''' <summary>
    ''' GUID is a string here, although most methods pass it as an Integer.
    ''' </summary>
    Function CheckDuplicateKey(ByVal LicenseKey As String, ByVal Guid As String) As DataTable

        Dim cmdName As String = "AdminTool..SP_Web_CheckDuplicateKeys"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@LicenseKey", LicenseKey)
        htParameters.Add("@GUID ", Guid)

        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

    End Function

    ''' <summary>
    ''' Returns only the first table.
    ''' </summary>
    Function VaildUserPasswordLogs(ByVal UserId As String, ByVal Password As String) As DataTable
        '' check password in password logs table -if user belongs to multiple orgs
        Dim cmdName As String = "AdminTool..SP_web_VaildUserPasswordLogs"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserId", UserId)
        htParameters.Add("@Password ", Password)

        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)

    End Function

    ''' <summary>
    ''' ModuleId defaults to 0 and is always sent, so the procedure receives 0 whenever the caller
    ''' omits it. The whole DataSet is returned.
    ''' </summary>
    Function getUserlogsdatewise(ByVal Userid As String, ByVal guid As String, ByVal fromdate As Date, ByVal todate As Date, Optional ByVal ModuleId As Integer = 0) As DataSet

        Dim objsql As New SQLHelper
        Dim cmdName As String = "AdminTool..SP_Web_GetUserlogs"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserID", Userid)
        htParameters.Add("@GUID ", guid)
        htParameters.Add("@fromdate1", fromdate)
        htParameters.Add("@todate1", todate)
        htParameters.Add("@ModuleId", ModuleId)

        Dim dsdata As New DataSet
        ' Uses its own local helper, objsql, rather than the shared field.
        dsdata = objsql.GetMultipleResultSets(cmdName, htParameters, Nothing)

        Return dsdata

    End Function

   
    ''' <summary>
    ''' Returns every result set for the given GUID, not just the first.
    ''' </summary>
    Function getUserNames(ByVal guid As String) As DataSet

        Dim objsql As New SQLHelper
        Dim cmdName As String = "AdminTool..SP_Web_GetUserNames"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@GUID ", guid)

        Dim dsdata As New DataSet
        dsdata = objsql.GetMultipleResultSets(cmdName, htParameters, Nothing)

        Return dsdata

    End Function

    ''' <summary>
    ''' Sets the password for a user id to the value given.
    ''' </summary>
    Function ResetPwd(ByVal UserId As String, ByVal Password As String) As Integer
        Dim cmdName As String = "AdminTool..SP_Web_ResetPwd"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@UserId", UserId)
        htParameters.Add("@Password", Password)

        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function
    Function GetALLPassword() As DataTable
        '' GETALL Password from password logs
        Dim cmdName As String = "AdminTool..SP_Web_GetPwd"
        ' Passes Nothing instead of an empty dictionary, since this procedure needs no parameters.
        Return objSqlHelper.GetMultipleResultSets(cmdName, Nothing, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Inserts activation details for a license key in a different database than AdminTool.
    ''' </summary>
    Function LicenseActivationInsert(ByVal Lic_Key As String, ByVal Activation_Details As String) As String
        Dim objSqlHelper As New SQLHelper
        Dim cmdname As String = "TELDAREXAdmin..SP_Web_License_ActivationInsert"
        Dim htParameter As New Dictionary(Of String, Object)
        Dim htparam As New List(Of String)
        htParameter.Add("@LIC_Key", Lic_Key)
        htParameter.Add("@Activation_Details", Activation_Details)
        ' The helper's result is discarded, so callers always get an empty string and no status.
        objSqlHelper.ExecuteStoredProcedure(cmdname, htParameter, Nothing)
        Return ""
    End Function
    Function GetLicense_ActivationDetails(ByVal Lic_Key As String) As DataTable
        Dim cmdName As String = "TELDAREXAdmin..SP_Web_GetLicense_ActivationDetails"
        Dim htparameter As New Dictionary(Of String, Object)
        htparameter.Add("@License_Key", Lic_Key)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htparameter, Nothing).Tables(0)
    End Function

    '' Closes the user session for a second login
    Function UserLogs_Close(ByVal UserName As String, ByVal IPAddress As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "AdminTool..SP_Web_UserLogs_Close"
        Dim htParameters As New Dictionary(Of String, Object)
        Dim liParam As New List(Of String)
        htParameters.Add("@UserName", UserName)
        htParameters.Add("@IPAddress", IPAddress)

        ' The session is identified by user name plus IP address. The integer returned is the
        ' helper's result.
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function
    ''' <summary>
    ''' Sends identity, credentials and client details (IP, machine, browser) in one call and
    ''' returns the helper's integer.
    ''' </summary>
    Function CheckLoggedInUser(ByVal UserId As String, ByVal LogID As Integer, ByVal UserName As String _
                               , ByVal Password As String, ByVal OrgCode As String, ByVal IpAddress As String, ByVal MachineName As String _
                                    , ByVal Browser As String) As Integer

        Dim cmdName As String = "AdminTool..SP_Web_CheckLoggedInUser"
        Dim htParameters As New Dictionary(Of String, Object)
        ' ToString on a String returns the same text, but it throws NullReferenceException if
        ' UserId is Nothing.
        htParameters.Add("@UserID", UserId.ToString)
        htParameters.Add("@LogID", LogID)
        htParameters.Add("@IPAddress", IpAddress)
        htParameters.Add("@MachineName", MachineName)
        htParameters.Add("@Browser", Browser)
        htParameters.Add("@UserName", UserName)
        htParameters.Add("@Password", Password)
        htParameters.Add("@OrgCode", OrgCode)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function
    Public Function ChangeLoginStatus(ByVal UserId As String, ByVal LoginStatus As Boolean) As Integer
        '' Changes the LoginStatus of the user
        Dim cmdName As String = "SP_Web_UpdateLoginStatus"
        Dim htParameters As New Dictionary(Of String, Object)
        Dim liParam As New List(Of String)
        htParameters.Add("@UserID", UserId)
        htParameters.Add("@LoginStatus", LoginStatus)
        ' @Retval is seeded with -1 and marked as output. The method returns the helper's integer,
        ' not @Retval.
        htParameters.Add("@Retval", -1)
        liParam.Add("@Retval")
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, liParam)
    End Function
    ''' <summary>
    ''' The menu is passed as a single string together with its level, module and license key.
    ''' </summary>
    Public Function SubscribedMenuInsert(ByVal ModuleID As Integer, ByVal key As String, ByVal MenuLevel As Integer, ByVal Menustring As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "admintool..SP_Web_MenuSubcriptionInsert"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@ModuleID", ModuleID)
        htParameters.Add("@LicenseKey", key)
        htParameters.Add("@MenuLevel", MenuLevel)
        htParameters.Add("@Menu", Menustring)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function
    ''' <summary>
    ''' The path is handed unchanged to the procedure, which runs in another database.
    ''' </summary>
    Public Function BackupDatabases(ByVal Path As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "TELDAREXAdmin..SP_BackUP_Databases"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@DBBackup_Path", Path)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function

    ''' <summary>
    ''' Unlike LicenseActivationInsert, this returns the helper's integer.
    ''' </summary>
    Public Function License_Activation_InsertUpdate(ByVal License_Key As String, ByVal Activation_Details As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim cmdName As String = "TeldarexAdmin..Sp_License_Activation_InsertUpdate"
        Dim htParameters As New Dictionary(Of String, Object)
        htParameters.Add("@License_Key", License_Key)
        htParameters.Add("@Activation_Details", Activation_Details)
        Return objSqlHelper.ExecuteStoredProcedure(cmdName, htParameters, Nothing)
    End Function

    ''' <summary>
    ''' Type2 returns only the first table, whereas Type1 returns the whole DataSet.
    ''' </summary>
    Function License_Usage_Type2(ByVal License_Key As String, ByVal User_Name As String, ByVal IPAddress As String) As DataTable
        Dim cmdName As String = "AdminTool..SP_Web_License_Usage_Type2"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@License_Key", License_Key)
        htParameters.Add("@User_Name", User_Name)
        htParameters.Add("@IPAddress", IPAddress)

        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing).Tables(0)
    End Function
    ''' <summary>
    ''' BrowserFingerPrintKey defaults to an empty string, and that empty string is sent rather than
    ''' DBNull.
    ''' </summary>
    Function License_Usage_Type1(ByVal License_Key As String, ByVal User_Name As String, ByVal IPAddress As String, Optional ByVal BrowserFingerPrintKey As String = "") As DataSet
        Dim cmdName As String = "AdminTool..SP_Web_License_Usage_Type1"
        Dim htParameters As New Dictionary(Of String, Object)

        htParameters.Add("@License_Key", License_Key)
        htParameters.Add("@User_Name", User_Name)
        htParameters.Add("@IPAddress", IPAddress)
        htParameters.Add("@BrowserFingerPrintKey", BrowserFingerPrintKey)
        Return objSqlHelper.GetMultipleResultSets(cmdName, htParameters, Nothing)
    End Function

    ''' <summary>
    ''' Saves a state-wise registration record and returns the helper's integer.
    ''' </summary>
    Function SaveGSTRegister(ByVal Ref_Id As Integer, ByVal Ref_Type As Integer, ByVal State_Id As Integer, _
                                   ByVal Registered As Integer, ByVal Composit As Integer, ByVal Reg_No As String, _
                                   ByVal Reg_date As String, ByVal Remark As String, _
                                   ByVal Status As Integer, ByVal Entry_Date As Date, ByVal User_Name As String, ByVal Address As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim hasParam As New List(Of String)
        Dim hasPar As New Dictionary(Of String, Object)

        hasPar.Add("@Ref_Id", Ref_Id)
        hasPar.Add("@Ref_Type", Ref_Type)
        hasPar.Add("@State_Id", State_Id)
        hasPar.Add("@Registered", Registered)
        hasPar.Add("@Composit", Composit)
        hasPar.Add("@Reg_No", Reg_No)
        ' Trim throws NullReferenceException if Reg_date is Nothing. A blank such as "   " becomes
        ' DBNull.Value.
        If Reg_date.Trim <> "" Then
            ' Convert.ToDateTime parses with the current culture and throws FormatException on
            ' text it cannot read.
            hasPar.Add("@Reg_date", Convert.ToDateTime(Reg_date))
        Else
            hasPar.Add("@Reg_date", DBNull.Value)
        End If

        hasPar.Add("@Remark", Remark)
        hasPar.Add("@Status", Status)
        hasPar.Add("@Entry_Date", Entry_Date)
        hasPar.Add("@User_Name", User_Name)
        hasPar.Add("@Address", Address)
        ' The procedure name is given inline and lives in another database.
        Return objSqlHelper.ExecuteStoredProcedure("HighrisePurchase..Sp_Statewise_RegNos_InsertUpdate", hasPar, Nothing)

    End Function
End Class
