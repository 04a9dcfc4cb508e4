' Stands in for the web-service client proxy ErrorLogService (ErrorLogService, ErrorMessage) of the
' suite (not shipped). Errors are kept in AdminTool..Error_Log.
Namespace ErrorLogService

    Public Class ErrorMessage
        Public Property ErrorMessageID As Integer
        Public Property ErrorHostAddress As String
        Public Property ErrorMessageDate As DateTime
        Public Property ErrorMessageDescription As String
        Public Property ModuleName As String
        Public Property ModuleVersion As String
        Public Property ProductName As String
        Public Property ProductVersion As String
    End Class

    Public Class ErrorLogService

        ''' <summary>True when the error was stored. SendMail: this stand-in sends no mail.</summary>
        Public Function WriteErrorLog(ByVal ErrorMessage As ErrorMessage, ByVal SendMail As Boolean) As Boolean
            Try
                With ErrorMessage
                    Execute("INSERT INTO AdminTool..Error_Log (ErrorHostAddress, ErrorMessageDate, ErrorMessageDescription, ModuleName, ModuleVersion, ProductName, ProductVersion) " &
                            "VALUES (@ErrorHostAddress, @ErrorMessageDate, @ErrorMessageDescription, @ModuleName, @ModuleVersion, @ProductName, @ProductVersion)",
                            "@ErrorHostAddress", .ErrorHostAddress, "@ErrorMessageDate", .ErrorMessageDate, "@ErrorMessageDescription", .ErrorMessageDescription,
                            "@ModuleName", .ModuleName, "@ModuleVersion", .ModuleVersion, "@ProductName", .ProductName, "@ProductVersion", .ProductVersion)
                End With
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>The module version's errors logged from fromDate to toDate; ProductName "" matches any product.</summary>
        Public Function GetErrorLogDetails(ByVal ModuleName As String, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal ModuleVersion As String, ByVal ProductName As String) As DataTable
            Return Table("SELECT ErrorMessageID, ErrorHostAddress, ErrorMessageDate, ErrorMessageDescription, ModuleName, ModuleVersion, ProductName, ProductVersion FROM AdminTool..Error_Log " &
                         "WHERE ModuleName = @ModuleName AND ModuleVersion = @ModuleVersion AND ErrorMessageDate >= @FromDate AND ErrorMessageDate <= @ToDate " &
                         "AND (@ProductName = '' OR ProductName = @ProductName) ORDER BY ErrorMessageDate",
                         "@ModuleName", ModuleName, "@ModuleVersion", ModuleVersion, "@FromDate", FromDate, "@ToDate", ToDate, "@ProductName", ProductName)
        End Function

    End Class

End Namespace
