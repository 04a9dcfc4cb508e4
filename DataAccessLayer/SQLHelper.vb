' Runs SQL Server stored procedures and ad hoc queries through ADO.NET SqlClient, and returns
' affected-row counts, DataSets, DataTables or single values. Overloads without a connection
' argument use the instance connection built from the shared connection string. They open it if it
' is closed and close it in Finally, so each call stands alone. Overloads that take a connection
' and transaction run on the caller's connection and leave it open. Parameters arrive as a
' name-to-value dictionary. Names listed in outParams get a return direction before execution, and
' their values are written back into that same dictionary afterwards.
Imports System.Data.SqlClient
Imports System.Xml
Public Class SQLHelper

    ''' <summary>
    ''' Shared by every instance and read only in the constructor, so it must be assigned before
    ''' New; otherwise mobjSQLConn stays Nothing and every method that uses it throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Shared strConnectionString As String

    ''' <summary>
    ''' Owned by this instance. Each method opens it lazily and closes it again in its Finally, so
    ''' it is never left open between calls.
    ''' </summary>
    Private mobjSQLConn As SqlConnection

    Public Sub New()
        ' Without a connection string no connection object is created, and the instance is then
        ' usable only through the overloads that take a caller's connection.
        If strConnectionString IsNot Nothing Then
            mobjSQLConn = New SqlConnection(strConnectionString)
        End If
    End Sub

#Region "SQL Server Functions"

    ''' <summary>
    ''' Returns what ExecuteNonQuery reports, which is the number of rows the procedure affected, or
    ''' -1 when the procedure suppresses row counts. Names in outParams must also be keys of params,
    ''' because their values are read back by name after execution.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), ByVal outParams As List(Of String)) As Integer
        Try
            Dim intReturnVal As Integer
            ' The connection is opened only when its state is exactly Closed, so a connection
            ' already opened by this instance is reused.
            If mobjSQLConn.State = ConnectionState.Closed Then mobjSQLConn.Open()

            Dim objCmd As SqlCommand = mobjSQLConn.CreateCommand()

            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.CommandText = strSPName

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    ' Each dictionary key becomes the parameter name and AddWithValue infers the
                    ' SQL type from the .NET type of the value. Dictionary order is the order in
                    ' which parameters are added.
                    objCmd.Parameters.AddWithValue(item, params(item))
                Next

                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objCmd.Parameters
                        ' InputOutput rather than Output, so the dictionary's current value is
                        ' also sent in. For example, with params {"@Id":5,"@Total":0} and
                        ' outParams {"@Total"}, @Total goes in as 0 and params("@Total") holds the
                        ' procedure's value afterwards.
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If

            intReturnVal = objCmd.ExecuteNonQuery()

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    ' Read only after ExecuteNonQuery, when the server has filled the output
                    ' values. A name in outParams that was never a key of params has no
                    ' SqlParameter, and the indexer throws here.
                    params(strName) = objCmd.Parameters(strName).Value
                Next
            End If

            Return intReturnVal
        Finally
            ' Runs on success and on exception, so the instance connection never stays open after
            ' the call.
            mobjSQLConn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Same call with no output parameters, so params is only read, never written.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByVal strSPName As String, ByRef params As Dictionary(Of String, Object)) As Integer
        Return ExecuteStoredProcedure(strSPName, params, Nothing)
    End Function


    ''' <summary>
    ''' Neither opens nor closes objConn. The caller must pass an open connection and the
    ''' transaction begun on it, and decides itself when to commit or roll back.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByRef objConn As SqlConnection, ByRef objTrans As SqlTransaction, ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), ByVal outParams As List(Of String)) As Integer
        Try
            Dim intReturnVal As Integer

            Dim objCmd As SqlCommand = objConn.CreateCommand()

            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.CommandText = strSPName
            ' 120 seconds instead of the SqlCommand default of 30, because calls inside a
            ' transaction may run longer.
            objCmd.CommandTimeout = 120
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless this property names that transaction.
            objCmd.Transaction = objTrans

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objCmd.Parameters.AddWithValue(item, params(item))
                Next

                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objCmd.Parameters
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If

            intReturnVal = objCmd.ExecuteNonQuery()

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objCmd.Parameters(strName).Value
                Next
            End If

            Return intReturnVal
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Transactional call with no output parameters.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByRef objConn As SqlConnection, ByRef objTrans As SqlTransaction, ByVal strSPName As String, ByRef params As Dictionary(Of String, Object)) As Integer
        Return ExecuteStoredProcedure(objConn, objTrans, strSPName, params, Nothing)
    End Function


    ''' <summary>
    ''' Output-only variant for decimal results. Listed parameters are Direction Output, so the
    ''' values passed in are not sent, and are typed as DECIMAL(19,4), which leaves 15 digits before
    ''' the point and 4 after it.
    ''' </summary>
    Public Function ExecuteStoredProcedureDecimal(ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), ByVal outParams As List(Of String)) As Integer
        Try
            Dim intReturnVal As Integer
            If mobjSQLConn.State = ConnectionState.Closed Then mobjSQLConn.Open()

            Dim objCmd As SqlCommand = mobjSQLConn.CreateCommand()

            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.CommandText = strSPName

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objCmd.Parameters.AddWithValue(item, params(item))
                Next

                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objCmd.Parameters
                        If outParams.Contains(param.ParameterName) Then
                            param.Direction = ParameterDirection.Output
                            ' Setting DbType replaces whatever type AddWithValue inferred from the
                            ' placeholder value, so the caller may pass any placeholder, for
                            ' example 0.
                            param.DbType = DbType.Decimal
                            param.Precision = 19
                            param.Scale = 4
                        End If
                    Next
                End If
            End If

            intReturnVal = objCmd.ExecuteNonQuery()

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objCmd.Parameters(strName).Value
                Next
            End If

            Return intReturnVal
        Finally
            mobjSQLConn.Close()

        End Try

    End Function


    Public Function ExecuteStoredProcedure(ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), ByVal outParams As List(Of String), ByVal outParamsSize As List(Of Integer)) As Integer
        Try
            Dim intReturnVal As Integer
            If mobjSQLConn.State = ConnectionState.Closed Then mobjSQLConn.Open()

            Dim objCmd As SqlCommand = mobjSQLConn.CreateCommand()
            Dim intIdx As Integer

            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.CommandText = strSPName

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objCmd.Parameters.AddWithValue(item, params(item))
                Next

                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objCmd.Parameters
                        If outParams.Contains(param.ParameterName) Then
                            param.Direction = ParameterDirection.InputOutput
                            ' A .NET String value makes AddWithValue choose NVarChar, which
                            ' reports DbType.String. Only those parameters get a size, so the
                            ' returned text length is set by the list rather than by the length of
                            ' the value passed in.
                            If param.DbType = DbType.String Then
                                intIdx = outParams.IndexOf(param.ParameterName)
                                ' outParamsSize must have an entry at every index of outParams
                                ' that names a string parameter; a shorter list throws
                                ' ArgumentOutOfRangeException here.
                                param.Size = outParamsSize(intIdx)
                            End If

                        End If
                    Next
                End If
            End If

            intReturnVal = objCmd.ExecuteNonQuery()

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objCmd.Parameters(strName).Value
                Next
            End If

            Return intReturnVal
        Finally
            mobjSQLConn.Close()

        End Try

    End Function


    ''' <summary>
    ''' Sized output strings on the caller's open connection and transaction, with the same
    ''' 120-second timeout. The connection is left open for the caller.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByRef objConn As SqlConnection, ByRef objTrans As SqlTransaction, ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), ByVal outParams As List(Of String), ByVal outParamsSize As List(Of Integer)) As Integer
        Try
            Dim intReturnVal As Integer

            Dim objCmd As SqlCommand = objConn.CreateCommand()
            Dim intIdx As Integer

            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.CommandText = strSPName
            objCmd.CommandTimeout = 120
            objCmd.Transaction = objTrans

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objCmd.Parameters.AddWithValue(item, params(item))
                Next

                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objCmd.Parameters
                        If outParams.Contains(param.ParameterName) Then
                            param.Direction = ParameterDirection.InputOutput
                            If param.DbType = DbType.String Then
                                intIdx = outParams.IndexOf(param.ParameterName)
                                param.Size = outParamsSize(intIdx)
                            End If

                        End If
                    Next
                End If
            End If

            intReturnVal = objCmd.ExecuteNonQuery()

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objCmd.Parameters(strName).Value
                Next
            End If

            Return intReturnVal
        Finally

        End Try

    End Function

    ''' <summary>
    ''' For procedures whose result is read as XML. The reader is closed at once without being
    ''' consumed, because output parameter values are filled only once the reader is closed. Output
    ''' strings are sized through outParamsSize exactly as in the sized overloads.
    ''' </summary>
    Public Function ExecuteXMLStoredProcedure(ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), ByVal outParams As List(Of String), ByVal outParamsSize As List(Of Integer)) As Integer
        Try
            Dim valReader As XmlReader
            If mobjSQLConn.State = ConnectionState.Closed Then mobjSQLConn.Open()

            Dim objCmd As SqlCommand = mobjSQLConn.CreateCommand()
            Dim intIdx As Integer

            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.CommandText = strSPName

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objCmd.Parameters.AddWithValue(item, params(item))
                Next

                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objCmd.Parameters
                        If outParams.Contains(param.ParameterName) Then
                            param.Direction = ParameterDirection.InputOutput
                            If param.DbType = DbType.String Then
                                intIdx = outParams.IndexOf(param.ParameterName)
                                param.Size = outParamsSize(intIdx)

                            End If
                        End If
                    Next
                End If
            End If

            valReader = objCmd.ExecuteXmlReader
            ' Must come before the output loop below; reading parameter values while the reader is
            ' open would not yet see the server's values.
            valReader.Close()

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objCmd.Parameters(strName).Value
                Next
            End If

        Finally
            mobjSQLConn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Opens the caller's connection if it is closed but never closes it, so the caller owns its
    ''' lifetime. The affected-row count is returned as text, for example "3", and the command keeps
    ''' the default 30-second timeout.
    ''' </summary>
    Public Function ExecuteStoredProcedure_withCon(ByVal objConn As SqlConnection, ByVal objTrans As SqlTransaction, ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), ByVal outParams As List(Of String)) As String
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            Dim intReturnVal As Integer
            Dim objCmd As SqlCommand = objConn.CreateCommand()
            objCmd.Transaction = objTrans
            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.CommandText = strSPName

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objCmd.Parameters.AddWithValue(item, params(item))
                Next
                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objCmd.Parameters
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If
            intReturnVal = objCmd.ExecuteNonQuery()

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objCmd.Parameters(strName).Value
                Next
            End If
            Return CStr(intReturnVal)
        Catch objExcep As SqlException
            ' Only the message text is carried over. Callers see a plain Exception, not a
            ' SqlException with its Number and Errors collection.
            Throw New Exception(objExcep.Message)
        Finally

        End Try
    End Function

