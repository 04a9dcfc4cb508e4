' Wraps the stored procedures behind running-account bills: browsing and totalling bills, reading
' work-order, material, tax and voucher figures, and inserting, approving, updating and deleting
' bills. Most methods fill a parameter dictionary keyed by the procedure's parameter names, create
' a new SQLHelper and return whatever DataTable, DataSet, count or scalar it gives back, so
' nothing is shared between calls. The budget-aware delete and the insert work differently: each
' opens its own SqlConnection and SqlTransaction, passes both to every helper call, and asks
' caller-supplied budget delegates for a verdict before it commits or rolls back. Keys listed in
' an ackeys list are read back from the same dictionary after the call, which is how generated
' ids, status flags and budget values come out.
Imports System.Data.SqlClient
Imports HEntityFramework


''' <summary>
''' Declares no fields. Each method creates its own SQLHelper, and only RABill_Insert and the
''' budget-aware rabillDelete open a connection and a transaction themselves, so methods can be
''' called in any order on any instance.
''' </summary>
Public Class RABillDL

    Public Function GetRABillBrowse_RAHeader(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal rabill_id As Integer, ByVal Contno As Integer, ByVal intProject As Integer, _
           ByVal intLabourId As Integer, ByVal intWONO As Integer, ByVal treeId As String, ByVal intApproval As Integer, ByVal intWORevNo As Integer, ByVal intExecutedById As Integer, ByVal User_Name As String) As DataSet
        ' A new helper per call; the class itself holds nothing between calls.
        Dim objSQLHelper As New SQLHelper()
        Dim strSPGetRABill As String = "SP_Web_GetRABill_Header"
        Dim htParam As Dictionary(Of String, Object)

        htParam = New Dictionary(Of String, Object)
        ' VB compares a String with Nothing as though Nothing were the empty string, so both a
        ' null and an empty dtFromDate take this branch and are passed as given. Any other text
        ' goes through Convert.ToDateTime, which parses with the current culture and throws
        ' FormatException on text it cannot read, for example a day-first string under a
        ' month-first culture.
        If dtFromDate = Nothing Then
            htParam.Add("@FromDate ", dtFromDate)
        Else
            htParam.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        ' Same rule for the upper bound: null or empty text is passed through, and anything else
        ' must parse as a date or the method throws before the procedure runs.
        If dtToDate = Nothing Then
            htParam.Add("@ToDate  ", dtToDate)
        Else
            htParam.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        ' Parameter names here use this procedure's own spelling (@RABill_No, @Cont_No, @Proj_No),
        ' which differs from the keys sent to sp_web_RABillBrowse further down. A key copied
        ' between methods must match the target procedure.
        htParam.Add("@RABill_No", rabill_id)
        htParam.Add("@Cont_No", Contno)
        htParam.Add("@Proj_No", intProject)
        htParam.Add("@labour_no", intLabourId)
        htParam.Add("@WO_No", intWONO)
        htParam.Add("@TreeId", treeId)
        htParam.Add("@Is_Approved", intApproval)
        htParam.Add("@Revision", intWORevNo)
        htParam.Add("@ExecBy", intExecutedById)
        htParam.Add("@User_Name", User_Name)
        ' The paging values travel to the procedure, and the DataSet is returned exactly as the
        ' helper produced it.
        htParam.Add("@PageIndex", pageIndex)
        htParam.Add("@PageSize", intPageSize)
        Dim dsRABILLBrowse As New DataSet
        ' The New DataSet created above is replaced by the helper's return value, so the caller
        ' receives whatever GetMultipleResultSets returns.
        dsRABILLBrowse = objSQLHelper.GetMultipleResultSets(strSPGetRABill, htParam)
        Return dsRABILLBrowse

    End Function


    ''' <summary>
    ''' Fetches bill detail rows from sp_web_GetRABill_Details for a filter set similar to the
    ''' header query. No page values reach the procedure, so the procedure returns all matching rows
    ''' and the page is taken from its first table afterwards.
    ''' </summary>
    Public Function GetRABillBrowse_RADetail(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal rabill_id As Integer, ByVal Contno As Integer, ByVal intProject As Integer, _
           ByVal intLabourId As Integer, ByVal intWONO As Integer, ByVal treeId As String, ByVal intApproval As Integer, ByVal intWORevNo As Integer, ByVal intExecutedById As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim strSPGetRABillDetails As String = "sp_web_GetRABill_Details"
        Dim htParam As Dictionary(Of String, Object)
        htParam = New Dictionary(Of String, Object)
        ' Same null-or-empty test as in the header query: both pass through, and other text must
        ' parse as a date.
        If dtFromDate = Nothing Then
            htParam.Add("@FromDate ", dtFromDate)
        Else
            htParam.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            htParam.Add("@ToDate  ", dtToDate)
        Else
            htParam.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        htParam.Add("@RABill_No", rabill_id)
        htParam.Add("@Cont_No", Contno)
        htParam.Add("@Proj_No", intProject)
        htParam.Add("@Labour_No", intLabourId)
        htParam.Add("@WO_No", intWONO)
        htParam.Add("@TreeId", treeId)
        htParam.Add("@Revision", intWORevNo)
        htParam.Add("@ExecBy", intExecutedById)
        Dim dsRABillDetails As New DataSet
        dsRABillDetails = objSQLHelper.GetMultipleResultSets(strSPGetRABillDetails, htParam)
        Dim dvRABillDetails As DataSet
        ' Only Tables(0) is paged, so any further result sets are dropped. If the procedure
        ' returns no table at all, this index throws. FilterDataPageWise receives pageIndex and
        ' intPageSize as given, and its DataSet is returned unchanged.
        dvRABillDetails = objSQLHelper.FilterDataPageWise(dsRABillDetails.Tables(0), pageIndex, intPageSize)
        Return dvRABillDetails

    End Function
    ''' <summary>
    ''' Browse query on sp_web_RABillBrowse with the filters and a GUID value. The three Sum methods
    ''' further down send the identical key set to sp_web_RABillBrowseSum, so the page and its
    ''' totals follow the same filters only as long as both key lists stay in step.
    ''' </summary>
    Public Function GetRABillBrowse(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal rabill_id As Integer, ByVal Contno As Integer, ByVal intProject As Integer, _
           ByVal intLabourId As Integer, ByVal intWONO As Integer, ByVal treeId As String, ByVal intApproval As Integer, ByVal intWORevNo As Integer, ByVal intExecutedById As Integer, ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim strSPGetRABill As String = "sp_web_RABillBrowse"
        Dim htParam As Dictionary(Of String, Object)
        htParam = New Dictionary(Of String, Object)
        ' Null or empty dates pass through unchanged, and any other text is converted with the
        ' current culture.
        If dtFromDate = Nothing Then
            htParam.Add("@FromDate ", dtFromDate)
        Else
            htParam.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            htParam.Add("@ToDate  ", dtToDate)
        Else
            htParam.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        ' The keys follow sp_web_RABillBrowse's spelling (@rabill_id, @Contno, @project_id,
        ' @Executed_by), which is also the spelling used by the Sum methods and the non-labour
        ' report exports.
        htParam.Add("@rabill_id", rabill_id)
        htParam.Add("@Contno", Contno)
        htParam.Add("@project_id", intProject)
        htParam.Add("@labour_no", intLabourId)
        htParam.Add("@WO_No", intWONO)
        htParam.Add("@treeId", treeId)
        htParam.Add("@Is_Approved", intApproval)
        htParam.Add("@Revision", intWORevNo)
        htParam.Add("@Executed_by", intExecutedById)
        htParam.Add("@GUID", GUID)
        Dim dsRABILLBrowse As New DataSet
        Dim dvRABILLBrowse As DataSet
        dsRABILLBrowse = objSQLHelper.GetMultipleResultSets(strSPGetRABill, htParam)
        ' The procedure returns every matching row, and FilterDataPageWise takes the requested
        ' page from the first table, as in GetRABillBrowse_RADetail.
        dvRABILLBrowse = objSQLHelper.FilterDataPageWise(dsRABILLBrowse.Tables(0), pageIndex, intPageSize)
        Return dvRABILLBrowse
    End Function
    ''' <summary>
    ''' Calls a procedure in the database named by Catalog.Purchase. The ".." form is a SQL Server
    ''' three-part name with the schema left empty, so the procedure resolves in that database's
    ''' default schema.
    ''' </summary>
    Public Function GetWORevisionNo(ByVal intProjId As Integer, ByVal intWONo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@ProjectId", intProjId)
        htParam.Add("@WONO", intWONo)
        ' Returns the single table for one project and work order pair. Neither value is checked
        ' here.
        Dim dtWORevDetails As DataTable = objSQLHelper.GetSingleTableResultSet(Catalog.Purchase & "..SP_Web_GetWORevisionNo", htParam)
        Return dtWORevDetails
    End Function
    ''' <summary>
    ''' Uses the same cross-database form against Catalog.Contracting and returns the bills of one
    ''' work order as a single table.
    ''' </summary>
    Public Function GetRABills(ByVal intWONo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WONO", intWONo)
        Dim dtGetRABill As DataTable = objSQLHelper.GetSingleTableResultSet(Catalog.Contracting & "..sp_web_GetRABills", htParam)
        Return dtGetRABill
    End Function
    ''' <summary>
    ''' Deletes a bill inside one transaction. When IsBudgetCheckApplicable is True, it also hands
    ''' budget reversals to the caller's delConsumeBudget delegate before deciding whether to
    ''' commit. Voucher ids and their per-budget-head amounts are read first, then the delete runs.
    ''' After that, debit-note lines, credit-note lines and the caller's extra amounts go to the
    ''' delegate in that order, and each later batch is sent only if the earlier one returned True.
    ''' The BaseResponse's IsSuccess reflects commit versus rollback, and ClientMessage carries the
    ''' failure text.
    ''' </summary>
    Function rabillDelete(ByVal RA_BillNo As Integer, ByVal UserName As String, ByVal comp_name As String, ByVal BudgetHeadIds As String, ByVal BudgetAmounts As String, ByVal delConsumeBudget As delConsumeBudgetMultiple, Optional ByVal IsBudgetCheckApplicable As Boolean = False) As BaseResponse
        Dim objSQLHelper As New SQLHelper()

        ' Receives the delete procedure's return value; anything above zero counts as a deleted
        ' bill.
        Dim result As Integer = 0
        '--START----------call store procedure------------------------------'
        Dim Txn As SqlConnection
        ' Opening the connection and beginning the transaction happen before Try, so a failure
        ' here reaches the caller as an exception instead of a BaseResponse. Every helper call
        ' below uses the (Txn, trns, ...) overloads, so all of them join this transaction.
        Txn = New SqlConnection(SQLHelper.strConnectionString)
        If Txn.State = ConnectionState.Closed Then Txn.Open()
        Dim trns As SqlTransaction
        trns = Txn.BeginTransaction
        Dim blResp As New BaseResponse
        Dim incremnetProgress = 0
        Try
            Dim CVIds As String = ""
            Dim cnt As Integer = 0
            Dim ackeys As New List(Of String)
            Dim dtRetData As New DataTable
            Dim BudgetDT As New DataTable
            'If Delete Rabill ,First Recovery the Budget which are amounts are used as debit no entry 
            If IsBudgetCheckApplicable Then
                ' Both budget lookups run before SP_RABill_Delete on the same transaction, so they
                ' read the bill's voucher links as they stand before the delete.
                Dim htBudgetParamDel = New Dictionary(Of String, Object)
                htBudgetParamDel.Add("@RA_BillNo", RA_BillNo)
                ' Returns the contractor voucher ids tied to the bill, one per row in column
                ' CV_Id.
                dtRetData = objSQLHelper.GetSingleTableResultSet(Txn, trns, "SP_Web_GetCVIdsOnRABillNo", htBudgetParamDel)
                If Not IsNothing(dtRetData) And dtRetData.Rows.Count > 0 Then
                    ' Builds a comma list of voucher ids; for example, rows 12 and 15 give
                    ' "12,15,", and the trailing comma is cut below to "12,15". Convert.ToString
                    ' turns a DBNull id into an empty entry between the commas.
                    For cnt = 0 To dtRetData.Rows.Count - 1
                        CVIds += Convert.ToString(dtRetData.Rows(cnt)("CV_Id")) & ","
                    Next
                End If
                ' The guard matters: with no rows CVIds stays empty, LastIndexOf returns -1, and
                ' Remove(-1) would throw ArgumentOutOfRangeException.
                If CVIds.Length > 0 Then
                    CVIds = CVIds.Remove(CVIds.LastIndexOf(","))
                End If
                htBudgetParamDel = New Dictionary(Of String, Object)
                htBudgetParamDel.Add("@CVIds", CVIds)
                ' Even an empty CVIds reaches sp_Web_GetWBIDwise_Amount. Its rows carry
                ' CVoucher_Type, CVoucher_Id, WB_Id and Amount and drive all recovery below.
                BudgetDT = objSQLHelper.GetSingleTableResultSet(Txn, trns, "sp_Web_GetWBIDwise_Amount", htBudgetParamDel)
            End If

            Dim htparam As New Dictionary(Of String, Object)
            Dim ackey As New List(Of String)
            htparam = New Dictionary(Of String, Object)
            htparam.Add("@Bill_Id", RA_BillNo)
            htparam.Add("@UserName", UserName)
            ' The helper's return value decides the path. Zero or less skips all budget work and
            ' rolls back.
            result = objSQLHelper.ExecuteStoredProcedure(Txn, trns, "SP_RABill_Delete", htparam)

            If result > 0 Then
                ' Starts False and becomes True only through a successful delegate call or a batch
                ' that has nothing to send.
                Dim isBudgetRecoverySuccess As Boolean = False
                Dim ConsumeUsedRecoveryObj As New List(Of BudgetConsumeRecovery)
                If IsBudgetCheckApplicable Then
                    '----code for consume budget Multiple---'
                    If Not IsNothing(BudgetDT) And BudgetDT.Rows.Count > 0 Then
                        'SELECT BudgetDT WHERE AMOUNT OF DEBIT NOTE AND CREDIT NOTE FOR RECOVERY
                        'DEBIT CREDIT NOTE+++++++++++++++++++++++++++++++++++++++++++++++++++
                        Dim dcAmountList = (From retVal In BudgetDT.AsEnumerable() _
                                   Select CVoucher_Type = retVal.Field(Of Int16)("CVoucher_Type"), _
                                   CVoucher_Id = retVal.Field(Of Int32)("CVoucher_Id"), _
                                   WB_Id = retVal.Field(Of Int32)("WB_Id"), _
                                   Amount = Math.Round(retVal.Field(Of Decimal)("Amount")) _
                                   Where CVoucher_Type = 1).ToList()
                        ' Type 1 rows are the debit notes. Field(Of Int16), Field(Of Int32) and
                        ' Field(Of Decimal) need exactly those column types and non-null values;
                        ' otherwise the cast throws and the whole delete rolls back. Math.Round on
                        ' a Decimal rounds half to even, so 1250.50 becomes 1250 and 1251.50
                        ' becomes 1252.
                        If dcAmountList.Count > 0 Then
                            '-- Next Step extract records which has amount not zero or not available in WB_Id Not in Balance Table---'
                            For Each dc In dcAmountList
                                ' One recovery line per debit-note row, not per budget head: rows
                                ' that share a WB_Id are sent as separate lines, each pointing at
                                ' its own voucher through Ref_Type Contractor and Ref_Id.
                                Dim ConsumeRecovery As New BudgetConsumeRecovery
                                ConsumeRecovery.TaskNo = 0
                                ConsumeRecovery.Ref_Type = BudgetRefType.Contractor
                                ConsumeRecovery.Ref_Id = Convert.ToInt32(dc.CVoucher_Id)
                                ConsumeRecovery.Remark = "Budget Recovered (Debit Note) Reference to Contractor Voucher Id:" & Convert.ToInt32(dc.CVoucher_Id)
                                ConsumeRecovery.CompName = comp_name
                                ConsumeRecovery.UserName = UserName
                                ConsumeRecovery.WB_Id = Convert.ToInt32(dc.WB_Id)
                                ' Debit amounts are negated for recovery; for example, a rounded
                                ' 1250 is sent as -1250. RABill_Insert sends the same kind of row
                                ' with a positive sign when it consumes budget, so the two methods
                                ' mirror each other for debit notes.
                                ConsumeRecovery.Amount = Convert.ToDecimal(dc.Amount) * -1

                                ConsumeUsedRecoveryObj.Add(ConsumeRecovery)
                            Next
                            ' The delegate receives only the list, not Txn or trns. A
                            ' BudgetException is rethrown as a plain Exception carrying its
                            ' trimmed ClientMessage, and any other failure is rethrown with its
                            ' trimmed message. Both reach the outer Catch, which rolls back and
                            ' copies that text into ClientMessage.
                            Try
                                isBudgetRecoverySuccess = delConsumeBudget(ConsumeUsedRecoveryObj)
                            Catch ex As BudgetException
                                Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                            Catch ex As Exception
                                Throw New Exception(ex.Message.Trim())
                            End Try
                        Else
                            ' No debit rows means nothing of that kind to recover, so the flag is
                            ' set True to let the credit and extra-amount batches run.
                            isBudgetRecoverySuccess = True
                        End If
                        Dim dnCrAmountList = (From retVal In BudgetDT.AsEnumerable() _
                                  Select CVoucher_Type = retVal.Field(Of Int16)("CVoucher_Type"), _
                                  CVoucher_Id = retVal.Field(Of Int32)("CVoucher_Id"), _
                                  WB_Id = retVal.Field(Of Int32)("WB_Id"), _
                                  Amount = Math.Round(retVal.Field(Of Decimal)("Amount")) _
                                  Where CVoucher_Type = 2).ToList()
                        ' Type 2 rows are credit notes, and their rounded amounts go out with
                        ' their own sign, the reverse of the debit handling. With no type 2 rows
                        ' this block is skipped and the flag keeps the debit result.
                        If dnCrAmountList.Count > 0 Then
                            '-- Next Step extract records which has amount not zero or not available in WB_Id Not in Balance Table---'
                            ConsumeUsedRecoveryObj = New List(Of BudgetConsumeRecovery)
                            ' The list was replaced just before this loop, so debit lines already
                            ' sent are not sent again.
                            For Each dnCr In dnCrAmountList
                                Dim ConsumeUsedRecovery As New BudgetConsumeRecovery
                                ConsumeUsedRecovery.TaskNo = 0
                                ConsumeUsedRecovery.Ref_Type = BudgetRefType.Contractor
                                ConsumeUsedRecovery.Ref_Id = Convert.ToInt32(dnCr.CVoucher_Id)
                                ConsumeUsedRecovery.Remark = "Budget Recovered (Credit Note) Reference to Contractor Voucher Id:" & Convert.ToInt32(dnCr.CVoucher_Id)
                                ConsumeUsedRecovery.CompName = comp_name
                                ConsumeUsedRecovery.UserName = UserName
                                ConsumeUsedRecovery.WB_Id = Convert.ToInt32(dnCr.WB_Id)
                                ConsumeUsedRecovery.Amount = Convert.ToDecimal(dnCr.Amount)

                                ConsumeUsedRecoveryObj.Add(ConsumeUsedRecovery)
                            Next
                            ' Skipped when the debit batch returned False; the flag then stays
                            ' False and the transaction rolls back below.
                            If isBudgetRecoverySuccess Then
                            Try
                                isBudgetRecoverySuccess = delConsumeBudget(ConsumeUsedRecoveryObj)
                            Catch ex As BudgetException
                                Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                            Catch ex As Exception
                                Throw New Exception(ex.Message.Trim())
                            End Try
                            End If
                        End If
                        'ONLY EXTRA AMOUNT BILL IDS CHECKED HERE FOR RECOVERY 
                        If Convert.ToString(BudgetHeadIds).Trim().Length > 0 Then
                            ' Extra amounts come from the caller as two comma lists paired by
                            ' position. For example, BudgetHeadIds "7,9" with BudgetAmounts
                            ' "500,250.5" gives WB_Id 7 at -500 and WB_Id 9 at -250.5, both
                            ' referenced to this bill with BudgetRefType.RABill. A shorter amount
                            ' list makes strBudgetAmounts(cntr) throw, and non-numeric text fails
                            ' in Convert.ToInt32 or CDbl; either way the outer Catch rolls back.
                            ' The block sits inside the branch for a non-empty BudgetDT, so it
                            ' runs only when voucher budget rows were found.
                            Dim cntr As Integer = 0
                            Dim strBudgetAmounts() As String = Convert.ToString(BudgetAmounts).Split(",")
                            ConsumeUsedRecoveryObj = New List(Of BudgetConsumeRecovery)
                            For Each BudgetHeadId As String In Convert.ToString(BudgetHeadIds).Split(",")
                                Dim ConsumeUsedRecovery As New BudgetConsumeRecovery
                                ConsumeUsedRecovery.TaskNo = 0
                                ConsumeUsedRecovery.Ref_Type = BudgetRefType.RABill
                                ConsumeUsedRecovery.Ref_Id = RA_BillNo
                                ConsumeUsedRecovery.Remark = "Budget Recovered (Extra Amount) Reference to RA Bill Id:" & RA_BillNo
                                ConsumeUsedRecovery.UserName = UserName
                                ConsumeUsedRecovery.CompName = comp_name
                                ConsumeUsedRecovery.WB_Id = Convert.ToInt32(BudgetHeadId)
                                ' CDbl parses with the current culture, so the amounts must use
                                ' its decimal separator; each value is negated before it is sent.
                                ConsumeUsedRecovery.Amount = CDbl(strBudgetAmounts(cntr)) * -1
                                cntr = cntr + 1
                                ConsumeUsedRecoveryObj.Add(ConsumeUsedRecovery)
                            Next
                            ' As with the credit batch, the extra amounts are sent only if every
                            ' earlier delegate call in this method returned True.
                            If isBudgetRecoverySuccess Then
                            Try
                                isBudgetRecoverySuccess = delConsumeBudget(ConsumeUsedRecoveryObj)
                            Catch ex As BudgetException
                                Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                            Catch ex As Exception
                                Throw New Exception(ex.Message.Trim())
                            End Try
                            End If
                        End If


                        ' The commit depends only on the final flag value. Because each later
                        ' batch runs only after a True, a False from any delegate call ends here
                        ' in a rollback with the fixed message.
                        If isBudgetRecoverySuccess Then
                            blResp.IsSuccess = True
                            trns.Commit()
                        Else
                            blResp.IsSuccess = False
                            blResp.ClientMessage = "Issue while Budget Recovery"
                            trns.Rollback()
                        End If
                    Else
                        ' The budget check is on, but the bill had no voucher budget rows, so
                        ' there is nothing to recover and the delete is committed.
                        blResp.IsSuccess = True
                        trns.Commit()
                    End If
                    '----- consume budget end----'
                Else
                    ' The budget check is off, so the delete alone decides the outcome.
                    blResp.IsSuccess = True
                    trns.Commit()
                End If

            Else
                ' Reached when SP_RABill_Delete reports zero or fewer rows. The message text is
                ' the same one used for a budget failure, so callers cannot tell the two cases
                ' apart by text.
                blResp.IsSuccess = False
                blResp.ClientMessage = "Issue while Budget Recovery"
                trns.Rollback()
            End If


        Catch ex As Exception

            ' Any exception inside Try ends up here, including those rethrown from the delegate
            ' calls. The transaction is rolled back and the exception text becomes ClientMessage,
            ' so callers get a response object instead of an exception.
            blResp.IsSuccess = False
            blResp.ClientMessage = ex.Message().ToString()
            trns.Rollback()
        Finally
            ' Runs on every path and releases the connection and the transaction object after the
            ' commit or rollback above.
            Txn.Close()
            Txn.Dispose()
            trns.Dispose()
        End Try
        Return blResp
    End Function
    ''' <summary>
    ''' Overload without a transaction: it only runs SP_RABill_Delete and returns the helper's
    ''' count, and no budget lines are sent from here.
    ''' </summary>
    Public Function rabillDelete(ByVal RA_BillNo As Integer, ByVal UserName As String) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim ackeys As New List(Of String)
        Dim result As Integer
        Dim htparam As New Dictionary(Of String, Object)
        htparam.Add("@Bill_Id", RA_BillNo)
        htparam.Add("@UserName", UserName)
        result = objSQLHelper.ExecuteStoredProcedure("SP_RABill_Delete", htparam)
        Return result
    End Function

    ''' <summary>
    ''' Updates the contractor bill number and the two dates of an existing bill. Both date strings
    ''' go through Convert.ToDateTime, so a null string is sent as DateTime.MinValue, while empty or
    ''' unreadable text throws FormatException before the procedure is called.
    ''' </summary>
    Function rabillUpdate(ByVal RA_BillNo As Integer, ByVal ContBillNo As String, ByVal RabillDate As String, ByVal RabillDueDate As String) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim ackeys As New List(Of String)
        Dim result As Integer
        Dim htparam As New Dictionary(Of String, Object)
        htparam.Add("@RA_BillNo", RA_BillNo)
        htparam.Add("@Bill_no", ContBillNo)
        htparam.Add("@Date", Convert.ToDateTime(RabillDate))
        htparam.Add("@Due_Date", Convert.ToDateTime(RabillDueDate))
        ' Returns the helper's count unchanged; zero is not treated as an error here.
        result = objSQLHelper.ExecuteStoredProcedure("Sp_Web_Rabills_Update", htparam)
        Return result
    End Function
    ''' <summary>
    ''' Reads the PF/ESI breakdown of one bill from the database named by Catalog.Contracting, using
    ''' the same ".." default-schema form as GetRABills.
    ''' </summary>
    Function ShowLabourwiseDetails(ByVal RA_BillNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim ackeys As New List(Of String)
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@rabill_Id", RA_BillNo)
        Dim dtLabourwiseDetail As DataTable = objSQLHelper.GetSingleTableResultSet(Catalog.Contracting & "..SP_Web_GetRABillPFESI", htParam)
        Return dtLabourwiseDetail
    End Function
    ''' <summary>
    ''' Returns the executed-by choices for a work order, scoped by GUID, as the procedure's single
    ''' table.
    ''' </summary>
    Public Function GetExecutedByList(ByVal intWONo As Integer, GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WO_NO", intWONo)
        htParam.Add("@GUID", GUID)
        Dim dtExecutedByList As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetExecutedByList", htParam)
        Return dtExecutedByList
    End Function
    ''' <summary>
    ''' Returns all result sets of SP_Web_GetCompletionListInRABill. Callers index the tables
    ''' themselves, so the order in which the procedure returns them is part of what they rely on.
    ''' </summary>
    Function GetCompletionListInRABill(ByVal Tree_Id As String, ByVal WOTYPE As Integer, ByVal Executed_by As Integer, ByVal Wo_No As Integer, GUID As Integer, State_Id As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@Tree_Id", Tree_Id)
        htParam.Add("@WOTYPE", WOTYPE)
        htParam.Add("@Executed_by", Executed_by)
        htParam.Add("@Wo_No", Wo_No)
        htParam.Add("@GUID", GUID)
        htParam.Add("@State_Id", State_Id)
        Dim dtGetCompletionListInRABill As DataSet = objSQLHelper.GetMultipleResultSets("SP_Web_GetCompletionListInRABill", htParam)
        Return dtGetCompletionListInRABill
    End Function
    ''' <summary>
    ''' Returns the earlier quantities for one work-order detail and PS_Id pair as a single table.
    ''' </summary>
    Public Function GetPrevQty_WorkCompletion(ByVal WODetail_Id As Integer, ByVal PS_Id As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WODetail_Id", WODetail_Id)
        htParam.Add("@PS_Id", PS_Id)
        Dim dtGetPrevQty_WorkCompletion As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetPrevQty_WorkCompletion", htParam)
        Return dtGetPrevQty_WorkCompletion
    End Function
    ''' <summary>
    ''' Material figures for one work completion. The user_name and comp_name pair sent here is also
    ''' sent by the other material readers, by RABill_mat_Delete, and by the material update that
    ''' RABill_Insert runs for a new bill; on this side, that pair is the only thing connecting
    ''' these calls.
    ''' </summary>
    Function GetMatAmount(ByVal WC_Id As Integer, ByVal user_name As String, ByVal comp_name As String) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WC_Id", WC_Id)
        htParam.Add("@user_name", user_name)
        htParam.Add("@comp_name", comp_name)
        Dim dtGetMatAmount As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetMatAmount", htParam)
        Return dtGetMatAmount
    End Function

    ''' <summary>
    ''' cvoucher_Type is passed through unchanged. Elsewhere in this class, type 1 rows are labelled
    ''' DN- and type 2 rows CN-.
    ''' </summary>
    Public Function GetDebitAmountForWO(ByVal wo_no As Integer, ByVal WoType As Integer, ByVal executed_by As Integer, ByVal cvoucher_Type As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        htParam.Add("@WoType", WoType)
        htParam.Add("@executed_by", executed_by)
        htParam.Add("@cvoucher_Type", cvoucher_Type)
        Dim dtGetDebitAmountForWO As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetDebitAmountForWO", htParam)
        Return dtGetDebitAmountForWO
    End Function
    ''' <summary>
    ''' Material rate and quantity details for the user and company pair, returned as a single
    ''' table.
    ''' </summary>
    Function GetRABillMatRateQtyDetails(ByVal user_name As String, ByVal comp_name As String) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@user_name", user_name)
        htParam.Add("@comp_name", comp_name)
        Dim dtGetRABillMatRateQtyDetails As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetRABillMatRateQtyDetails", htParam)
        Return dtGetRABillMatRateQtyDetails
    End Function
    ''' <summary>
    ''' Material service-tax amounts for the user and company pair.
    ''' </summary>
    Function GetMatSTaxAmount(ByVal user_name As String, ByVal comp_name As String) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@user_name", user_name)
        htParam.Add("@comp_name", comp_name)
        Dim dtGetMatSTaxAmount As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetMatSTaxAmount", htParam)
        Return dtGetMatSTaxAmount
    End Function
    ''' <summary>
    ''' Material service-tax recovery amounts for the user and company pair.
    ''' </summary>
    Function GetMatSTaxRecAmount(ByVal user_name As String, ByVal comp_name As String) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@user_name", user_name)
        htParam.Add("@comp_name", comp_name)
        Dim dtGetMatSTaxRecAmount As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetMatSTaxRecAmount", htParam)
        Return dtGetMatSTaxRecAmount
    End Function
    ''' <summary>
    ''' Material credit amounts for the user and company pair.
    ''' </summary>
    Function GetMatCrAmount(ByVal user_name As String, ByVal comp_name As String) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@user_name", user_name)
        htParam.Add("@comp_name", comp_name)
        Dim dtGetMatCrAmount As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetMatCrAmount", htParam)
        Return dtGetMatCrAmount
    End Function
    ''' <summary>
    ''' Material amount, rate and quantity for one work completion, scoped by the same user and
    ''' company pair.
    ''' </summary>
    Function GetMatCAmtRateQty(ByVal WC_Id As Integer, ByVal user_name As String, ByVal comp_name As String) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WC_Id", WC_Id)
        htParam.Add("@user_name", user_name)
        htParam.Add("@comp_name", comp_name)
        Dim dtGetMatCAmtRateQty As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetMatCAmtRateQty", htParam)
        Return dtGetMatCAmtRateQty
    End Function
    ''' <summary>
    ''' Runs SP_Web_RABill_mat_Delete for a user and company pair and returns the helper's count;
    ''' there is no transaction of its own.
    ''' </summary>
    Function RABill_mat_Delete(ByVal user_name As String, ByVal comp_name As String) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        Dim result As Integer
        htParam.Add("@user_name", user_name)
        htParam.Add("@comp_name", comp_name)
        result = objSQLHelper.ExecuteStoredProcedure("SP_Web_RABill_mat_Delete", htParam)
        Return result
    End Function
    ''' <summary>
    ''' Work-order amount for one work order, returned as the procedure's table.
    ''' </summary>
    Function GetWOAmount(ByVal wo_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        Dim dtGetWOAmount As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetWOAmount", htParam)
        Return dtGetWOAmount
    End Function
    ''' <summary>
    ''' Work-order amounts split by account for one work order.
    ''' </summary>
    Function GetWOAcctAmountPerDetails(ByVal wo_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        Dim dtGetWOAcctAmountPerDetails As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetWOAcctAmountPerDetails", htParam)
        Return dtGetWOAcctAmountPerDetails
    End Function
    ''' <summary>
    ''' TDS account details for one account number.
    ''' </summary>
    Function GetTDSAccountDetails(ByVal account_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@account_no", account_no)
        Dim dtGetTDSAccountDetails As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetTDSAccountDetails", htParam)
        Return dtGetTDSAccountDetails
    End Function
    ''' <summary>
    ''' Works-contract tax percentage for an account and company pair.
    ''' </summary>
    Function GetWCTPercent(ByVal account_no As Integer, ByVal Company_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@account_no", account_no)
        htParam.Add("@Company_no", Company_no)
        Dim dtGetWCTPercent As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetWCTPercent", htParam)
        Return dtGetWCTPercent
    End Function
    ''' <summary>
    ''' Labour amount for one work order.
    ''' </summary>
    Function GetWOLabAMT(ByVal wo_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        Dim dtGetWOLabAMT As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetWOLabAMT", htParam)
        Return dtGetWOLabAMT
    End Function
    ''' <summary>
    ''' Material amount for one work order; despite the similar name, this is not GetMatAmount,
    ''' which takes a work completion and a user pair.
    ''' </summary>
    Function GetMatAMT(ByVal wo_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        Dim dtGetMatAMT As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetMatAMT", htParam)
        Return dtGetMatAMT
    End Function
    ''' <summary>
    ''' Configuration rows for one project.
    ''' </summary>
    Function GetConfiguraton(ByVal project_id As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@project_id", project_id)
        Dim dtGetConfiguraton As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetConfiguraton", htParam)
        Return dtGetConfiguraton
    End Function
    ''' <summary>
    ''' Service percentage for a work order, scoped by GUID.
    ''' </summary>
    Function GetServicePercentage(ByVal wo_no As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        htParam.Add("@GUID", GUID)
        Dim dtGetServicePercentage As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetServicePercentage", htParam)
        Return dtGetServicePercentage
    End Function
    ''' <summary>
    ''' Work-order type for one work order.
    ''' </summary>
    Function GetWOTypeForWorkOrder(ByVal wo_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        Dim dtWOTypeForWorkOrder As DataTable = objSQLHelper.GetSingleTableResultSet("SP_web_GetWOTypeForWorkOrder", htParam)
        Return dtWOTypeForWorkOrder
    End Function
    ''' <summary>
    ''' Maximum retention figure for one work order.
    ''' </summary>
    Function GetMaxRetensionForWorkOrder(ByVal wo_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@wo_no", wo_no)
        Dim dtMaxRetension As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetMaxRetensionForWorkOrder", htParam)
        Return dtMaxRetension
    End Function
    ''' <summary>
    ''' Creates a bill and everything attached to it inside one transaction: the header via
    ''' SP_RABill_Insert, the link and split of contractor vouchers across work-completion lines,
    ''' the work-completion and material updates, the PF/ESI rows, and optionally budget validation
    ''' and consumption through the caller's delegates. arrList is positional and must hold at least
    ''' 49 entries: 0 to 43 and 48 feed the header, 44 and 45 hold the extra budget head ids and
    ''' amounts, 46 the voucher id argument, and 47 the GUID. Returns "SrNo;BillId" after a commit
    ''' and "Fail;" plus a message after a rollback.
    ''' </summary>
    Function RABill_Insert(ByVal arrList As ArrayList, ByVal UserName As String, ByVal comp_name As String, ByVal objRABillWorkCompletion As RABillWorkCompletionHeader, ByVal ObjRABillPFESIHeader As RABillPFESIHeader, Optional ByVal delValidateBudget As delValidateBudgetMultiple = Nothing, Optional ByVal delConsumeBudget As delConsumeBudgetMultiple = Nothing, Optional ByVal IsBudgetCheckApplicable As Boolean = False) As String
        Dim RABill_Details As String = ""
        Dim objSQLHelper As New SQLHelper()
        Dim trns As SqlTransaction
        ' Opening the connection and BeginTransaction sit outside Try, so a connection failure
        ' reaches the caller as an exception instead of a "Fail;" string.
        Dim ConnTxn As New SqlConnection(SQLHelper.strConnectionString)
        If ConnTxn.State = ConnectionState.Closed Then ConnTxn.Open()
        trns = ConnTxn.BeginTransaction
        Try
            Dim cnt As Integer = 0
            Dim ackeys As New List(Of String)
            Dim htInsert As Dictionary(Of String, Object)
            Dim cn As Integer = 0
            Dim cnwc As Integer = 0
            Dim cn1 As Integer = 0
            Dim IsPresent As Boolean
            htInsert = New Dictionary(Of String, Object)
            ' Header values are taken by position with no type checks here; a wrong order in the
            ' caller's ArrayList silently sends a value under the wrong parameter.
            htInsert.Add("@date", arrList(0))
            htInsert.Add("@TotAmt", arrList(1))
            htInsert.Add("@RetAmt", arrList(2))
            htInsert.Add("@projno", arrList(3))
            htInsert.Add("@contno", arrList(4))
            htInsert.Add("@WONO", arrList(5))
            htInsert.Add("@Others", arrList(6))
            htInsert.Add("@Remark", arrList(7))
            htInsert.Add("@CrAmt", arrList(8))
            htInsert.Add("@DrAmt", arrList(9))
            htInsert.Add("@AdvRec", arrList(10))
            htInsert.Add("@WTCAmt", arrList(11))
            htInsert.Add("@STaxAmt", arrList(12))
            htInsert.Add("@TDSAmt", arrList(13))
            htInsert.Add("@MatAmt", arrList(14))
            htInsert.Add("@ExecBy", arrList(15))
            htInsert.Add("@MBillAmt", arrList(16))
            htInsert.Add("@ServiceFrom", arrList(17))
            htInsert.Add("@ServiceTo", arrList(18))
            htInsert.Add("@UserNm", arrList(19))
            htInsert.Add("@STRecvrAmt", arrList(20))
            htInsert.Add("@STRecvrPer", arrList(21))
            htInsert.Add("@STSchemeId", arrList(22))
            htInsert.Add("@WCTPer", arrList(23))
            htInsert.Add("@WCTOnPer", arrList(24))
            htInsert.Add("@WCTTDSAmt", arrList(25))
            htInsert.Add("@RABillTypeId", arrList(26))
            ' @RABill_SrNo and @Bill_Id start at 0 and are listed in ackeys, so their values are
            ' read back from htInsert after the call. If no value comes back, BillId stays 0 and
            ' nothing below runs.
            htInsert.Add("@RABill_SrNo", 0)
            htInsert.Add("@Bill_Id", 0)
            htInsert.Add("@Site_Inward_Date", arrList(27))
            htInsert.Add("@Office_Inward_Date", arrList(28))
            htInsert.Add("@ContBill_Date", arrList(29))
            htInsert.Add("@ContBill_no", arrList(30))
            htInsert.Add("@Ref_no", arrList(31))
            htInsert.Add("@DRCRNote_PostType", arrList(32))
            htInsert.Add("@State_Id", arrList(33))
            htInsert.Add("@TDSAcNo", arrList(34))

            htInsert.Add("@PF_Empl_Amount", arrList(35))
            htInsert.Add("@PF_Empr_Amount", arrList(36))
            htInsert.Add("@ESI_Empl_Amount", arrList(37))
            htInsert.Add("@ESI_Empr_Amount", arrList(38))
            htInsert.Add("@Labour_Cess_OnPer", arrList(39))
            htInsert.Add("@Labour_Cess_Per", arrList(40))
            htInsert.Add("@Labour_Cess_Amount", arrList(41))
            htInsert.Add("@Insurance_Per", arrList(42))
            htInsert.Add("@Insurance_Amount", arrList(43))
            ' Index 48 is taken out of order; 44 to 47 are used further down.
            htInsert.Add("@Due_Date", arrList(48))
            ackeys.Add("@RABill_SrNo")
            ackeys.Add("@Bill_Id")
            cnt = objSQLHelper.ExecuteStoredProcedure(ConnTxn, trns, "SP_RABill_Insert", htInsert, ackeys)
            ' The output goes through ToString and then Convert.ToInt32, so a DBNull output
            ' becomes an empty string, throws FormatException and ends in a rollback.
            Dim BillId As Integer = Convert.ToInt32(htInsert("@Bill_Id").ToString())
            ' Both the procedure's count and the returned id must be positive. Otherwise the block
            ' is skipped, neither Commit nor Rollback is called, and the method returns the empty
            ' string it started with.
            If cnt > 0 And BillId > 0 Then
                ' For example, serial 17 and id 2045 give "17;2045". This value reaches the caller
                ' only if nothing below replaces it with a "Fail;" text.
                RABill_Details = htInsert("@RABill_SrNo").ToString() + ";" + htInsert("@Bill_Id").ToString()
                ' The list is used twice, first to seed the allocation rows and then to attach
                ' each line to the bill; a Nothing list throws at the first For Each and rolls
                ' everything back.
                Dim WorkCompleteList As List(Of RABillWorkCompletionDetails) = objRABillWorkCompletion.RABillWorkCompletionDetailsList


                htInsert = New Dictionary(Of String, Object)
                ' Fetches the contractor vouchers this bill settles, selected by GUID, work order
                ' and the voucher argument at index 46. Each row supplies CVoucher_Id,
                ' CVoucher_Type, CVoucher_No and Amount for the allocation below.
                htInsert.Add("@GUID", arrList(47))
                htInsert.Add("@WO_No", arrList(5))
                htInsert.Add("@CVoucher_Id", arrList(46))
                Dim dt As DataTable = objSQLHelper.GetSingleTableResultSet(ConnTxn, trns, "SP_Web_GetContVoucher", htInsert)
                Dim TotalAmt As Double = 0
                Dim RowIndex As Integer = 0
                ' Layout of dtCVDetails: columns 0 to 3 are fixed, so voucher columns begin at
                ' index 4 (StartCVDetail). Rows 0 and 1 are header rows holding each voucher
                ' column's label and voucher id, and work-completion rows start at index 2.
                ' StartCVCol serves only as the row count that must be exceeded for at least one
                ' work row to exist.
                Dim StartCVDetail As Integer = 4
                Dim StartCVCol As Integer = 2
                Dim dtCVDetails As New DataTable
                dtCVDetails.Columns.Add("WC_Id", GetType(Integer))
                dtCVDetails.Columns.Add("WODetailsId", GetType(Integer))
                dtCVDetails.Columns.Add("WCAmt", GetType(Double))
                dtCVDetails.Columns.Add("WCNetAmount", GetType(Double))

                'Select AMount
                'First Table
                Dim dr As DataRow
                ' The two header rows carry zeros in the fixed columns, and every sum below starts
                ' at row 2, so they never count as work lines.
                dr = dtCVDetails.NewRow()
                dr("WC_Id") = 0
                dr("WODetailsId") = 0
                dr("WCAmt") = 0
                dr("WCNetAmount") = 0

                dtCVDetails.Rows.Add(dr)
                dr = dtCVDetails.NewRow()
                dr("WC_Id") = 0
                dr("WODetailsId") = 0
                dr("WCAmt") = 0
                dr("WCNetAmount") = 0
                dtCVDetails.Rows.Add(dr)

                'For each WorkOrder Completion List
                For Each WorkComp As RABillWorkCompletionDetails In WorkCompleteList
                    ' Each work-completion line starts with its current amount as both gross
                    ' (WCAmt) and net (WCNetAmount). Net is recomputed after each voucher is
                    ' applied, while gross stays fixed.
                    dr = dtCVDetails.NewRow()
                    dr("WC_Id") = WorkComp.WC_Id
                    dr("WODetailsId") = WorkComp.WODetails_Id
                    dr("WCAmt") = WorkComp.CurrAmt
                    dr("WCNetAmount") = WorkComp.CurrAmt
                    dtCVDetails.Rows.Add(dr)

                Next

                ' Vouchers are applied one at a time in the order the procedure returns them, and
                ' each one reduces the net left for the next.
                For I As Integer = 0 To dt.Rows.Count - 1
                    ' RowIndex holds the voucher id, not a row position; ids of 0 or less are
                    ' skipped.
                    RowIndex = Convert.ToInt32(dt.Rows(I)("CVoucher_Id"))
                    If RowIndex > 0 Then
                        TotalAmt = 0
                        ' Sums the net still available across all work rows.
                        For J As Integer = 2 To dtCVDetails.Rows.Count - 1
                            TotalAmt = TotalAmt + Convert.ToDouble(dtCVDetails.Rows(J)("WCNetAmount"))
                        Next
                        ' If the remaining net cannot cover this voucher's absolute amount, the
                        ' whole loop exits. This voucher and every later one get no column and no
                        ' split, although the update loop below still links them to the bill.
                        If TotalAmt < Math.Abs(Convert.ToDouble(dt.Rows(I)("Amount"))) Then
                            Exit For
                        End If
                        IsPresent = False
                        ' Looks for an existing column with the same voucher id in header row 1.
                        ' For the first voucher there are no voucher columns yet, so this loop
                        ' does not execute; it matches only when the same CVoucher_Id appears
                        ' again in dt.
                        For J As Integer = StartCVDetail To dtCVDetails.Columns.Count - 1

                            If Val(Convert.ToString(dtCVDetails.Rows(1)(J))) = Val(Convert.ToString(dt.Rows(I)("CVoucher_Id"))) Then
                                ' Stores the raw Amount in the first work row. A credit note keeps
                                ' it there, while for a debit note the loop below overwrites that
                                ' cell and spreads the amount.
                                dtCVDetails.Rows(2)(J) = dt.Rows(I)("Amount")
                                IsPresent = True
                                Dim amnt As Double = Val(Convert.ToString(dtCVDetails.Rows(2)(J)))
                                ' Like tests the label in header row 0, which received "CN-" or
                                ' "DN-" plus the voucher number when the column was created.
                                If dtCVDetails.Rows(0)(J) Like "CN*" Then
                                    If dtCVDetails.Rows.Count > StartCVCol Then
                                        dtCVDetails.Rows(2)(J) = amnt
                                    End If
                                ElseIf dtCVDetails.Rows(0)(J) Like "DN*" Then
                                    ' Debit split, worked with an amount of -1500 over net amounts
                                    ' 1000 and 800. Row 2 cannot absorb 1500, so it gets -1000 and
                                    ' amnt becomes -500. Row 3 has 800 > 500, so it gets -500 and
                                    ' amnt becomes 0, which ends the loop. Rows after that keep an
                                    ' empty cell, which later reads as 0.
                                    For R As Integer = 2 To dtCVDetails.Rows.Count - 1
                                        If Math.Abs(amnt) <= 0 Then
                                            Exit For
                                        End If
                                        ' The test is strictly greater. A row whose net equals the
                                        ' remainder takes the else branch, gets its negated net,
                                        ' and leaves amnt at 0, which stops the next pass.
                                        If Val(Convert.ToString(dtCVDetails.Rows(R)("WCNetAmount"))) > Math.Abs(amnt) Then
                                            dtCVDetails.Rows(R)(J) = amnt
                                            amnt = 0
                                        Else
                                            dtCVDetails.Rows(R)(J) = -(Val(Convert.ToString(dtCVDetails.Rows(R)("WCNetAmount"))))
                                            amnt = amnt + Val(Convert.ToString(dtCVDetails.Rows(R)("WCNetAmount")))
                                        End If
                                    Next
                                End If
                            End If

                        Next
                        Dim CVVoucherNo As String = ""
                        If Not IsPresent Then
                            ' Type 1 is labelled DN- and type 2 CN-, followed by the voucher
                            ' number; the Like tests below branch on that prefix.
                            If Val(dt.Rows(I)("CVoucher_Type")) = 1 Then
                                CVVoucherNo = "DN-" & dt.Rows(I)("CVoucher_No")
                            ElseIf Val(dt.Rows(I)("CVoucher_Type")) = 2 Then
                                CVVoucherNo = "CN-" & dt.Rows(I)("CVoucher_No")
                            End If
                            ' The new column is typed String, so amounts are stored as text. Every
                            ' later read goes through Val(Convert.ToString(...)), which also turns
                            ' an empty cell into 0.
                            dtCVDetails.Columns.Add(CVVoucherNo, GetType(String))
                            Dim drAdd As DataRow = dtCVDetails.NewRow
                            ' The header cells record the label and the voucher id, so a repeat of
                            ' the same voucher later finds this column through row 1.
                            dtCVDetails.Rows(0)(dtCVDetails.Columns.Count - 1) = CVVoucherNo
                            dtCVDetails.Rows(1)(dtCVDetails.Columns.Count - 1) = Convert.ToInt32(dt.Rows(I)("CVoucher_Id"))
                            ' Convert.ToInt32 rounds half to even before storing; for example,
                            ' -1250.5 becomes -1250. A new column therefore splits a whole-number
                            ' amount, while the existing-column path above stores Amount as it
                            ' came.
                            dtCVDetails.Rows(2)(dtCVDetails.Columns.Count - 1) = Convert.ToInt32(dt.Rows(I)("Amount"))
                            Dim amnt As Double = Val(Convert.ToString(dtCVDetails.Rows(2)(dtCVDetails.Columns.Count - 1)))
                            If dtCVDetails.Rows(0)(dtCVDetails.Columns.Count - 1) Like "CN*" Then
                                If dtCVDetails.Rows.Count > StartCVCol Then
                                    dtCVDetails.Rows(2)(dtCVDetails.Columns.Count - 1) = amnt
                                End If

                            ElseIf dtCVDetails.Rows(0)(dtCVDetails.Columns.Count - 1) Like "DN*" Then
                                ' Same debit split as above, written into the newly added last
                                ' column.
                                For R As Integer = 2 To dtCVDetails.Rows.Count - 1
                                    If Math.Abs(amnt) <= 0 Then
                                        Exit For
                                    End If

                                    ' Here too a row whose net equals the remainder takes the else
                                    ' branch and brings amnt to 0.
                                    If Val(Convert.ToString(dtCVDetails.Rows(R)("WCNetAmount"))) > Math.Abs(amnt) Then
                                        dtCVDetails.Rows(R)(dtCVDetails.Columns.Count - 1) = amnt
                                        amnt = 0
                                    Else
                                        dtCVDetails.Rows(R)(dtCVDetails.Columns.Count - 1) = -(Val(Convert.ToString(dtCVDetails.Rows(R)("WCNetAmount"))))
                                        amnt = amnt + Val(Convert.ToString(dtCVDetails.Rows(R)("WCNetAmount")))
                                    End If
                                Next
                            End If

                        End If

                        'Total CVDetail Calc step
                        For K As Integer = 2 To dtCVDetails.Rows.Count - 1
                            ' Recomputes each work row's net as its gross plus all voucher cells.
                            ' For example, after the -1000/-500 split, rows of 1000 and 800 become
                            ' 0 and 300, so the next voucher's availability check sees 300.
                            Dim dVal As Double = Val(Convert.ToString(dtCVDetails.Rows(K)("WCAmt")))
                            For L As Integer = StartCVDetail To dtCVDetails.Columns.Count - 1
                                dVal = dVal + Val(Convert.ToString(dtCVDetails.Rows(K)(L)))
                            Next
                            dtCVDetails.Rows(K)("WCNetAmount") = dVal
                        Next
                    End If
                Next

                Dim IsExist As Boolean = False
                Dim ColumnIndex As Integer = 0
                Dim ColumnRow As Integer = 2
                'Update Code for ContVoucher based on Matching of CV_Id From the DataTable RowIndex Element
                For Dtr As Integer = 0 To dt.Rows.Count - 1
                    ' Second pass over every voucher row in dt, including those skipped above.
                    ' Each one receives the new bill id through SP_Web_ContVoucherUpdate, and
                    ' vouchers that got a column then have their per-row amounts written.
                    IsExist = False
                    htInsert = New Dictionary(Of String, Object)
                    htInsert.Add("@RABill_Id", BillId)
                    htInsert.Add("@CVoucher_Id", Val(Convert.ToString(dt.Rows(Dtr)("CVoucher_Id"))))
                    cnt = objSQLHelper.ExecuteStoredProcedure(ConnTxn, trns, "SP_Web_ContVoucherUpdate", htInsert)
                    ' Exit For leaves ColumnIndex on the matching column, which the detail writes
                    ' below rely on. Without a match, ColumnIndex ends one past the last column
                    ' and is not read.
                    For ColumnIndex = StartCVDetail To dtCVDetails.Columns.Count - 1
                        If Val(Convert.ToString(dtCVDetails.Rows(1)(ColumnIndex))) = Val(Convert.ToString(dt.Rows(Dtr)("CVoucher_Id"))) Then
                            IsExist = True
                            Exit For
                        End If
                    Next

                    If IsExist Then
                        htInsert = New Dictionary(Of String, Object)
                        htInsert.Add("@CV_Id", Val(Convert.ToString(dt.Rows(Dtr)("CVoucher_Id"))))
                        ' SP_Web_ContVoucherDelete runs for the voucher first. Its non-zero row
                        ' amounts are then written one at a time with SP_CVDetail_InsertUpdate,
                        ' each tagged with the work row's WC_Id and WODetailsId and with @Ref_Id
                        ' 0.
                        cnt = objSQLHelper.ExecuteStoredProcedure(ConnTxn, trns, "SP_Web_ContVoucherDelete", htInsert)
                        For ColumnRow = 2 To dtCVDetails.Rows.Count - 1

                            If Val(Convert.ToString(dtCVDetails.Rows(ColumnRow)(ColumnIndex))) <> 0 Then
                                htInsert = New Dictionary(Of String, Object)
                                htInsert.Add("@CV_Id", Val(Convert.ToString(dt.Rows(Dtr)("CVoucher_Id"))))
                                htInsert.Add("@WODetail_Id", Val(Convert.ToString(dtCVDetails.Rows(ColumnRow)("WODetailsId"))))
                                htInsert.Add("@Amount", Val(Convert.ToString(dtCVDetails.Rows(ColumnRow)(ColumnIndex))))
                                htInsert.Add("@Ref_Id", 0)
                                htInsert.Add("@WC_Id", Val(Convert.ToString(dtCVDetails.Rows(ColumnRow)("WC_Id"))))
                                cnt = objSQLHelper.ExecuteStoredProcedure(ConnTxn, trns, "SP_CVDetail_InsertUpdate", htInsert)
                            End If
                        Next
                    End If
                Next

                ' Attaches each work-completion line to the new bill. cnt and cnwc are overwritten
                ' on every pass, so after the loop they reflect only the last line.
                For Each WorkCompl As RABillWorkCompletionDetails In WorkCompleteList
                    htInsert = New Dictionary(Of String, Object)
                    ackeys = New List(Of String)
                    htInsert = New Dictionary(Of String, Object)
                    htInsert.Add("@WC_Id", WorkCompl.WC_Id)
                    htInsert.Add("@RABill_Id", BillId)
                    htInsert.Add("@UserName", WorkCompl.UserName)

                    'For Tax Amounts
                    If WorkCompl.TaxArray.Count <> 0 Then
                        ' A non-empty TaxArray must hold at least eight values, indexes 0 to 7;
                        ' fewer raises ArgumentOutOfRangeException and the whole insert rolls
                        ' back. An empty TaxArray sends no @TAmt keys at all.
                        htInsert.Add("@TAmt1", Convert.ToDouble(WorkCompl.TaxArray(0)))
                        htInsert.Add("@TAmt2", Convert.ToDouble(WorkCompl.TaxArray(1)))
                        htInsert.Add("@TAmt3", Convert.ToDouble(WorkCompl.TaxArray(2)))
                        htInsert.Add("@TAmt4", Convert.ToDouble(WorkCompl.TaxArray(3)))
                        htInsert.Add("@TAmt5", Convert.ToDouble(WorkCompl.TaxArray(4)))
                        htInsert.Add("@TAmt6", Convert.ToDouble(WorkCompl.TaxArray(5)))
                        htInsert.Add("@TAmt7", Convert.ToDouble(WorkCompl.TaxArray(6)))
                        htInsert.Add("@TAmt8", Convert.ToDouble(WorkCompl.TaxArray(7)))

                    End If
                    ackeys.Add("@WC_Id")

                    htInsert.Add("@Other_amt", WorkCompl.OtherAmt)
                    cnt = objSQLHelper.ExecuteStoredProcedure(ConnTxn, trns, "SP_WorkComp_RABILLUpdate", htInsert, ackeys)
                    ' @WC_Id is listed as an output key. Val of the returned value gives 0 when
                    ' nothing numeric comes back.
                    cnwc = Val(htInsert.Item("@WC_Id"))
                Next


                ' The material update depends on the last work-completion call returning a
                ' positive count and output id. With an empty WorkCompleteList, cnwc stays 0 and
                ' the update is skipped.
                If cnt > 0 And cnwc > 0 Then
                    htInsert = New Dictionary(Of String, Object)
                    ackeys = New List(Of String)
                    htInsert = New Dictionary(Of String, Object)
                    htInsert.Add("@RABill_Id", BillId)
                    htInsert.Add("@user_name", UserName)
                    htInsert.Add("@comp_name", comp_name)
                    ' ackeys is empty at this point, so nothing is read back; the count lands in
                    ' cn1 and nothing later tests it.
                    cn1 = objSQLHelper.ExecuteStoredProcedure(ConnTxn, trns, "SP_Web_RABILL_MatUpdate", htInsert, ackeys)
                End If
                htInsert = New Dictionary(Of String, Object)
                ackeys = New List(Of String)
                htInsert = New Dictionary(Of String, Object)

                ' The PF/ESI rows are inserted one per entry after their RABill_Id is set to the
                ' new bill id. The per-row count in cn is not checked, so a row the procedure does
                ' not insert does not stop the commit.
                Dim PFESIList As List(Of RABillPFESI) = ObjRABillPFESIHeader.RABillPFESIDetailsList

                For Each RABillPFESI As RABillPFESI In PFESIList
                    htInsert = New Dictionary(Of String, Object)
                    RABillPFESI.RABill_Id = BillId
                    htInsert.Add("@Emp_Id", RABillPFESI.Emp_Id)
                    htInsert.Add("@Attended_Days", RABillPFESI.Attended_Days)
                    htInsert.Add("@From_Date", RABillPFESI.From_Date)
                    htInsert.Add("@To_Date", RABillPFESI.To_Date)
                    htInsert.Add("@Rate", RABillPFESI.Rate)
                    htInsert.Add("@Labour_Amount", RABillPFESI.Labour_Amount)
                    htInsert.Add("@PF_Empl_Rate", RABillPFESI.PF_Empl_Rate)
                    htInsert.Add("@PF_Empl_Amount", RABillPFESI.PF_Empl_Amount)
                    htInsert.Add("@PF_Empr_Rate", RABillPFESI.PF_Empr_Rate)
                    htInsert.Add("@PF_Empr_Amount", RABillPFESI.PF_Empr_Amount)
                    htInsert.Add("@ESI_Empl_Rate", RABillPFESI.ESI_Empl_Rate)
                    htInsert.Add("@ESI_Empl_Amount", RABillPFESI.ESI_Empl_Amount)
                    htInsert.Add("@ESI_Empr_Rate", RABillPFESI.ESI_Empr_Rate)
                    htInsert.Add("@ESI_Empr_Amount", RABillPFESI.ESI_Empr_Amount)
                    htInsert.Add("@RABill_Id", RABillPFESI.RABill_Id)
                    htInsert.Add("@Remark", RABillPFESI.Remark)
                    htInsert.Add("@Status", RABillPFESI.Status)
                    htInsert.Add("@GUID", RABillPFESI.GUID)
                    htInsert.Add("@Entry_Date", RABillPFESI.Entry_Date)
                    htInsert.Add("@UserName", RABillPFESI.UserName)
                    htInsert.Add("@Comp_Name", RABillPFESI.Comp_Name)
                    cn = objSQLHelper.ExecuteStoredProcedure(ConnTxn, trns, "SP_Web_RABill_PFESI_Insert", htInsert)
                Next
                ' Budget handling runs last and still inside the transaction, so a failed
                ' validation or consumption rolls back the header, the voucher links and the
                ' PF/ESI rows written above. The delegates themselves receive neither the
                ' connection nor the transaction.
                If IsBudgetCheckApplicable Then
                    Dim htBudgetParamDel = New Dictionary(Of String, Object)
                    ' arrList(46) is passed as @CVIds, the same parameter that rabillDelete fills
                    ' with its comma list of voucher ids.
                    htBudgetParamDel.Add("@CVIds", arrList(46))
                    Dim BudgetDT As DataTable = objSQLHelper.GetSingleTableResultSet(ConnTxn, trns, "sp_Web_GetWBIDwise_Amount", htBudgetParamDel)
                    Dim WBIds As String = ""
                    Dim BudgetAmount As String = ""
                    Dim isBudgetRecoverySuccess As Boolean = False
                    Dim isBudgetValidateSuccess As Boolean = True
                    Dim ConsumeUsedRecoveryObj As New List(Of BudgetConsumeRecovery)
                    If Not IsNothing(BudgetDT) And BudgetDT.Rows.Count > 0 Then
                        'Select BudgetDT where AMount of Debit Note and Credit Note
                        'debit Credit Note+++++++++++++++++++++++++++++++++++++++++++++++++++
                        Dim dcAmountList = (From retVal In BudgetDT.AsEnumerable() _
                                   Select CVoucher_Type = retVal.Field(Of Int16)("CVoucher_Type"), _
                                   CVoucher_Id = retVal.Field(Of Int32)("CVoucher_Id"), _
                                   WB_Id = retVal.Field(Of Int32)("WB_Id"), _
                                   Amount = Math.Round(retVal.Field(Of Decimal)("Amount")) _
                                   Where CVoucher_Type = 1).ToList()
                        Dim Comma As String = ","
                        ' Debit rows are summed per budget head before validation. For example,
                        ' (WB 7, 300), (WB 9, 200) and (WB 7, 100) give "7,9" and "400,200". The
                        ' consumption further down still sends one line per voucher row.
                        If dcAmountList.Count > 0 Then
                            'Simple Loop and check and add whhere budget amount not matched
                            Dim BudgetList As List(Of WBSBudgetTrans) = New List(Of WBSBudgetTrans)
                            Dim BudgetIds As String = ""
                            Dim BudgetAmounts As String = ""
                            For Each dc In dcAmountList
                                Dim WB As WBSBudgetTrans = New WBSBudgetTrans
                                Dim AmountSub As Double = Convert.ToDouble(dc.Amount)
                                WB.BudgetHeaderId = Convert.ToInt32(dc.WB_Id)
                                WB.Amount = AmountSub
                                ' A linear search over the running list merges rows with the same
                                ' WB_Id by adding to the object already stored; a head not found
                                ' is appended.
                                If BudgetList.Count = 0 Then
                                    BudgetList.Add(WB)
                                Else
                                    Dim IsBudgetFound As Boolean = False
                                    For cntr As Integer = 0 To BudgetList.Count - 1
                                        If BudgetList(cntr).BudgetHeaderId = Convert.ToInt32(dc.WB_Id) Then
                                            BudgetList(cntr).Amount = BudgetList(cntr).Amount + AmountSub
                                            IsBudgetFound = True
                                        End If

                                    Next
                                    If Not IsBudgetFound Then
                                        BudgetList.Add(WB)
                                    End If

                                End If

                            Next
                            Dim strBudgets As New Text.StringBuilder
                            Dim strAmounts As New Text.StringBuilder
                            For cnt1 As Integer = 0 To BudgetList.Count - 1
                                strBudgets.Append(BudgetList(cnt1).BudgetHeaderId).Append(Comma)
                                strAmounts.Append(BudgetList(cnt1).Amount).Append(Comma)
                            Next
                            ' Cuts the trailing comma, as in the delete method, so "7,9," becomes
                            ' "7,9".
                            If strBudgets.Length > 0 Then

                                BudgetIds = strBudgets.ToString()
                                BudgetIds = BudgetIds.Remove(BudgetIds.LastIndexOf(","))

                                BudgetAmounts = strAmounts.ToString()
                                BudgetAmounts = BudgetAmounts.Remove(BudgetAmounts.LastIndexOf(","))
                            End If
                            Try
                                ' delValidateBudget receives the joined head ids and amounts, and
                                ' its Boolean result gates everything after it. A Nothing
                                ' delegate, which is the parameter's default, makes this call
                                ' throw; with IsBudgetCheckApplicable True, that ends in a
                                ' rollback.
                                isBudgetValidateSuccess = delValidateBudget(BudgetIds, BudgetAmounts)
                            Catch ex As BudgetException
                                Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                            Catch ex As Exception
                                Throw New Exception(ex.Message.Trim())
                            End Try
                        Else
                            isBudgetRecoverySuccess = True
                        End If
                        Dim dnCrAmountList = (From retVal In BudgetDT.AsEnumerable() _
                                    Select CVoucher_Type = retVal.Field(Of Int16)("CVoucher_Type"), _
                                    CVoucher_Id = retVal.Field(Of Int32)("CVoucher_Id"), _
                                    WB_Id = retVal.Field(Of Int32)("WB_Id"), _
                                    Amount = Math.Round(retVal.Field(Of Decimal)("Amount")) _
                                    Where CVoucher_Type = 2).ToList()

                        ' Credit rows go through the same per-head summing, and they are validated
                        ' only if the debit validation passed.
                        If dnCrAmountList.Count > 0 Then
                            Dim BudgetList As List(Of WBSBudgetTrans) = New List(Of WBSBudgetTrans)
                            Dim BudgetIds As String = ""
                            Dim BudgetAmounts As String = ""
                            'Simple Loop and check and add whhere budget amount not matched
                            For Each dcCr In dnCrAmountList
                                Dim WB As WBSBudgetTrans = New WBSBudgetTrans
                                Dim AmountSub As Double = Convert.ToDouble(dcCr.Amount)
                                WB.BudgetHeaderId = Convert.ToInt32(dcCr.WB_Id)
                                WB.Amount = AmountSub
                                If BudgetList.Count = 0 Then
                                    BudgetList.Add(WB)
                                Else
                                    Dim IsBudgetFound As Boolean = False
                                    For cntr As Integer = 0 To BudgetList.Count - 1
                                        If BudgetList(cntr).BudgetHeaderId = Convert.ToInt32(dcCr.WB_Id) Then
                                            BudgetList(cntr).Amount = BudgetList(cntr).Amount + AmountSub
                                            IsBudgetFound = True
                                        End If

                                    Next
                                    If Not IsBudgetFound Then
                                        BudgetList.Add(WB)
                                    End If

                                End If

                            Next
                            Comma = ","
                            Dim strBudgets As New Text.StringBuilder
                            Dim strAmounts As New Text.StringBuilder
                            For cnt1 As Integer = 0 To BudgetList.Count - 1
                                strBudgets.Append(BudgetList(cnt1).BudgetHeaderId).Append(Comma)
                                strAmounts.Append(BudgetList(cnt1).Amount).Append(Comma)
                            Next
                            If strBudgets.Length > 0 Then

                                BudgetIds = strBudgets.ToString()
                                BudgetIds = BudgetIds.Remove(BudgetIds.LastIndexOf(","))

                                BudgetAmounts = strAmounts.ToString()
                                BudgetAmounts = BudgetAmounts.Remove(BudgetAmounts.LastIndexOf(","))
                            End If

                            If isBudgetValidateSuccess Then
                            Try
                                isBudgetValidateSuccess = delValidateBudget(BudgetIds, BudgetAmounts)
                            Catch ex As BudgetException
                                Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                            Catch ex As Exception
                                Throw New Exception(ex.Message.Trim())
                            End Try
                            End If
                        Else
                            isBudgetRecoverySuccess = True
                        End If


                        ' Consumption happens only after both validations. A failed validation
                        ' sets the flag False. Otherwise debit rows are consumed line by line with
                        ' their rounded amounts as positive values, mirroring the negated lines
                        ' rabillDelete sends.
                        If Not isBudgetValidateSuccess Then
                            isBudgetRecoverySuccess = False
                        ElseIf dcAmountList.Count > 0 Then
                            'Here Consume Budget
                            For Each dc In dcAmountList
                                Dim ConsumeUsedRecovery As New BudgetConsumeRecovery
                                ConsumeUsedRecovery.TaskNo = 0
                                ConsumeUsedRecovery.Ref_Type = BudgetRefType.Contractor
                                ConsumeUsedRecovery.Ref_Id = Convert.ToInt32(dc.CVoucher_Id)
                                ' The remark text carries the voucher id, the same way the
                                ' recovery remarks in rabillDelete do.
                                ConsumeUsedRecovery.Remark = "Budget Consumed (Debit Note) Reference to Contractor Voucher Id:" & Convert.ToInt32(dc.CVoucher_Id)
                                ConsumeUsedRecovery.CompName = comp_name
                                ConsumeUsedRecovery.UserName = UserName
                                ConsumeUsedRecovery.WB_Id = Convert.ToInt32(dc.WB_Id)
                                ConsumeUsedRecovery.Amount = Convert.ToDecimal(dc.Amount)
                                ConsumeUsedRecoveryObj.Add(ConsumeUsedRecovery)
                            Next
                            Try
                                isBudgetRecoverySuccess = delConsumeBudget(ConsumeUsedRecoveryObj)
                            Catch ex As BudgetException
                                Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                            Catch ex As Exception
                                Throw New Exception(ex.Message.Trim())
                            End Try
                        Else
                            isBudgetRecoverySuccess = True
                        End If
                        ' Credit lines are consumed with negated amounts, and only if the debit
                        ' consumption succeeded. With no credit rows, the flag keeps the debit
                        ' result.
                        If dnCrAmountList.Count > 0 Then
                            'Here Consume Budget Recovery Against Credit Note
                            ConsumeUsedRecoveryObj = New List(Of BudgetConsumeRecovery)
                            For Each dnCr In dnCrAmountList
                                Dim ConsumeUsedRecovery As New BudgetConsumeRecovery
                                ConsumeUsedRecovery.TaskNo = 0
                                ConsumeUsedRecovery.Ref_Type = BudgetRefType.Contractor
                                ConsumeUsedRecovery.Ref_Id = Convert.ToInt32(dnCr.CVoucher_Id)
                                ConsumeUsedRecovery.Remark = "Budget Consumed (Credit Note) Reference to Contractor Voucher Id:" & Convert.ToInt32(dnCr.CVoucher_Id)
                                ConsumeUsedRecovery.CompName = comp_name
                                ConsumeUsedRecovery.UserName = UserName
                                ConsumeUsedRecovery.WB_Id = Convert.ToInt32(dnCr.WB_Id)
                                ConsumeUsedRecovery.Amount = Convert.ToDecimal(dnCr.Amount) * -1
                                ConsumeUsedRecoveryObj.Add(ConsumeUsedRecovery)
                            Next
                            'Call For Budget 
                            If isBudgetRecoverySuccess Then
                            Try
                                isBudgetRecoverySuccess = delConsumeBudget(ConsumeUsedRecoveryObj)
                            Catch ex As BudgetException
                                Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                            Catch ex As Exception
                                Throw New Exception(ex.Message.Trim())
                            End Try
                            End If
                        End If
                    Else
                        ' No voucher budget rows were found, so only the extra amounts below can
                        ' still fail the insert.
                        isBudgetRecoverySuccess = True
                    End If
                    ' The validation flag is reset because the extra-amount step needs its own
                    ' result. Convert.ToString turns a Nothing entry at index 44 into an empty
                    ' string, so in that case the block is skipped and the commit depends on the
                    ' voucher steps alone.
                    isBudgetValidateSuccess = False
                    If isBudgetRecoverySuccess AndAlso Convert.ToString(arrList(44)).Trim().Length > 0 Then
                        'Call For Budget 
                        Try
                            ' Extra amounts in arrList(44) and arrList(45) are validated as given,
                            ' without summing per head. Each id is then paired by position with
                            ' its amount; for example, "3" with "1200" yields WB_Id 3 at -1200,
                            ' referenced to the new bill.
                            isBudgetValidateSuccess = delValidateBudget(arrList(44), arrList(45))
                        Catch ex As BudgetException
                            Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                        Catch ex As Exception
                            Throw New Exception(ex.Message.Trim())
                        End Try
                        '---------------START EXTRA AMOUNT BUDGET CONSUME ----------------------'
                        Dim cntr As Integer = 0
                        ' As in the delete method, a shorter amount list or non-numeric text
                        ' throws here and ends in a rollback.
                        Dim strBudgetAmounts() As String = Convert.ToString(arrList(45)).Split(",")
                        ConsumeUsedRecoveryObj = New List(Of BudgetConsumeRecovery)
                        For Each BudgetHeadId As String In Convert.ToString(arrList(44)).Split(",")
                            Dim ConsumeUsedRecovery As New BudgetConsumeRecovery
                            ConsumeUsedRecovery.TaskNo = 0
                            ConsumeUsedRecovery.Ref_Type = BudgetRefType.RABill
                            ConsumeUsedRecovery.Ref_Id = BillId
                            ConsumeUsedRecovery.Remark = "Budget Consumed (Extra Amount) Reference to RA Bill Id:" & BillId
                            ConsumeUsedRecovery.UserName = UserName
                            ConsumeUsedRecovery.CompName = comp_name
                            ConsumeUsedRecovery.WB_Id = Convert.ToInt32(BudgetHeadId)
                            ConsumeUsedRecovery.Amount = CDbl(strBudgetAmounts(cntr)) * -1
                            cntr = cntr + 1
                            ConsumeUsedRecoveryObj.Add(ConsumeUsedRecovery)
                        Next
                        ' Reset to False so that a failed extra-amount validation leads to a
                        ' rollback even when the voucher steps succeeded.
                        isBudgetRecoverySuccess = False
                        If isBudgetValidateSuccess Then
                        Try
                            isBudgetRecoverySuccess = delConsumeBudget(ConsumeUsedRecoveryObj)
                        Catch ex As BudgetException
                            Throw New Exception(ex.BudgetResponse.ClientMessage.Trim())
                        Catch ex As Exception
                            Throw New Exception(ex.Message.Trim())
                        End Try
                        End If
                    End If
                    '----END BUDGET RECOVERY CODE AMOUNT-----'
                    If isBudgetRecoverySuccess Then
                        trns.Commit()
                    Else
                        ' Replaces the "SrNo;BillId" value, so the caller sees a failure even
                        ' though the header insert had returned ids.
                        RABill_Details = "Fail;Issue while Budget Consumption"
                        trns.Rollback()
                    End If
                Else
                    trns.Commit()
                End If
            End If
        Catch ex As Exception
            ' Every exception inside Try, including those rewrapped from delegate calls, ends
            ' here: the message is prefixed with "Fail;" and the transaction is rolled back.
            RABill_Details = "Fail;" & ex.Message.ToString()
            trns.Rollback()
        Finally
            ' Runs on every path. When the header insert gave no bill and neither Commit nor
            ' Rollback was called, closing the connection rolls back the pending transaction, as
            ' ADO.NET does for any open transaction on Close.
            ConnTxn.Close()
            ConnTxn.Dispose()
            trns.Dispose()
        End Try

        Return RABill_Details

    End Function

    Function WorkComp_RABILLUpdate(ByVal WC_Id As Integer, ByVal RABill_Id As Integer, ByVal UserName As String, ByVal TaxArray As ArrayList, ByVal Other_Amt As Double) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim cnt As Integer
        Dim htOInsert As New Dictionary(Of String, Object)
        Dim ackeys As New List(Of String)
        Dim int_WC_Id As Integer
        htOInsert = New Dictionary(Of String, Object)
        htOInsert.Add("@WC_Id", WC_Id)
        htOInsert.Add("@RABill_Id", RABill_Id)
        htOInsert.Add("@UserName", UserName)
        If TaxArray.Count <> 0 Then
            htOInsert.Add("@TAmt1", Convert.ToDouble(TaxArray(0)))
            htOInsert.Add("@TAmt2", Convert.ToDouble(TaxArray(1)))
            htOInsert.Add("@TAmt3", Convert.ToDouble(TaxArray(2)))
            htOInsert.Add("@TAmt4", Convert.ToDouble(TaxArray(3)))
            htOInsert.Add("@TAmt5", Convert.ToDouble(TaxArray(4)))
            htOInsert.Add("@TAmt6", Convert.ToDouble(TaxArray(5)))
            htOInsert.Add("@TAmt7", Convert.ToDouble(TaxArray(6)))
            htOInsert.Add("@TAmt8", Convert.ToDouble(TaxArray(7)))
        End If
        htOInsert.Add("@Other_amt", Other_Amt)
        ackeys.Add("@WC_Id")
        cnt = objSQLHelper.ExecuteStoredProcedure("SP_WorkComp_RABILLUpdate", htOInsert, ackeys)
        int_WC_Id = Val(htOInsert.Item("@WC_Id"))
        Return int_WC_Id
    End Function

    ''' <summary>
    ''' Standalone version of the material update in RABill_Insert. ackeys is passed empty, so no
    ''' output value is read back, and the helper's count is returned.
    ''' </summary>
    Function RABILL_MatUpdate(ByVal RABill_Id As Integer, ByVal user_name As String, ByVal comp_name As String) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim ackeys As New List(Of String)
        Dim cn1 As Integer = 0
        Dim htInsert As New Dictionary(Of String, Object)
        htInsert.Add("@RABill_Id", RABill_Id)
        htInsert.Add("@user_name", user_name)
        htInsert.Add("@comp_name", comp_name)
        cn1 = objSQLHelper.ExecuteStoredProcedure("SP_Web_RABILL_MatUpdate", htInsert, ackeys)
        Return cn1
    End Function
    ''' <summary>
    ''' Bill types for one category, returned as the procedure's table.
    ''' </summary>
    Function GetRABillType(ByVal cat_Id As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@Cat_Id", cat_Id)
        Dim dtRABillType As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetRABillType", htParam)
        Return dtRABillType
    End Function
    ''' <summary>
    ''' Runs SP_RABILLRPT for one bill, work order and GUID and returns the helper's count, not any
    ''' data.
    ''' </summary>
    Function RABILLRPT(ByVal RABILLID As Integer, ByVal WONO As Integer, ByVal GUID As Integer) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim cnt As Integer
        Dim htInsert As New Dictionary(Of String, Object)
        Dim ackeys As New List(Of String)
        htInsert.Add("@RABILLID", RABILLID)
        htInsert.Add("@WONO", WONO)
        htInsert.Add("@GUID", GUID)
        cnt = objSQLHelper.ExecuteStoredProcedure("SP_RABILLRPT", htInsert)
        Return cnt
    End Function
    ''' <summary>
    ''' Bill rows for one bill number.
    ''' </summary>
    Function GetRABillsNoWise(ByVal RA_BillNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@RA_BillNo", RA_BillNo)
        Dim dtRABillsNoWise As DataTable = objSQLHelper.GetSingleTableResultSet("sp_web_GetRABillsNoWise", htParam)
        Return dtRABillsNoWise
    End Function
    ''' <summary>
    ''' Retention amounts for a bill and work order pair.
    ''' </summary>
    Function GetRet_AmtRABillNoWise(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@RA_BillNo", RA_BillNo)
        htParam.Add("@WO_No", WO_No)
        Dim dtRet_AmtRABillNoWise As DataTable = objSQLHelper.GetSingleTableResultSet("sp_web_GetRet_AmtRABillNoWise", htParam)
        Return dtRet_AmtRABillNoWise
    End Function
    ''' <summary>
    ''' Approved_Date arrives as a Date value, so no string parsing happens here, unlike the browse
    ''' methods.
    ''' </summary>
    Public Function GetVoucherAmtWONoWise(ByVal WO_No As Integer, ByVal Approved_Date As Date) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WO_No", WO_No)
        htParam.Add("@Approved_Date", Approved_Date)
        Dim dtVoucherAmtWONoWise As DataTable = objSQLHelper.GetSingleTableResultSet("sp_web_GetVoucherAmtWONoWise", htParam)
        Return dtVoucherAmtWONoWise
    End Function
    ''' <summary>
    ''' Returns the first cell of the first row through Val, which reads the leading number in the
    ''' value's text. A result with no rows gives 0.0.
    ''' </summary>
    Function GetRateVarAmt(ByVal RA_BillNo As Integer) As Double
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        Dim Quantity As Double
        Dim dtRateVarAmt As DataTable
        dtRateVarAmt = New DataTable
        htParam.Add("@RABill_Id", RA_BillNo)
        dtRateVarAmt = objSQLHelper.GetSingleTableResultSet("sp_web_GetRateVarAmt", htParam)
        If dtRateVarAmt.Rows.Count <> 0 Then
            Quantity = Val(dtRateVarAmt.Rows(0)(0))
            Return Quantity
        Else
            Return 0.0
        End If
    End Function

    ''' <summary>
    ''' Same pattern as GetRateVarAmt, against sp_web_GetQtyVarAmt.
    ''' </summary>
    Function GetQtyVarAmt(ByVal RA_BillNo As Integer) As Double
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        Dim Quantity As Double
        Dim dtQtyVarAmt As DataTable
        dtQtyVarAmt = New DataTable
        htParam.Add("@RABill_Id", RA_BillNo)
        dtQtyVarAmt = objSQLHelper.GetSingleTableResultSet("sp_web_GetQtyVarAmt", htParam)
        If dtQtyVarAmt.Rows.Count <> 0 Then
            Quantity = Val(dtQtyVarAmt.Rows(0)(0))
            Return Quantity
        Else
            Return 0.0
        End If

    End Function
    ''' <summary>
    ''' Total bill amount for a bill and work order pair, returned as a table; Get_TotRABILLAmt
    ''' below returns a similar figure as an Integer scalar from a different procedure.
    ''' </summary>
    Function GetTotRABILLAmt(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@RA_BillNo", RA_BillNo)
        htParam.Add("@WO_No", WO_No)
        Dim dtTotRABillAmount As DataTable = objSQLHelper.GetSingleTableResultSet("sp_web_GetTotRABILLAmt", htParam)
        Return dtTotRABillAmount
    End Function
    ''' <summary>
    ''' The scalar from GetSingleResult is held in an Integer, so the returned amount carries no
    ''' fractional part. Get_SumAmtFromDate and Get_TotRABILLAmt below follow the same pattern.
    ''' </summary>
    Function Get_Sum_RetAmt(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        Dim SumRABillAmouknt As Integer = 0
        htParam.Add("@RA_BillNo", RA_BillNo)
        htParam.Add("@WO_No", WO_No)
        SumRABillAmouknt = objSQLHelper.GetSingleResult("SP_Web_Get_RABillRate", htParam)
        Return SumRABillAmouknt
    End Function
    ''' <summary>
    ''' Integer scalar from SP_Web_Get_SumAmtFromDate for a bill and work order pair.
    ''' </summary>
    Function Get_SumAmtFromDate(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        Dim SumGetRABillAmouknt As Integer = 0
        htParam.Add("@RA_BillNo", RA_BillNo)
        htParam.Add("@WO_No", WO_No)
        SumGetRABillAmouknt = objSQLHelper.GetSingleResult("SP_Web_Get_SumAmtFromDate", htParam)
        Return SumGetRABillAmouknt
    End Function
    ''' <summary>
    ''' Integer scalar from SP_Web_Get_TotRABILLAmt for a bill and work order pair.
    ''' </summary>
    Function Get_TotRABILLAmt(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        Dim TotGetRABillAmouknt As Integer = 0
        htParam.Add("@RA_BillNo", RA_BillNo)
        htParam.Add("@WO_No", WO_No)
        TotGetRABillAmouknt = objSQLHelper.GetSingleResult("SP_Web_Get_TotRABILLAmt", htParam)
        Return TotGetRABillAmouknt
    End Function
    ''' <summary>
    ''' Returns the first table of sp_web_RABillBrowseSum, or Nothing when the helper returns no
    ''' DataSet or one with no tables, so callers must test for Nothing before reading totals. Null
    ''' or empty date strings pass through unchanged, as in the browse methods.
    ''' </summary>
    Function GetRABillBrowseSum_RAHeader(ByVal dtFromDate As String, ByVal dtToDate As String, ByVal rabill_id As Integer, ByVal Contno As Integer, ByVal intProject As Integer, _
            ByVal intLabourId As Integer, ByVal intWONO As Integer, ByVal treeId As String, ByVal intApproval As Integer, ByVal intWORevNo As Integer, ByVal intExecutedById As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim strSPGetRABill As String = "sp_web_RABillBrowseSum"
        Dim htParam As Dictionary(Of String, Object)
        htParam = New Dictionary(Of String, Object)
        If dtFromDate = Nothing Then
            htParam.Add("@FromDate ", dtFromDate)
        Else
            htParam.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            htParam.Add("@ToDate  ", dtToDate)
        Else
            htParam.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        htParam.Add("@rabill_id", rabill_id)
        htParam.Add("@Contno", Contno)
        htParam.Add("@project_id", intProject)
        htParam.Add("@labour_no", intLabourId)
        htParam.Add("@WO_No", intWONO)
        htParam.Add("@treeId", treeId)
        htParam.Add("@Is_Approved", intApproval)
        htParam.Add("@Revision", intWORevNo)
        htParam.Add("@Executed_by", intExecutedById)
        htParam.Add("@GUID", GUID)
        Dim dsRABILLBrowseSum As New DataSet
        dsRABILLBrowseSum = objSQLHelper.GetMultipleResultSets(strSPGetRABill, htParam)
        If Not IsNothing(dsRABILLBrowseSum) Then
            If dsRABILLBrowseSum.Tables.Count > 0 Then
                Return dsRABILLBrowseSum.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Sends the same procedure the same keys as GetRABillBrowseSum_RAHeader, with the same Nothing
    ''' handling.
    ''' </summary>
    Function GetRABillBrowseSum_RADetail(ByVal dtFromDate As String, ByVal dtToDate As String, ByVal rabill_id As Integer, ByVal Contno As Integer, ByVal intProject As Integer, _
      ByVal intLabourId As Integer, ByVal intWONO As Integer, ByVal treeId As String, ByVal intApproval As Integer, ByVal intWORevNo As Integer, ByVal intExecutedById As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim strSPGetRABill As String = "sp_web_RABillBrowseSum"
        Dim htParam As Dictionary(Of String, Object)
        htParam = New Dictionary(Of String, Object)
        If dtFromDate = Nothing Then
            htParam.Add("@FromDate ", dtFromDate)
        Else
            htParam.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            htParam.Add("@ToDate  ", dtToDate)
        Else
            htParam.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        htParam.Add("@rabill_id", rabill_id)
        htParam.Add("@Contno", Contno)
        htParam.Add("@project_id", intProject)
        htParam.Add("@labour_no", intLabourId)
        htParam.Add("@WO_No", intWONO)
        htParam.Add("@treeId", treeId)
        htParam.Add("@Is_Approved", intApproval)
        htParam.Add("@Revision", intWORevNo)
        htParam.Add("@Executed_by", intExecutedById)
        htParam.Add("@GUID", GUID)
        Dim dsRABILLBrowseSum As New DataSet
        dsRABILLBrowseSum = objSQLHelper.GetMultipleResultSets(strSPGetRABill, htParam)
        If Not IsNothing(dsRABILLBrowseSum) Then
            If dsRABILLBrowseSum.Tables.Count > 0 Then
                Return dsRABILLBrowseSum.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Again sp_web_RABillBrowseSum with the identical key set; its first table is returned, or
    ''' Nothing when there is none.
    ''' </summary>
    Function GetRABillBrowseSum(ByVal dtFromDate As String, ByVal dtToDate As String, ByVal rabill_id As Integer, ByVal Contno As Integer, ByVal intProject As Integer, _
        ByVal intLabourId As Integer, ByVal intWONO As Integer, ByVal treeId As String, ByVal intApproval As Integer, ByVal intWORevNo As Integer, ByVal intExecutedById As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()

        Dim strSPGetRABill As String = "sp_web_RABillBrowseSum"

        Dim htParam As Dictionary(Of String, Object)
        htParam = New Dictionary(Of String, Object)

        If dtFromDate = Nothing Then
            htParam.Add("@FromDate ", dtFromDate)
        Else
            htParam.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If

        If dtToDate = Nothing Then
            htParam.Add("@ToDate  ", dtToDate)
        Else
            htParam.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        htParam.Add("@rabill_id", rabill_id)
        htParam.Add("@Contno", Contno)
        htParam.Add("@project_id", intProject)
        htParam.Add("@labour_no", intLabourId)
        htParam.Add("@WO_No", intWONO)
        htParam.Add("@treeId", treeId)
        htParam.Add("@Is_Approved", intApproval)
        htParam.Add("@Revision", intWORevNo)
        htParam.Add("@Executed_by", intExecutedById)
        htParam.Add("@GUID", GUID)

        Dim dsRABILLBrowseSum As New DataSet
        dsRABILLBrowseSum = objSQLHelper.GetMultipleResultSets(strSPGetRABill, htParam)
        If Not IsNothing(dsRABILLBrowseSum) Then
            If dsRABILLBrowseSum.Tables.Count > 0 Then
                Return dsRABILLBrowseSum.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function
    Function GetWONOAndRABillNO(ByVal Project_No As Integer, ByVal WO_No As Integer, ByVal Pending As Boolean) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        Dim SumGetRABillAmouknt As Integer = 0
        htParam.Add("@proj_no", Project_No)
        htParam.Add("@wo_no", WO_No)
        htParam.Add("@PendingOnly", Pending)
        Dim dtGETWOWO As DataTable = objSQLHelper.GetSingleTableResultSet("sp_web_GetWONOAndRABillNO", htParam)
        Return dtGETWOWO
    End Function
    ''' <summary>
    ''' Despite its name, runs sp_web_GetRABill for one bill number and project and returns its
    ''' table.
    ''' </summary>
    Function GetTotals(ByVal Project_No As Integer, ByVal RAbillNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@ra_Billno", RAbillNo)
        htParam.Add("@proj_no", Project_No)
        Dim dtGETTOTAL As DataTable = objSQLHelper.GetSingleTableResultSet("sp_web_GetRABill", htParam)
        Return dtGETTOTAL
    End Function
    ''' <summary>
    ''' Material amount for one bill.
    ''' </summary>
    Function GetMatAmtForRABill(ByVal RAbillNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@RABill_Id", RAbillNo)
        Dim dtMatAmount As DataTable = objSQLHelper.GetSingleTableResultSet("sp_web_GetMatAmtForRABill", htParam)
        Return dtMatAmount
    End Function

    ''' <summary>
    ''' Paged details for one bill. sp_web_GetRABillDetails returns all rows, and FilterDataPageWise
    ''' takes the page from the first table; a procedure that returns no table makes Tables(0)
    ''' throw.
    ''' </summary>
    Public Function GetRABillDetails(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal RaBillID As Integer, ByVal ProJNo As Integer, ByVal WO_No As Integer, ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()

        Dim strSPGetRABillDetails As String = "sp_web_GetRABillDetails"

        Dim htParam As Dictionary(Of String, Object)
        htParam = New Dictionary(Of String, Object)
        htParam.Add("@rabill_id", RaBillID)
        htParam.Add("@Proj_no", ProJNo)
        htParam.Add("@WO_No", WO_No)
        htParam.Add("@GUID", GUID)
        Dim dsRABillDetails As New DataSet
        dsRABillDetails = objSQLHelper.GetMultipleResultSets(strSPGetRABillDetails, htParam)
        Return objSQLHelper.FilterDataPageWise(dsRABillDetails.Tables(0), pageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' Approves a bill through sp_webApproveRABill and returns an ArrayList of IsError,
    ''' ErrorMessage and VNo read from the output keys. Those three keys are seeded with False and
    ''' empty strings, listed in ackeys, and sent with a sizes list whose leading 1, 500 and 100
    ''' follow the same order. On a SqlException the list holds only two items, the Integer 2 and
    ''' the message, so callers can tell the outcomes apart by count or by the first item's type.
    ''' Other exception types are not caught.
    ''' </summary>
    Public Function ApproveRABill(ByVal Ref As Integer, ByVal Type As Integer, ByVal ProjNo As Integer, ByVal BillId As Integer, ByVal Others As Decimal, ByVal Stax As Decimal, ByVal VatAmt As Decimal, ByVal STReveiver As Decimal, ByVal remark As String, ByVal UserName As String) As ArrayList
        Dim _alist As New ArrayList
        Try
            Dim objSQLHelper As New SQLHelper()
            Dim ackeys As New List(Of String)
            Dim htInsert As New Dictionary(Of String, Object)
            htInsert.Add("@Ref", Ref)
            htInsert.Add("@Type", Type)
            htInsert.Add("@projno", ProjNo)
            htInsert.Add("@BillId", BillId)
            htInsert.Add("@Oth", Others)
            htInsert.Add("@STax", Stax)
            htInsert.Add("@VATAmt", VatAmt)
            htInsert.Add("@STReceiver", STReveiver)
            htInsert.Add("@Remark", remark)
            'OutPut Parameters
            htInsert.Add("@IsError", False)
            htInsert.Add("@ErrorMessage", "")
            htInsert.Add("@UserName", UserName)
            htInsert.Add("@VNo", "")
            'Add Keys For OutPut Parameters
            Dim sizes As New List(Of Integer)
            sizes.Add(1)
            sizes.Add(500)
            sizes.Add(100)
            ackeys.Add("@IsError")
            ackeys.Add("@ErrorMessage")
            ackeys.Add("@VNo")


            sizes.Add(1)
            sizes.Add(500)
            sizes.Add(100)
            objSQLHelper.ExecuteStoredProcedure("sp_webApproveRABill", htInsert, ackeys, sizes)
            _alist.Add(htInsert("@IsError"))
            _alist.Add(htInsert("@ErrorMessage"))
            _alist.Add(htInsert("@VNo"))
            Return _alist
        Catch ex As SqlException
            _alist.Add(2)
            _alist.Add(ex.Message)
            Return _alist
        End Try

    End Function
    ''' <summary>
    ''' Passes every field of RABillCRDRData one-to-one as a parameter and returns the procedure's
    ''' single table; the tax arithmetic itself happens in SP_WEB_GetRABillsTaxAfterDrCR.
    ''' </summary>
    Public Function GetRABillsTaxAfterDrCR(ByVal RABillCRDR As RABillCRDRData) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@TaxAfterDrCr", RABillCRDR.TaxAfterDrCr)
        htParam.Add("@GrossAmount", RABillCRDR.GrossAmount)
        htParam.Add("@Debit", RABillCRDR.Debit)
        htParam.Add("@Credit", RABillCRDR.Credit)
        htParam.Add("@AdvRecovery", RABillCRDR.AdvRecovery)
        htParam.Add("@Other", RABillCRDR.Other)
        htParam.Add("@Ret_Per", RABillCRDR.Ret_Per)
        htParam.Add("@ST_Per", RABillCRDR.ST_Per)
        htParam.Add("@ST_OnPer", RABillCRDR.ST_OnPer)
        htParam.Add("@VAT_Per", RABillCRDR.VAT_Per)
        htParam.Add("@VAT_OnPer", RABillCRDR.VAT_OnPer)
        htParam.Add("@WCT_Per", RABillCRDR.WCT_Per)
        htParam.Add("@WCT_OnPer", RABillCRDR.WCT_OnPer)
        htParam.Add("@TDS_Per", RABillCRDR.TDS_Per)
        htParam.Add("@QualityDebit", RABillCRDR.QualityDebit)
        htParam.Add("@ST_Provider_Contribution", RABillCRDR.ST_Provider_Contribution)
        htParam.Add("@ST_Receiver_Contribution", RABillCRDR.ST_Receiver_Contribution)

        Dim dtRABillMatRateQty As Data.DataTable
        dtRABillMatRateQty = objSQLHelper.GetSingleTableResultSet("SP_WEB_GetRABillsTaxAfterDrCR", htParam)
        Return dtRABillMatRateQty
    End Function

    ''' <summary>
    ''' Reads the page rights of a role from a procedure qualified with another database's name and
    ''' returns Tables(0) directly, so a result with no table throws.
    ''' </summary>
    Public Function GetPageSecurity_ByRoleId(ByVal RoleID As String, ByVal right_type As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim strSPGetWODetail As String = "AdminTool..SP_Web_GetPageSecurity_ByRoleId"

        Dim htParam As Dictionary(Of String, Object)
        htParam = New Dictionary(Of String, Object)

        htParam.Add("@RoleId ", RoleID)
        htParam.Add("@Right_Type", right_type)
        Dim ds As DataSet
        ds = objSQLHelper.GetMultipleResultSets(strSPGetWODetail, htParam)
        Return ds.Tables(0)
    End Function

    Public Function GetRABillsTaxDetails(ByVal WONo As Integer, ByVal Wo_id As String) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WO_NO", WONo)
        htParam.Add("@WC_Ids", Wo_id)
        Dim dtRABillMatRateQty As DataSet
        dtRABillMatRateQty = objSQLHelper.GetMultipleResultSets("SP_WEB_GetRABillsTaxDetails", htParam)
        Return dtRABillMatRateQty
    End Function

    ''' <summary>
    ''' Checks a contractor's bill number through SP_Web_ValidateRABill and returns the DataSet as
    ''' is, leaving its interpretation to the caller.
    ''' </summary>
    Public Function ValidationBillNo(ByVal ContNo As String, ByVal ContBillNo As String) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@ContNo", ContNo)
        htParam.Add("@ContBillNo", ContBillNo)
        Dim dtbillnoValidate As DataSet = objSQLHelper.GetMultipleResultSets("SP_Web_ValidateRABill", htParam)
        Return dtbillnoValidate
    End Function

    ''' <summary>
    ''' Runs a procedure qualified with another database's name for one GUID and returns all its
    ''' result sets.
    ''' </summary>
    Public Function CheckworkflowExits(ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@GUID", GUID)
        Dim dtworkflowExtis As DataSet = objSQLHelper.GetMultipleResultSets("HighrisePurchase..SP_web_CheckworkflowExits", htParam)
        Return dtworkflowExtis
    End Function


    ''' <summary>
    ''' Asks SP_AddRABillBudgetConsumed to record budget use for one bill, outside any transaction
    ''' opened here, and returns the helper's count.
    ''' </summary>
    Public Function AddRABillBudgetConsumed(ByVal Bill_Id As Integer, ByVal UserName As String, ByVal CompName As String) As Integer
        Dim objSQLHelper As New SQLHelper()

        Dim cnt As Integer
        Dim htInsert As New Dictionary(Of String, Object)
        Dim ackeys As New List(Of String)
        htInsert.Add("@Bill_Id", Bill_Id)
        htInsert.Add("@UserName", UserName)
        htInsert.Add("@CompName", CompName)
        cnt = objSQLHelper.ExecuteStoredProcedure("SP_AddRABillBudgetConsumed", htInsert)

        Return cnt
    End Function

    Public Function BalanceBudgetForWOPO(ByVal TaskNo As Integer) As String
        Dim objSQLHelper As New SQLHelper()

        Dim cnt As Integer
        Dim htInsert As New Dictionary(Of String, Object)
        Dim ackeys As New List(Of String)
        htInsert.Add("@TaskNo", TaskNo)
        htInsert.Add("@BudgetValue", 0.0)
        'Add Keys For OutPut Parameters
        ackeys.Add("@BudgetValue")
        cnt = objSQLHelper.ExecuteStoredProcedure("SP_Web_BalanceBudgetForWOPO", htInsert, ackeys)
        Return htInsert("@BudgetValue").ToString()
    End Function

    ''' <summary>
    ''' Returns the first table of Sp_web_GetALLLabourRateAlL. The initial New DataSet and New
    ''' DataTable are replaced, so a procedure that returns no table makes Tables(0) throw.
    ''' </summary>
    Public Function GetLabourList(ByVal GUID As Integer, ByVal WO_NO As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim ds As DataSet = New DataSet
        Dim dts As DataTable = New DataTable
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@GUID", GUID)
        htParam.Add("@WO_NO", WO_NO)
        ds = objSQLHelper.GetMultipleResultSets("Sp_web_GetALLLabourRateAlL", htParam)
        dts = ds.Tables(0)
        Return dts
    End Function
    ''' <summary>
    ''' Single-row form of the PF/ESI insert that RABill_Insert runs in a loop, using the same keys.
    ''' Nothing here assigns RABill_Id, so the object must already carry the bill id.
    ''' </summary>
    Public Function RABillPFESI_Insert(ByVal ObjRABillPFESI As RABillPFESI) As Integer
        Dim objSQLHelper As New SQLHelper()
        Dim cnt As Integer = 0
        Dim htInsert As New Dictionary(Of String, Object)
        Dim ackeys As New List(Of String)

        htInsert.Add("@Emp_Id", ObjRABillPFESI.Emp_Id)
        htInsert.Add("@Attended_Days", ObjRABillPFESI.Attended_Days)
        htInsert.Add("@From_Date", ObjRABillPFESI.From_Date)
        htInsert.Add("@To_Date", ObjRABillPFESI.To_Date)
        htInsert.Add("@Rate", ObjRABillPFESI.Rate)
        htInsert.Add("@Labour_Amount", ObjRABillPFESI.Labour_Amount)
        htInsert.Add("@PF_Empl_Rate", ObjRABillPFESI.PF_Empl_Rate)
        htInsert.Add("@PF_Empl_Amount", ObjRABillPFESI.PF_Empl_Amount)
        htInsert.Add("@PF_Empr_Rate", ObjRABillPFESI.PF_Empr_Rate)
        htInsert.Add("@PF_Empr_Amount", ObjRABillPFESI.PF_Empr_Amount)
        htInsert.Add("@ESI_Empl_Rate", ObjRABillPFESI.ESI_Empl_Rate)
        htInsert.Add("@ESI_Empl_Amount", ObjRABillPFESI.ESI_Empl_Amount)
        htInsert.Add("@ESI_Empr_Rate", ObjRABillPFESI.ESI_Empr_Rate)
        htInsert.Add("@ESI_Empr_Amount", ObjRABillPFESI.ESI_Empr_Amount)

        htInsert.Add("@RABill_Id", ObjRABillPFESI.RABill_Id)
        htInsert.Add("@Remark", ObjRABillPFESI.Remark)
        htInsert.Add("@Status", ObjRABillPFESI.Status)
        htInsert.Add("@GUID", ObjRABillPFESI.GUID)
        htInsert.Add("@Entry_Date", ObjRABillPFESI.Entry_Date)
        htInsert.Add("@UserName", ObjRABillPFESI.UserName)
        htInsert.Add("@Comp_Name", ObjRABillPFESI.Comp_Name)
        cnt = objSQLHelper.ExecuteStoredProcedure("SP_Web_RABill_PFESI_Insert", htInsert)
        Return cnt

    End Function

    Public Function GetStateIdByWO(ByVal WO_NO As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim ds As DataSet
        Dim dts As DataTable
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@WO_Id", WO_NO)
        ds = objSQLHelper.GetMultipleResultSets("Sp_Web_Get_StateId_ByWO", htParam)
        dts = ds.Tables(0)
        Return dts
    End Function

    ''' <summary>
    ''' Other amounts of a bill for a work order and GUID, returned as the procedure's single table.
    ''' </summary>
    Public Function GetOtherAmountForBudgetRecovery(ByVal RA_BillNo As Integer, ByVal WO_No As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@RABill_Id", RA_BillNo)
        htParam.Add("@Wo_No", WO_No)
        htParam.Add("@GUID", GUID)
        Dim dt As DataTable = objSQLHelper.GetSingleTableResultSet("SP_Web_GetRABillOtherAmountForBudget", htParam)
        Return dt
    End Function

    ''' <summary>
    ''' Report exports read from the reports database named by Catalog, by the ".." default-schema
    ''' form. Both date strings go through Convert.ToDateTime without the null-or-empty test the
    ''' browse methods use: Nothing becomes DateTime.MinValue, and empty or unreadable text throws
    ''' FormatException before any call.
    ''' </summary>
    Public Function ExpRpt_RABill(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, _
    ByVal RaBillsNo As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@PrintSelectedItemWise", PrintSelectedItemWise)
        htParam.Add("@ProjNo", ProjId)
        htParam.Add("@From_Date", TreeID)
        htParam.Add("@To_Date", ContNo)
        htParam.Add("@LabourNo", LabourNo)
        htParam.Add("@WONo", WONo)
        htParam.Add("@RevisionID", RevisionID)
        htParam.Add("@RaBillsNo", RaBillsNo)
        htParam.Add("@dtFromDate", Convert.ToDateTime(dtFromDate))
        htParam.Add("@dtToDate", Convert.ToDateTime(dtToDate))
        htParam.Add("@Status", Status)
        htParam.Add("@PageIndex", PageIndex)
        Dim ds As DataSet
        ds = objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillBrowse", htParam)
        Return ds

    End Function

    Public Function ExpRpt_WORABill(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, _
 ByVal RaBillsNo As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        ' The dates must parse under the current culture here as well; a null string becomes
        ' DateTime.MinValue.
        htParam.Add("@FromDate", Convert.ToDateTime(dtFromDate))
        htParam.Add("@ToDate", Convert.ToDateTime(dtToDate))
        htParam.Add("@rabill_id ", RaBillsNo)
        htParam.Add("@Contno", ContNo)
        htParam.Add("@project_id", ProjId)
        htParam.Add("@labour_no", LabourNo)
        htParam.Add("@WO_No", WONo)
        htParam.Add("@TreeId", TreeID)
        htParam.Add("@Is_Approved", Status)
        htParam.Add("@Revision", RevisionID)
        htParam.Add("@PageIndex", PageIndex)
        Dim ds As DataSet
        ds = objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillBrowse_WOwise", htParam)
        Return ds

    End Function

    ''' <summary>
    ''' Labour-wise export with the same keys as ExpRpt_WORABill, against the labour-wise report
    ''' procedure.
    ''' </summary>
    Public Function ExpRpt_LabourRABill(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, _
 ByVal RaBillsNo As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@FromDate", Convert.ToDateTime(dtFromDate))
        htParam.Add("@ToDate", Convert.ToDateTime(dtToDate))
        htParam.Add("@rabill_id ", RaBillsNo)
        htParam.Add("@Contno", ContNo)
        htParam.Add("@project_id", ProjId)
        htParam.Add("@labour_no", LabourNo)
        htParam.Add("@WO_No", WONo)
        htParam.Add("@TreeId", TreeID)
        htParam.Add("@Is_Approved", Status)
        htParam.Add("@Revision", RevisionID)
        htParam.Add("@PageIndex", PageIndex)
        Dim ds As DataSet
        ds = objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillBrowse_Labourwise", htParam)
        Return ds

    End Function
    ''' <summary>
    ''' Contractor-wise export with the same keys as ExpRpt_WORABill.
    ''' </summary>
    Public Function ExpRpt_ContRABill(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, _
 ByVal RaBillsNo As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@FromDate", Convert.ToDateTime(dtFromDate))
        htParam.Add("@ToDate", Convert.ToDateTime(dtToDate))
        htParam.Add("@rabill_id ", RaBillsNo)
        htParam.Add("@Contno", ContNo)
        htParam.Add("@project_id", ProjId)
        htParam.Add("@labour_no", LabourNo)
        htParam.Add("@WO_No", WONo)
        htParam.Add("@TreeId", TreeID)
        htParam.Add("@Is_Approved", Status)
        htParam.Add("@Revision", RevisionID)
        htParam.Add("@PageIndex", PageIndex)
        Dim ds As DataSet
        ds = objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillBrowse_Contwise", htParam)
        Return ds

    End Function
    ''' <summary>
    ''' Project-wise export with the same keys as ExpRpt_WORABill.
    ''' </summary>
    Public Function ExpRpt_ProjRABill(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, _
 ByVal RaBillsNo As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@FromDate", Convert.ToDateTime(dtFromDate))
        htParam.Add("@ToDate", Convert.ToDateTime(dtToDate))
        htParam.Add("@rabill_id ", RaBillsNo)
        htParam.Add("@Contno", ContNo)
        htParam.Add("@project_id", ProjId)
        htParam.Add("@labour_no", LabourNo)
        htParam.Add("@WO_No", WONo)
        htParam.Add("@TreeId", TreeID)
        htParam.Add("@Is_Approved", Status)
        htParam.Add("@Revision", RevisionID)
        htParam.Add("@PageIndex", PageIndex)
        Dim ds As DataSet
        ds = objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillBrowse_Projwise", htParam)
        Return ds

    End Function
    ''' <summary>
    ''' Same procedure and keys as ExpRpt_RABill, including the strict date conversion.
    ''' </summary>
    Public Function ExpRpt_RABillBrowseDetails(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, _
  ByVal RaBillsNo As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)
        htParam.Add("@PrintSelectedItemWise", PrintSelectedItemWise)
        htParam.Add("@ProjNo", ProjId)
        htParam.Add("@From_Date", TreeID)
        htParam.Add("@To_Date", ContNo)
        htParam.Add("@LabourNo", LabourNo)
        htParam.Add("@WONo", WONo)
        htParam.Add("@RevisionID", RevisionID)
        htParam.Add("@RaBillsNo", RaBillsNo)
        htParam.Add("@dtFromDate", Convert.ToDateTime(dtFromDate))
        htParam.Add("@dtToDate", Convert.ToDateTime(dtToDate))
        htParam.Add("@Status", Status)
        htParam.Add("@PageIndex", PageIndex)
        Dim ds As DataSet
        ds = objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillBrowse", htParam)
        Return ds

    End Function
    Public Function GetContractorRegStatus(ByVal Ref_Id As Integer, ByVal State_Id As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper()
        Dim htParam As New Dictionary(Of String, Object)

        htParam.Add("@ContractorId", Ref_Id)
        htParam.Add("@StateId", State_Id)
        Dim ds As DataSet = objSQLHelper.GetMultipleResultSets(Catalog.Purchase & "..SP_Web_GetContractorReqStatus", htParam)

        Return ds.Tables(0)

    End Function

End Class
