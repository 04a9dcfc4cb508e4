''' <summary>
''' Stores a connection string in SQLHelper's shared field for later queries.
''' </summary>
Public Class DBConnectionDL
    Public Shared WriteOnly Property SetConnectionString() As String
        Set(ByVal value As String)
            SQLHelper.strConnectionString = value
        End Set
    End Property
End Class
