Imports DataAccessLayer

''' <summary>
''' Sets the connection string every new SQLHelper uses, the same one DBConnectionDL sets.
''' </summary>
Public Class DBConnectionBL
    Public Shared WriteOnly Property SetConnectionString() As String
        Set(ByVal value As String)
            DBConnectionDL.SetConnectionString = value
        End Set
    End Property
End Class
