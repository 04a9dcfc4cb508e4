Imports DataAccessLayer

''' <summary>
''' Login checks against the ApplicationServices database. The procedures name their database
''' (H2kAdmin..), so they run on the connection the application has set: the connection string
''' given to New is not made the data layer's, whose one shared string every other user's calls use.
''' </summary>
Public Class LoginBL

    Public Sub New(ByVal constr As String)
    End Sub

    Public Function CheckLoginControl(ByVal GUID As Integer) As String
        Dim objLoginDL As New LoginDL
        Return objLoginDL.CheckLoginControl(GUID)
    End Function

    Public Function GetPCUserId(ByVal strUserName As String, ByVal GUID As Integer) As Object
        Dim objLoginDL As New LoginDL
        Return objLoginDL.GetPCUserId(strUserName, GUID)
    End Function
End Class
