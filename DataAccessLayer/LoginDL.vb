''' <summary>
''' Login support: checks credentials, user rights and login-control state, writes audit trail rows,
''' and looks up a PC user id, each through one stored procedure. The objSqlHelper field is shared
''' by Authenticate, CheckUserRight and LogAuditTrailDetails. CheckLoginControl creates its own
''' helper, and GetPCUserId declares a local of the same name that hides the field. Results come
''' back as raw data sets, a first table, an Integer or a message string.
''' </summary>
Public Class LoginDL
    Private objSqlHelper As New SQLHelper

    Public Function Authenticate(ByVal strUserName As String, ByVal strPassword As String) As DataSet
        Dim result As DataSet
        Dim param As New Dictionary(Of String, Object)
        param.Add("@UserName", strUserName)
        param.Add("@Password", strPassword)
        result = objSqlHelper.GetMultipleResultSets("Sp_Web_GetLoginDetails", param)
        Return result
    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty table, when no DataSet or no table comes back, so callers must
    ''' test for Nothing before reading rows.
    ''' </summary>
    Public Function CheckUserRight(ByVal intRightID As Integer, ByVal strPCUserId As String, ByVal intRightType As Integer, ByVal intRight As Integer) As DataTable
        Dim htInputParams As Dictionary(Of String, Object)
        Dim strStoredProcName As String
        Dim dsUserRight As New DataSet
        strStoredProcName = "Sp_Web_CheckUserRights"

        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@rightId", intRightID)
        htInputParams.Add("@PCUSer_Id", strPCUserId)
        htInputParams.Add("@rightType", intRightType)
        htInputParams.Add("@right", intRight)
        dsUserRight = objSqlHelper.GetMultipleResultSets(strStoredProcName, htInputParams)
        If Not dsUserRight Is Nothing Then
            If dsUserRight.Tables.Count > 0 Then
                Return dsUserRight.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The list is positional: indexes 0 to 6 map to trail id, type, user, host, date, remark and
    ''' reference id in that order. A list with fewer than seven items throws
    ''' ArgumentOutOfRangeException before any call is made.
    ''' </summary>
    Public Function LogAuditTrailDetails(ByVal arrList As System.Collections.ArrayList) As Integer
        Dim htInputParams As Dictionary(Of String, Object)
        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@Trail_Id", arrList(0))
        htInputParams.Add("@Trail_Type", arrList(1))
        htInputParams.Add("@User_Name", arrList(2))
        htInputParams.Add("@Host_Name", arrList(3))
        htInputParams.Add("@Trail_Date", arrList(4))
        htInputParams.Add("@Remark", arrList(5))
        htInputParams.Add("@Ref_ID", arrList(6))
        Return objSqlHelper.ExecuteStoredProcedure("SP_AuditTrail_Insert", htInputParams)
    End Function
    ''Check Login Control Entry
    Public Function CheckLoginControl(ByVal GUID As Integer) As String

        Dim objHelper As New SQLHelper
        Dim strStoredProcName As String = "H2kAdmin..SP_LoginControl_Check"
        Dim htInputParams As Dictionary(Of String, Object) = Nothing
        Dim lstOutputParam As List(Of String) = New List(Of String)
        Dim colSizes As List(Of Integer) = New List(Of Integer)
        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@GUID", GUID)
        htInputParams.Add("@MSG", "")
        lstOutputParam.Add("@MSG")
        ' 60 is the one size supplied, alongside the one output name @MSG.
        colSizes.Add(60)
        objHelper.ExecuteStoredProcedure(strStoredProcName, htInputParams, lstOutputParam, colSizes)
        Dim message As String = ""
        ' If no message is found under @MSG, the method returns the empty string it started with.
        If htInputParams.ContainsKey("@MSG") Then
            message = htInputParams("@MSG").ToString()
        End If
        Return message
    End Function
    Public Function GetPCUserId(ByVal strUserName As String, ByVal GUID As Integer) As Object
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("PC_UserNm", strUserName)
        htInputParams.Add("@GUID", GUID)
        ' The DataSet is returned typed as Object, so callers must cast it before using its
        ' tables.
        Return objSqlHelper.GetMultipleResultSets("H2KAdmin..SP_Web_GetPCUserId", htInputParams)

    End Function

End Class
