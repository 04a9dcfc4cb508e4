' Forwards membership updates and user-group reads to a new LicenseSubscriptionDL per call, with
' no checks or conversions of its own.
Imports DataAccessLayer

''' <summary>
''' Membership and user-group calls of the admintool database.
''' </summary>
Public Class LicenseSubscriptionBL

    ''' <summary>
    ''' The lockout limits and all three timestamps come from the caller. Nothing here converts,
    ''' defaults or compares them.
    ''' </summary>
    Public Function Membership_UpdateUserInfo(ByVal ApplicationName As String, ByVal UserName As String, ByVal IsPasswordCorrect As Boolean, ByVal UpdateLastLoginActivityDate As Boolean, ByVal MaxInvalidPasswordAttempts As Integer, ByVal PasswordAttemptWindow As Integer, ByVal CurrentTimeUtc As DateTime, ByVal LastLoginDate As DateTime, ByVal LastActivityDate As DateTime) As Integer
        Dim objLicenseSubscriptionDL As New LicenseSubscriptionDL
        Return objLicenseSubscriptionDL.Membership_UpdateUserInfo(ApplicationName, UserName, IsPasswordCorrect, UpdateLastLoginActivityDate, MaxInvalidPasswordAttempts, PasswordAttemptWindow, CurrentTimeUtc, LastLoginDate, LastActivityDate)
    End Function

    ''' <summary>
    ''' Looks up the user group for one GUID.
    ''' </summary>
    Public Function GetUserGroupInfo(ByVal GUID As Integer) As DataTable
        Dim objLicenseSubscriptionDL As New LicenseSubscriptionDL
        Return objLicenseSubscriptionDL.GetUserGroupInfo(GUID)
    End Function

End Class
