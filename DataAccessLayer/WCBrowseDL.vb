' Data access for work-completion records: a paged browse, approval and deletion of entries,
' payment-schedule upserts, and lookups that check work orders, order details and payment
' schedules before an import. Stored-procedure calls pass a parameter dictionary to SQLHelper,
' while the lookups build inline SELECT text against the contracting database and read the first
' cell of the first row. Most lookups map both a missing table and an empty table to 0, so 0
' doubles as "not found". Each method creates its own SQLHelper and keeps nothing between calls.
Imports System.Data.SqlClient
Public Class WCBrowseDL

    ''' <summary>
    ''' The procedure name carries no catalog prefix, unlike those in TaskDL, so it resolves in the
    ''' connection's default database. The table is returned as the helper gives it, with no empty
    ''' check.
    ''' </summary>
    Public Function GetUserRightsToApproveWC(ByVal strUserName As String) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@Username", strUserName)

        Dim dt As DataTable = objSQLhelper.GetSingleTableResultSet("Sp_Web_GetUserRightsToApproveWC", CommandParameter)
        Return dt
    End Function

    Public Function GetWORevisionNo(ByVal intProjId As Integer, ByVal intWONo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@ProjectId", intProjId)
        CommandParameter.Add("@WONO", intWONo)
        Dim dt As DataTable = objSQLhelper.GetSingleTableResultSet("SP_Web_GetWORevisionNo", CommandParameter)
        Return dt
    End Function
    ''' <summary>
    ''' Returns the integer from ExecuteStoredProcedure unchanged, so its meaning is whatever the
    ''' helper reports for this procedure.
    ''' </summary>
    Public Function WCApprove(ByVal intWCId As Integer, ByVal strUserName As String) As Integer
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@Wc_id", intWCId)

        Return objSQLhelper.ExecuteStoredProcedure("Sp_Web_WC_Approve", CommandParameter)
    End Function
    Public Function GetWCBrowse(ByVal intProjId As Integer, ByVal intLabourId As Integer, ByVal intContractorId As Integer, ByVal intWONO As Integer, _
                               ByVal intWORevNO As Integer, ByVal intSuppId As Integer, ByVal intApproved As Integer, ByVal intBilled As Integer, _
                               ByVal dtFromDate As String, ByVal dtToDate As String, ByVal intPageIndex As Integer, ByVal intPageSize As Integer, ByVal GUID As String) As DataSet
        Dim objSQLhelper As New SQLHelper
        Dim strProdName As String = "SP_Web_GetWorkCompletionBrowse"
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@ProjNo", intProjId)
        CommandParameter.Add("@LabourNo", intLabourId)
        CommandParameter.Add("@ContractorId", intContractorId)
        CommandParameter.Add("@WONO", intWONO)
        CommandParameter.Add("@WoRevNo", intWORevNO)
        CommandParameter.Add("@SuppId", intSuppId)
        CommandParameter.Add("@Approved", intApproved)
        CommandParameter.Add("@Billed", intBilled)

        ' VB's String = Nothing comparison is also true for a zero-length string, so either one is
        ' passed on unconverted. Any other text goes through Convert.ToDateTime, which reads it
        ' with the current culture and throws FormatException when it cannot be parsed.
        If dtFromDate = Nothing Then
            CommandParameter.Add("@FromDate ", dtFromDate)
        Else
            CommandParameter.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If

        ' The same rule applies to the end date, so one bad date string aborts the whole browse
        ' before the procedure runs.
        If dtToDate = Nothing Then
            CommandParameter.Add("@ToDate  ", dtToDate)
        Else
            CommandParameter.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        CommandParameter.Add("@PageIndex", intPageIndex)
        CommandParameter.Add("@PageSize", intPageSize)
        CommandParameter.Add("@GUID", GUID)

        Dim ds As DataSet
        ds = objSQLhelper.GetMultipleResultSets(strProdName, CommandParameter)

        Return ds
    End Function
    Public Function GetWorkOrderDetailsForExport(ByVal intProjId As Integer, ByVal intLabourId As Integer, ByVal intContractorId As Integer, ByVal intWONO As Integer, ByVal intWORevNO As Integer) As DataSet
        Dim objSQLhelper As New SQLHelper
        ' This is the only procedure in the class qualified with Catalog.Purchase. Its keys use
        ' underscores (@Labour_No, @Contractor_Id, @WO_No), whereas GetWCBrowse uses @LabourNo,
        ' @ContractorId and @WONO for the same values.
        Dim strProdName As String = Catalog.Purchase & "..sp_web_GetWorkOrderDetailsForExport"
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@Projno", intProjId)
        CommandParameter.Add("@Labour_No", intLabourId)
        CommandParameter.Add("@Contractor_Id", intContractorId)
        CommandParameter.Add("@WO_No", intWONO)
        CommandParameter.Add("@WoRevNo", intWORevNO)


        Dim ds As DataSet
        ds = objSQLhelper.GetMultipleResultSets(strProdName, CommandParameter)

        Return ds
    End Function
    ''' <summary>
    ''' The work-order number is an Integer, so concatenating it puts only digits into the WHERE
    ''' clause. The method returns Contractor_Id from the first row; CInt throws if that cell is
    ''' DBNull.
    ''' </summary>
    Public Function GetContractorIdForImport(ByVal intWONO As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim dtWO_Header As New DataTable
        Dim strQuery As String
        strQuery = "Select Contractor_Id " & _
                    " From HighriseContracting.. WO_Header Where WO_No=" & intWONO
        dtWO_Header = objSQLHelper.GetQueryResults(strQuery)
        ' A Nothing result and a table with no rows both return 0, so a caller cannot tell a
        ' missing work order from a failed lookup.
        If Not IsNothing(dtWO_Header) Then
            If dtWO_Header.Rows.Count > 0 Then
                Return CInt(dtWO_Header.Rows(0)(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Works as an existence check for the pair: it returns the same detail id when that detail
    ''' belongs to the given work order and 0 otherwise. For example, detail 40 under work order 15
    ''' gives 40, but detail 40 queried with work order 16 gives 0.
    ''' </summary>
    Public Function GetWODetailIDIdForImport(ByVal intWONO As Integer, ByVal WODetailId As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim dtWO_Detail As New DataTable
        Dim strQuery As String
        strQuery = " select WODetail_id " & _
                    "From HighriseContracting..Wo_Detail Where WO_NO =" & intWONO & "and WoDetail_id=" & WODetailId
        dtWO_Detail = objSQLHelper.GetQueryResults(strQuery)
        If Not IsNothing(dtWO_Detail) Then
            If dtWO_Detail.Rows.Count > 0 Then
                Return CInt(dtWO_Detail.Rows(0)(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Checks in the same way that the payment schedule belongs to the detail, returning PS_ID or
    ''' 0.
    ''' </summary>
    Public Function GetPSIDIdForImport(ByVal WODetailId As Integer, ByVal PSID As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim dtPS As New DataTable
        Dim strQuery As String
        strQuery = "   Select PS_ID From HighriseContracting..Payment_Schedule " & _
                    "Where WoDetail_id = " & WODetailId & " and PS_Id = " & PSID
        dtPS = objSQLHelper.GetQueryResults(strQuery)
        If Not IsNothing(dtPS) Then
            If dtPS.Rows.Count > 0 Then
                Return CInt(dtPS.Rows(0)(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Unlike the lookups around it, this never collapses to 0. It returns the status and
    ''' work-order number as a table that may be empty, or Nothing, so callers must test for both.
    ''' </summary>
    Public Function GetWODetail(ByVal WODetailId As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim dtWO_Detail As New DataTable
        Dim strQuery As String
        strQuery = "Select WOdetail_Status,WO_NO from HighriseContracting.. wo_detail where wodetail_id=" & WODetailId
        dtWO_Detail = objSQLHelper.GetQueryResults(strQuery)
        If Not IsNothing(dtWO_Detail) Then
            Return dtWO_Detail
        Else
            Return Nothing
        End If

    End Function
    Public Function GetWODetailTotalQtyCompleted(ByVal PS_ID As Integer) As Double
        Dim objSQLHelper As New SQLHelper
        Dim dtWO_Detail As New DataTable
        Dim strQuery As String
        ' The inner ISNULL turns NULL quantities into 0 and the outer ISNULL turns the NULL that
        ' SUM gives over zero rows into 0, so the query always yields one numeric row. For
        ' example, rows 5, NULL and 3 give 8, and no rows give 0.
        strQuery = "select isnull(sum(isnull(qty_completed,0)),0) as qty from HighriseContracting..work_completion " & _
                    "where ps_id=" & PS_ID
        dtWO_Detail = objSQLHelper.GetQueryResults(strQuery)
        If Not IsNothing(dtWO_Detail) Then
            If dtWO_Detail.Rows.Count > 0 Then
                Return CDbl(dtWO_Detail.Rows(0)(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    Public Function GetWODetailTotalQty(ByVal WODetailId As Integer) As Double
        Dim objSQLHelper As New SQLHelper
        Dim dtWO_Detail As New DataTable
        Dim strQuery As String
        ' The same double ISNULL is applied to the detail's own quantity, so a detail with no row
        ' or a NULL qty gives 0.0, not an error.
        strQuery = "select isnull(sum(isnull(qty,0)),0) as qty from HighriseContracting..wo_detail where wodetail_id=" & WODetailId
        dtWO_Detail = objSQLHelper.GetQueryResults(strQuery)
        If Not IsNothing(dtWO_Detail) Then
            If dtWO_Detail.Rows.Count > 0 Then
                Return CDbl(dtWO_Detail.Rows(0)(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    Public Function GetDoNotAllowPartialCompletion() As Integer
        Dim objSQLHelper As New SQLHelper
        Dim dtDoNotAllowPartialCompletion As New DataTable
        Dim strQuery As String
        ' The config table is read with no filter, so if it holds several rows only the first
        ' returned row counts. If it holds none, partial completion is treated as allowed (0).
        strQuery = "Select DoNotAllowPartialCompletion " & _
                    "from HighriseContracting..Contracting_Config"
        dtDoNotAllowPartialCompletion = objSQLHelper.GetQueryResults(strQuery)
        If Not IsNothing(dtDoNotAllowPartialCompletion) Then
            If dtDoNotAllowPartialCompletion.Rows.Count > 0 Then
                Return CInt(dtDoNotAllowPartialCompletion.Rows(0)(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    Public Function GetCompletedQtyFromDPR(ByVal WO_NO As Integer, ByVal PS_ID As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim dtDPRQty As New DataTable
        Dim strQuery As String
        ' The result goes through CInt, unlike the Double totals above, so if Completed_Qty holds
        ' fractions the sum is rounded to even: 2.5 becomes 2 and 3.5 becomes 4.
        strQuery = "Select isnull(Sum(isnull(Completed_Qty,0)),0) as DPR_Qty From HighriseContracting..DPR_Detail " & _
                    "Where WO_No = " & WO_NO & "  And PS_ID = " & PS_ID
        dtDPRQty = objSQLHelper.GetQueryResults(strQuery)
        If Not IsNothing(dtDPRQty) Then
            If dtDPRQty.Rows.Count > 0 Then
                Return CInt(dtDPRQty.Rows(0)(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    Public Function PSInsertUpdate(ByVal intPSId As Integer, ByVal strPSDescription As String, ByVal decPSPercent As Decimal, _
                                    ByVal intWODetailId As Integer) As Integer
        Dim objSQLhelper As New SQLHelper
        Dim IDList As New List(Of String)
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@PS_Id", intPSId)
        CommandParameter.Add("@PS_Description", strPSDescription)
        CommandParameter.Add("@PS_Percent", decPSPercent)
        CommandParameter.Add("@WoDetail_Id", intWODetailId)

        ' Whether a row is inserted or updated is decided inside the procedure from @PS_Id; this
        ' method only passes the four values and returns the helper's integer unchanged.
        Dim i As Integer = objSQLhelper.ExecuteStoredProcedure("SP_Web_PS_InsertUpdate", CommandParameter)
        Return i
    End Function

    ' using WC_Id checking RaBillId in WC
    Public Function CheckRaBillIdToCheckWorkCompletion(ByVal WcID As Integer) As Boolean
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        Dim strProdName As String = "sp_Web_GetRaBillIdToCheckWorkCompletion"
        CommandParameter.Add("@wc_id", WcID)

        Dim ds As New DataSet
        ds = objSQLhelper.GetMultipleResultSets(strProdName, CommandParameter)
        ' ds is replaced by the helper's result, so the initial New DataSet never reaches this
        ' check. The nested tests cover a Nothing result and a DataSet with no tables, and both
        ' give False.
        If Not IsNothing(ds) Then
            If ds.Tables.Count > 0 Then
                ' AndAlso order matters. Rows.Count is tested before Rows(0) is read, and IsDBNull
                ' is tested before the late-bound > 0, which would throw on DBNull. The result is
                ' True only for a present rabill_id above 0; zero, negative, NULL or no row give
                ' False. A result set without a rabill_id column throws ArgumentException.
                If ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0).Item("rabill_id")) AndAlso ds.Tables(0).Rows(0).Item("rabill_id") > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    Public Function WorkCompDelete(ByVal WcID As Integer, ByVal usernm As String) As Integer
        Dim objSQLhelper As New SQLHelper
        Dim IDList As New List(Of String)
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@wc_id", WcID)
        CommandParameter.Add("@UserName", usernm)

        ' The variable is named Wc_Id, but it holds whatever integer ExecuteStoredProcedure
        ' returns for the delete, and that value is returned as is.
        Dim Wc_Id As Integer = objSQLhelper.ExecuteStoredProcedure("sp_Web_WorkComp_Delete", CommandParameter)
        Return Wc_Id
    End Function
End Class
