Imports DataAccessLayer

''' <summary>
''' Login checks against the ApplicationServices database. The connection string given to New is
''' the one the data layer uses from then on, as DBConnectionBL.SetConnectionString sets it.
''' </summary>
Public Class LoginBL

    Public Sub New(ByVal constr As String)
        DBConnectionDL.SetConnectionString = constr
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