#End Region

#Region "Fill Data Set Function"

    ''' <summary>
    ''' Fill creates one DataTable per result set the procedure returns, named Table, Table1, Table2
    ''' in order. Output values are read after Fill, when its reader is already closed. The timeout
    ''' is 60 seconds.
    ''' </summary>
    Public Function GetMultipleResultSets(ByVal strSQlSPName As String, ByRef params As Dictionary(Of String, Object), Optional ByVal outParams As List(Of String) = Nothing) As DataSet
        Try
            If mobjSQLConn.State = ConnectionState.Closed Then
                mobjSQLConn.Open()
            End If
            Dim objcmd As SqlCommand = mobjSQLConn.CreateCommand()

            objcmd.CommandType = CommandType.StoredProcedure
            objcmd.CommandText = strSQlSPName
            objcmd.CommandTimeout = 60
            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objcmd.Parameters.AddWithValue(item, params(item))
                Next
                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objcmd.Parameters
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If

            Dim objDS As DataSet = New DataSet()
            Dim objDA As SqlDataAdapter = New SqlDataAdapter(objcmd)

            objDA.Fill(objDS)

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objcmd.Parameters(strName).Value
                Next
            End If

            Return objDS
        Finally
            mobjSQLConn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Passes Nothing for params, so both parameter loops are skipped and the procedure runs
    ''' without arguments.
    ''' </summary>
    Public Function GetMultipleResultSets(ByVal strSQlSPName As String) As DataSet
        Return GetMultipleResultSets(strSQlSPName, Nothing)
    End Function

    ''' <summary>
    ''' Uses the caller's connection and transaction. If objConn is closed, Fill opens it and closes
    ''' it again afterwards; an open connection is left open.
    ''' </summary>
    Public Function GetMultipleResultSets(ByVal objConn As SqlConnection, ByVal objTrans As SqlTransaction, ByVal strSQlSPName As String, ByRef params As Dictionary(Of String, Object), Optional ByVal outParams As List(Of String) = Nothing) As DataSet
        Try
            Dim objcmd As SqlCommand = objConn.CreateCommand()

            objcmd.CommandType = CommandType.StoredProcedure
            objcmd.CommandText = strSQlSPName
            objcmd.CommandTimeout = 60
            objcmd.Transaction = objTrans
            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objcmd.Parameters.AddWithValue(item, params(item))
                Next
                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objcmd.Parameters
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If

            Dim objDS As DataSet = New DataSet()
            Dim objDA As SqlDataAdapter = New SqlDataAdapter(objcmd)

            objDA.Fill(objDS)

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objcmd.Parameters(strName).Value
                Next
            End If

            Return objDS
        Finally

        End Try

    End Function
    'Function which calls any DataAccess namespace function which calls a storedproc returning a single Table, returning data table
    Public Function GetSingleTableResultSet(ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), Optional ByVal outParams As List(Of String) = Nothing) As DataTable
        ' Filling a single DataTable loads only the first result set; any further result sets from
        ' the procedure are ignored.
        Try
            If mobjSQLConn.State = ConnectionState.Closed Then
                mobjSQLConn.Open()
            End If
            Dim objcmd As SqlCommand = mobjSQLConn.CreateCommand()

            objcmd.CommandType = CommandType.StoredProcedure
            objcmd.CommandText = strSPName

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objcmd.Parameters.AddWithValue(item, params(item))
                Next
                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objcmd.Parameters
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If

            Dim objDT As DataTable = New DataTable()
            Dim objDA As SqlDataAdapter = New SqlDataAdapter(objcmd)

            objDA.Fill(objDT)

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objcmd.Parameters(strName).Value
                Next
            End If

            Return objDT
        Finally
            mobjSQLConn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Same single-table load on the caller's connection and transaction, with a 120-second timeout
    ''' and no open or close of its own.
    ''' </summary>
    Public Function GetSingleTableResultSet(ByRef objConn As SqlConnection, ByRef objTrans As SqlTransaction, ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), Optional ByVal outParams As List(Of String) = Nothing) As DataTable
        Try
            Dim objcmd As SqlCommand = objConn.CreateCommand()

            objcmd.CommandType = CommandType.StoredProcedure
            objcmd.CommandText = strSPName
            objcmd.CommandTimeout = 120
            objcmd.Transaction = objTrans

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objcmd.Parameters.AddWithValue(item, params(item))
                Next
                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objcmd.Parameters
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If

            Dim objDT As DataTable = New DataTable()
            Dim objDA As SqlDataAdapter = New SqlDataAdapter(objcmd)

            objDA.Fill(objDT)

            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objcmd.Parameters(strName).Value
                Next
            End If

            Return objDT
        Finally

        End Try

    End Function

    'Function which calls any DataAccess namespace function which calls a storedproc returning a scalar value, returning the value
    Public Function GetSingleResult(ByVal strSPName As String, ByRef params As Dictionary(Of String, Object), Optional ByVal outParams As List(Of String) = Nothing) As Object
        ' Loads the full result into a table, then keeps only row 0, column 0. For rows (5,"a")
        ' and (7,"b") the result is 5, and it is Nothing when no row comes back.
        Try
            If mobjSQLConn.State = ConnectionState.Closed Then
                mobjSQLConn.Open()
            End If
            Dim objcmd As SqlCommand = mobjSQLConn.CreateCommand()

            objcmd.CommandType = CommandType.StoredProcedure
            objcmd.CommandText = strSPName

            If params IsNot Nothing Then
                For Each item As String In params.Keys
                    objcmd.Parameters.AddWithValue(item, params(item))
                Next

                If outParams IsNot Nothing Then
                    For Each param As SqlParameter In objcmd.Parameters
                        If outParams.Contains(param.ParameterName) Then param.Direction = ParameterDirection.InputOutput
                    Next
                End If
            End If

            Dim objDT As DataTable = New DataTable()
            Dim objDA As SqlDataAdapter = New SqlDataAdapter(objcmd)
            Dim objScalar As Object

            objDA.Fill(objDT)

            If objDT IsNot Nothing And objDT.Rows.Count > 0 Then
                ' A NULL in that cell comes back as DBNull.Value, not Nothing, so callers must
                ' check for both.
                objScalar = objDT.Rows(0).Item(0)
            Else
                objScalar = Nothing
            End If

            ' Output values are read after the table is filled, so a procedure may both return a
            ' row and set output parameters.
            If outParams IsNot Nothing Then
                For Each strName As String In outParams
                    params(strName) = objcmd.Parameters(strName).Value
                Next
            End If

            Return objScalar
        Finally
            mobjSQLConn.Close()

        End Try

    End Function

    ' function which returns datatable for given query string
    Public Function GetQueryResults(ByVal strSqlQuery As String) As DataTable
        ' Runs strSqlQuery as literal command text with no parameters, so any values must already
        ' be inside the string.
        Try
            If mobjSQLConn.State = ConnectionState.Closed Then
                mobjSQLConn.Open()
            End If

            Dim strSqlCmd As SqlCommand = mobjSQLConn.CreateCommand()
            strSqlCmd.CommandType = CommandType.Text
            strSqlCmd.CommandText = strSqlQuery

            Dim dt As New DataTable
            ' OverwriteChanges sets both current and original values, so every loaded row is in
            ' the Unchanged state.
            dt.Load(strSqlCmd.ExecuteReader, LoadOption.OverwriteChanges)

            Return dt
        Catch ex As Exception
            ' Passes the exception on unchanged after the connection is closed in Finally.
            Throw ex
        Finally
            mobjSQLConn.Close()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' The command keeps the default CommandType.Text, so strSPName is sent as a batch. A bare
    ''' procedure name works because SQL Server runs a procedure named as the first statement of a
    ''' batch. The result is always Nothing.
    ''' </summary>
    Public Function ExecuteXMLDocCommands(ByVal strSPName As String) As Object
        Try
            If mobjSQLConn.State = ConnectionState.Closed Then mobjSQLConn.Open()
            Dim objcmd As SqlCommand = mobjSQLConn.CreateCommand()
            Dim sqlCmd As New SqlCommand(strSPName, mobjSQLConn)
            sqlCmd.ExecuteNonQuery()

            Return Nothing
        Finally
            mobjSQLConn.Close()

        End Try
    End Function

    ''' <summary>
    ''' Paging over an in-memory table with a zero-based page index. Table 0 of the result holds the
    ''' page rows and table 1 a single RecordCount row with the total. For 25 rows, page size 10 and
    ''' index 2, it skips 20 rows and returns rows 21 to 25, with RecordCount 25.
    ''' </summary>
    Public Function FilterDataPageWise(ByVal dt As DataTable, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim dt_RecCount As New DataTable
        Dim objDS As New DataSet
        ' ToArray materialises the page once, so Count and CopyToDataTable both read the same
        ' fixed rows.
        Dim query = From row In dt.AsEnumerable.Skip(intCurrentPageIndex * intPageSize).Take(intPageSize).ToArray Select row

        ' CopyToDataTable throws on an empty sequence, so an empty page takes the other branch.
        ' For 25 rows with index 3, the whole table is returned instead.
        If query.Count > 0 Then

            objDS.Tables.Add(query.CopyToDataTable)
            dt_RecCount.Columns.Add("RecordCount", GetType(Integer))
            dt_RecCount.Rows.Add(dt.Rows.Count)
            objDS.Tables.Add(dt_RecCount)
            ' Marks every row Unchanged, so the copied rows carry no pending edits.
            objDS.AcceptChanges()
        Else
            Dim new_dt As New DataTable
            ' Copy brings over both the schema and all rows. When dt itself is empty, callers
            ' still get its columns and a RecordCount of 0.
            new_dt = dt.Copy
            objDS.Tables.Add(new_dt)
            dt_RecCount.Columns.Add("RecordCount", GetType(Integer))
            dt_RecCount.Rows.Add(dt.Rows.Count)
            objDS.Tables.Add(dt_RecCount)
            objDS.AcceptChanges()
        End If
        Return objDS
    End Function


End Class
