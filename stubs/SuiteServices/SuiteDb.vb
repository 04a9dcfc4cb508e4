' Helper of the suite-service stand-ins in this folder (not itself a stand-in): they do their work on the
' App's "ApplicationServices" connection, naming the suite's tables as Db..Table (AdminTool, TeldarexAdmin).
Imports System.Configuration
Imports System.Data.SqlClient

Friend Module SuiteDb

    ''' <summary>User_Rights rows of this RightType grant a module (RightId = Module_Id).</summary>
    Friend Const ModuleRightType As Integer = 1

    ''' <summary>args are name/value pairs: "@Name", value, ... (Nothing is sent as NULL).</summary>
    Private Function NewCommand(ByVal con As SqlConnection, ByVal sql As String, ByVal args() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, con)
        For i As Integer = 0 To args.Length - 2 Step 2
            cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
        Next
        Return cmd
    End Function

    Private Function Open() As SqlConnection
        Dim con As New SqlConnection(ConfigurationManager.ConnectionStrings("ApplicationServices").ConnectionString)
        con.Open()
        Return con
    End Function

    Friend Function Table(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Dim dt As New DataTable
        Using con As SqlConnection = Open(), cmd As SqlCommand = NewCommand(con, sql, args)
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Friend Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Using con As SqlConnection = Open(), cmd As SqlCommand = NewCommand(con, sql, args)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Friend Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using con As SqlConnection = Open(), cmd As SqlCommand = NewCommand(con, sql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Callers read the right flag as "right"/"Right"; RIGHT is a keyword in SQL, so it is renamed here.</summary>
    Friend Function WithRightColumn(ByVal dt As DataTable) As DataTable
        dt.Columns("RightValue").ColumnName = "right"
        Return dt
    End Function

End Module
