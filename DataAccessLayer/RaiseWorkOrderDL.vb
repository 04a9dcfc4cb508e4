' Reads and writes contractor work orders, their detail lines and their payment schedules through
' stored procedures, and ties saving lines to budget checks that the caller supplies. The read
' methods put parameters in a dictionary, run one procedure and return either its first table or
' the whole DataSet. The simple write methods each run one procedure on their own, outside any
' transaction. The two WithTransaction methods first validate the budget through a delegate, then
' open one connection and transaction, write the rows, copy payment schedule template rows under
' each new line, collect negative budget entries and pass them to the consume delegate before
' committing. The revision helpers take the caller's connection and transaction, so their rows
' commit or roll back together with the detail lines.
Imports System.Data.SqlClient
Imports System.Data
Imports HEntityFramework
Public Class RaiseWorkOrderDL




    ''' <summary>
    ''' Runs the task list procedure for one project, labour item, tree node and labour category,
    ''' then pages the first result table in memory.
    ''' </summary>
    Function GetTaskListForWorkOrder(ByVal ProjNo As Int32, ByVal Labour_no As Int32, ByVal tree_Id As String, ByVal labourcat As Int32, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim ob As New SQLHelper
        Dim laboutTable As New DataTable
        Dim dsTaskList As New DataSet
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@ProjNo", ProjNo)
        ht.Add("@Labour_no", Labour_no)
        ht.Add("@tree_Id", tree_Id)
        ht.Add("@Labcat_Id", labourcat)
        ' The procedure receives no paging parameters, so the page index and size are applied
        ' afterwards, only to the rows it returned.
        laboutTable = ob.GetMultipleResultSets("SP_web_GetTaskListForWorkOrder", ht).Tables(0)

        dsTaskList = ob.FilterDataPageWise(laboutTable, intCurrentPageIndex, intPageSize)
        Return dsTaskList

    End Function

    ''' <summary>
    ''' Returns every result set of the procedure rather than only the first, so callers can read
    ''' each account table it produces.
    ''' </summary>
    Function GetTDSandWCTTDSAccountList(ByVal ProjNo As Int32, ByVal Company_no As Int32) As DataSet
        Dim ob As New SQLHelper
        Dim dsTDSWCTAccountList As New DataSet
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@ProjNo", ProjNo)
        ht.Add("@Company_no", Company_no)
        dsTDSWCTAccountList = ob.GetMultipleResultSets("sp_web_GetTDSandWCTTDSAccountList", ht)
        Return dsTDSWCTAccountList
    End Function


    ''' <summary>
    ''' Returns only the first table of the procedure result for the given contract number.
    ''' </summary>
    Function GetServiceTax_SchemeList(ByVal Contno As Int32) As DataTable
        Dim ob As New SQLHelper
        Dim dt As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@Contno", Contno)
        dt = ob.GetMultipleResultSets("SP_Web_GetServiceTax_SchemeList", ht).Tables(0)
        Return dt
    End Function
    Function GetWOType() As DataTable
        Dim ob As New SQLHelper

        ' No parameters are needed, so the overload without a dictionary is used; only the first
        ' table is kept.
        Return ob.GetMultipleResultSets("SP_Web_GetWOType").Tables(0)

    End Function

    ''' <summary>
    ''' Filters by project, contractor and work order type, and returns the first table.
    ''' </summary>
    Function GetWOList(ByVal project_id As Int32, ByVal contractor_id As Int32, ByVal woType_Id As Int32) As DataTable

        Dim ob As New SQLHelper
        Dim Table As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@project_id", project_id)
        ht.Add("@contractor_id", contractor_id)
        ht.Add("@woType_Id", woType_Id)
        Table = ob.GetMultipleResultSets("SP_Web_GetWOList", ht).Tables(0)
        Return Table

    End Function
    Function GetWOrkOrder(ByVal WoNo As Int32) As DataTable
        Dim ob As New SQLHelper
        Dim Table As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@WO_NO", WoNo)
        Table = ob.GetMultipleResultSets("sp_web_GetWOrkOrder", ht).Tables(0)
        Return Table
    End Function
    Function GetPaymentScheduleTemplateList(ByVal GUID As Int32) As DataTable

        Dim ob As New SQLHelper
        Dim Table As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@GUID", GUID)
        Table = ob.GetMultipleResultSets("SP_Web_GetPaymentScheduleTemplateList", ht).Tables(0)
        Return Table
    End Function

    ''' <summary>
    ''' Creates a work order header and its detail lines in one transaction. The result is a String
    ''' holding one of three things: the new header number as text, the literal "Fail", or an error
    ''' message, so callers can only tell them apart by their content. objWOH is passed ByRef but is
    ''' only read here.
    ''' </summary>
    Function WOHeaderDetailInsertWithTransaction(ByRef objWOH As WOHeaderDetail, delValiateBudget As delValidateBudgetMultiple, delConsumeBudget As delConsumeBudgetMultiple, IsBudgetCheckApplicable As Boolean) As String
        Dim WO_No As String = ""
        Dim objSql As New SQLHelper
        Dim IsTaskBudgetValid As Boolean
        ' A BudgetException's client message, or any other exception's message, is returned as the
        ' result instead of being thrown; no connection has been opened yet, so a refusal costs no
        ' database work.
        Try

            If IsBudgetCheckApplicable Then

                ' This checks the header's overall budget head and amount; each line is charged
                ' later, separately, through its own BudgetHeadId.
                IsTaskBudgetValid = delValiateBudget.Invoke(objWOH.BudgetHeadId, objWOH.BudgetAmount)

            End If
        Catch ex As BudgetException

            WO_No = ex.BudgetResponse.ClientMessage.ToString
            Return WO_No

        Catch ex As Exception

            WO_No = ex.Message.ToString
            Return WO_No

        End Try

        ' The connection opened here is closed in the Finally below. Every write after this point,
        ' including the payment schedule rows, uses this connection and objTrans, so a failure
        ' anywhere undoes all of them.
        Dim objCon As New SqlConnection(SQLHelper.strConnectionString)
        If objCon.State = ConnectionState.Closed Then
            objCon.Open()
        End If
        Dim objTrans As SqlTransaction = objCon.BeginTransaction
        ' Holds one consumption entry per saved line; nothing is sent to the budget until every
        ' line has been written.
        Dim lstBudgetConsumedRecovory As New List(Of BudgetConsumeRecovery)
        Try
            Dim intRetval As Integer = 0
            Dim WODetail_Id As Integer = 0

            Dim lstParamName As List(Of String)
            Dim ht As Dictionary(Of String, Object)
            Dim taxableAmount As Decimal
            'Insert for WO Header
            ht = New Dictionary(Of String, Object)
            intRetval = 0
            WODetail_Id = 0
            ht.Add("@WO_No", objWOH.WO_No)
            ht.Add("@Contractor_Id", objWOH.Contractor_Id)
            ht.Add("@Wo_Date", objWOH.Wo_Date)
            ht.Add("@ValidTill_Date", objWOH.ValidTill_Date)
            ht.Add("@Project_Id", objWOH.Project_Id)
            ht.Add("@WO_Status", objWOH.WO_Status)
            ht.Add("@Remark_Print", objWOH.Remark_Print)
            ht.Add("@Remark", objWOH.Remark)
            ht.Add("@Category_id", objWOH.Category_id)
            ht.Add("@MatAmt", objWOH.MatAmt)
            ht.Add("@CommencementDate", objWOH.CommencementDate)
            ht.Add("@CompletionDate", objWOH.CompletionDate)
            ht.Add("@MaxAdv", objWOH.MaxAdv)
            ht.Add("@WO_Title", objWOH.WO_Title)
            ht.Add("@TDSAC", objWOH.TDSAC)
            ht.Add("@WOType_Id", objWOH.WOType_Id)
            ht.Add("@MaxRet", objWOH.MaxRet)
            ht.Add("@STS_Id", objWOH.STS_Id)
            ht.Add("@WCT", objWOH.WCT)
            ht.Add("@WCTPer", objWOH.WCTPer)
            ht.Add("@UserName", objWOH.UserName)
            ht.Add("@State_id", objWOH.State_id)
            ht.Add("@PF_Empl_Per", objWOH.PF_Empl_Per)
            ht.Add("@PF_Empr_Per", objWOH.PF_Empr_Per)
            ht.Add("@ESI_Empl_Per", objWOH.ESI_Empl_Per)
            ht.Add("@ESI_Empr_Per", objWOH.ESI_Empr_Per)
            ht.Add("@Labour_Cess_OnPer", objWOH.Labour_Cess_OnPer)
            ht.Add("@Labour_Cess_Per", objWOH.Labour_Cess_Per)
            ht.Add("@Insurance_Cess_Per", objWOH.Insurance_Cess_Per)
            lstParamName = New List(Of String)
            lstParamName.Add("@WO_No")
            ' The header number is read back from ht after the call, not from intRetval, which is
            ' why @WO_No is named in lstParamName.
            intRetval = CInt(objSql.ExecuteStoredProcedure_withCon(objCon, objTrans, "SP_WOHeader_InsertUpdate", ht, lstParamName))
            WODetail_Id = Convert.ToInt32(ht("@WO_No"))
            ' A header number of zero or less means the header was not saved; the Else branch
            ' below rolls back and returns "Fail".
            If WODetail_Id > 0 Then
                'Insert for WO Detail

                For Each objWOD As WODetail In objWOH.WODetailList
                    Dim Retval = 0
                    ht = New Dictionary(Of String, Object)
                    lstParamName = New List(Of String)


                    ' Each line is tied to the header number just returned; @WODetail_Id starts at
                    ' 0 and is read back after the call as the line id.
                    ht.Add("@WO_No", WODetail_Id)
                    ht.Add("@WODetail_Id", 0)
                    ht.Add("@Labour_No", objWOD.Labour_No)
                    ht.Add("@Qty", objWOD.Qty)
                    ht.Add("@Rate", objWOD.Rate)
                    ht.Add("@Specifications", objWOD.Specifications)
                    ht.Add("@Brand_Id", objWOD.Brand_Id)
                    ht.Add("@Discount", objWOD.Discount)
                    ht.Add("@RMDetail_Id", objWOD.RMDetail_Id)
                    ht.Add("@WODetail_Status", objWOD.WODetail_Status)
                    ht.Add("@Task_No", objWOD.Task_No)
                    ht.Add("@Retaintion", objWOD.Retaintion)
                    ht.Add("@Work_Tax", objWOD.Work_Tax)
                    ht.Add("@Start_Date", objWOD.Start_Date)
                    ht.Add("@Completion_date", objWOD.Completion_date)
                    ht.Add("@STax", objWOD.STax)
                    ht.Add("@VATOnPer", objWOD.VATOnPer)
                    ht.Add("@STOnPer", objWOD.STOnPer)
                    ht.Add("@VATONRateVar", objWOD.VATONRateVar)
                    ht.Add("@VATONQtyVar", objWOD.VATONQtyVar)
                    ht.Add("@STONRateVar", objWOD.STONRateVar)
                    ht.Add("@STONQtyVar", objWOD.STONQtyVar)
                    ht.Add("@UsrNm", objWOD.UsrNm)
                    ht.Add("@CompNm", objWOD.CompNm)
                    ' This path always sends @Web as 1; the non-transactional WODetailInsertUpdate
                    ' does not send it.
                    ht.Add("@Web", 1)

                    lstParamName = New List(Of String)
                    lstParamName.Add("@WODetail_Id")
                    Dim strID As String = ""
                    Try

                        strID = objSql.ExecuteStoredProcedure_withCon(objCon, objTrans, "SP_WODetail_InsertUpdate", ht, lstParamName)
                        Retval = Convert.ToInt32(ht("@WODetail_Id"))

                        ' Only lines whose id came back nonzero are charged to the budget and
                        ' given payment schedules; a zero id is skipped without error and the loop
                        ' goes on.
                        If (Retval <> 0) Then
                            ' Example: Qty 10 and Rate 100 give 1000. Work_Tax 5 with VATOnPer 100
                            ' adds 1000*5*100*0.0001 = 50, and STax 10 with STOnPer 50 adds
                            ' 1000*10*50*0.0001 = 50. Adding TotalTax 20 gives 1120, which is
                            ' stored below as Amount -1120. The 0.0001 factor reads both the rate
                            ' and the on-percentage as percents.
                            taxableAmount = Val(Val(objWOD.Qty) * Val(Val(objWOD.Rate)))
                            taxableAmount = taxableAmount + taxableAmount * Val(objWOD.Work_Tax) * Val(objWOD.VATOnPer) * 0.0001 + taxableAmount * Val(objWOD.STax) * Val(objWOD.STOnPer) * 0.0001
                            Dim taxfromSide As Decimal = 0
                            taxfromSide = objWOD.TotalTax
                            taxableAmount += taxfromSide
                            Dim BudgetConsumedDetail As New BudgetConsumeRecovery
                            BudgetConsumedDetail.TaskNo = objWOD.Task_No
                            BudgetConsumedDetail.Ref_Type = BudgetRefType.WODetailId
                            BudgetConsumedDetail.Ref_Id = Retval
                            BudgetConsumedDetail.Remark = "Budget Consumed Reference to WO Detail Id:" & Retval
                            BudgetConsumedDetail.UserName = objWOD.UsrNm
                            BudgetConsumedDetail.CompName = objWOD.CompNm
                            BudgetConsumedDetail.WB_Id = objWOD.BudgetHeadId
                            ' Consumption is stored as a negative amount and keyed to the new line
                            ' id through Ref_Type WODetailId.
                            BudgetConsumedDetail.Amount = taxableAmount * -1
                            lstBudgetConsumedRecovory.Add(BudgetConsumedDetail)

                            Dim dt As New DataTable
                            ht = New Dictionary(Of String, Object)
                            ht.Add("@PS_ID", objWOD.PaymentSchedule)
                            ht.Add("@GUID", objWOD.GUID)
                            ' This read uses objCon and objTrans because ADO.NET requires a
                            ' command on a connection with a pending local transaction to be
                            ' enlisted in that transaction.
                            dt = objSql.GetMultipleResultSets(objCon, objTrans, "SP_Web_PSTemplateDetails", ht).Tables(0)
                            Dim inti As Integer = 0
                            If dt.Rows.Count > 0 Then
                                ' Each template row becomes a new payment schedule row (@PS_Id 0)
                                ' under this line, copying its description and percent; an empty
                                ' template adds none.
                                For inti = 0 To dt.Rows.Count - 1
                                    ht = New Dictionary(Of String, Object)
                                    ht.Add("@PS_Id", 0)
                                    ht.Add("@PS_Description", dt.Rows(inti)("PS_Desc").ToString())
                                    ht.Add("@PS_Percent", Val(dt.Rows(inti)("Ps_Percent")))
                                    ht.Add("@WoDetail_Id", Retval)
                                    ht.Add("@UserName", objWOD.UsrNm)
                                    objSql.ExecuteStoredProcedure(objCon, objTrans, "SP_PS_InsertUpdate", ht)
                                Next
                            End If
                        End If
                    Catch ex As Exception
                        ' Only the message is kept; the outer Catch then rolls back and returns it
                        ' as the result.
                        Throw New Exception(ex.Message)
                    End Try
                Next
                Dim boolValue As Boolean = False
                If IsBudgetCheckApplicable Then
                    Try

                        ' The consume delegate receives all collected entries in one call. Any
                        ' exception it throws is rethrown as a plain Exception carrying the
                        ' message, which the outer Catch turns into a rollback and the returned
                        ' text.
                        boolValue = delConsumeBudget(lstBudgetConsumedRecovory)
                    Catch ex As BudgetException

                        WO_No = ex.BudgetResponse.ClientMessage.ToString
                        Throw New Exception(WO_No)
                    Catch ex As Exception

                        WO_No = ex.Message.ToString
                        Throw New Exception(WO_No)

                    End Try
                    ' False from the delegate rolls back every header, line and schedule row; the
                    ' Finally still closes the connection after Return "Fail".
                    If boolValue Then
                        objTrans.Commit()
                    Else
                        objTrans.Rollback()
                        Return "Fail"
                    End If
                Else
                    ' When budget checking is off, the collected entries are discarded and the
                    ' writes commit directly.
                    objTrans.Commit()
                End If

                ' The Integer id is converted implicitly to its decimal text, so 1234 becomes
                ' "1234".
                WO_No = WODetail_Id
            Else
                WO_No = "Fail"
                objTrans.Rollback()

            End If

        Catch ex As Exception
            ' Any failure after the transaction began ends here: the message becomes the result
            ' and every write is undone.
            WO_No = ex.Message.ToString
            objTrans.Rollback()

        Finally
            ' The connection is closed and disposed before the transaction object; this runs on
            ' success, on rollback and on the early Return.
            objCon.Close()
            objCon.Dispose()
            objTrans.Dispose()
        End Try
        Return WO_No

    End Function

    ''' <summary>
    ''' Adds detail lines to existing work orders in one transaction, and can first record a new
    ''' revision. Each line carries its own WO_No, so the lines need not share one header. It
    ''' returns the id of the last line written as text, "Fail", or an error message. The budget is
    ''' validated before the connection opens, in the same way as in
    ''' WOHeaderDetailInsertWithTransaction.
    ''' </summary>
    Function WODetailInsertWithTransaction(ByRef objWOH As WOHeaderDetail, isNewRevision As Boolean, NewWO_No As Integer, currentDate As Date, strRemark As String, userName As String, delValiateBudget As delValidateBudgetMultiple, delConsumeBudget As delConsumeBudgetMultiple, IsBudgetCheckApplicable As Boolean) As String
        Dim WO_No As String = ""
        Dim objSql As New SQLHelper
        Dim IsTaskBudgetValid As Boolean
        Try

            If IsBudgetCheckApplicable Then

                IsTaskBudgetValid = delValiateBudget.Invoke(objWOH.BudgetHeadId, objWOH.BudgetAmount)

            End If
        Catch ex As BudgetException

            WO_No = ex.BudgetResponse.ClientMessage.ToString
            Return WO_No

        Catch ex As Exception

            WO_No = ex.Message.ToString
            Return WO_No

        End Try
        Dim objCon As New SqlConnection(SQLHelper.strConnectionString)
        If objCon.State = ConnectionState.Closed Then
            objCon.Open()
        End If
        Dim objTrans As SqlTransaction = objCon.BeginTransaction
        Dim lstBudgetConsumedRecovory As New List(Of BudgetConsumeRecovery)

        Try

            ' With isNewRevision, the header revision update and the revision insert run on this
            ' transaction before any line is written. If either helper returns 0, including when
            ' it caught an exception, the whole call ends in the outer Catch and rolls back.
            If isNewRevision Then
                Dim Retval = 0

                Retval = WOHeaderRevisionUpdate(objCon, objTrans, NewWO_No)
                If Retval = 0 Then
                    Throw New Exception("WO Revision Update Fail!")
                End If
                Retval = WOHeaderRevisionsInsert(objCon, objTrans, NewWO_No, currentDate, strRemark, userName)
                If Retval = 0 Then
                    Throw New Exception("WO Revision Insert Fail!")
                End If
            End If

            Dim ht As New Dictionary(Of String, Object)
            Dim intRetval As Integer = 0
            Dim WODetail_Id As Integer = 0
            'Insert for WO Detail
            For Each objWOD As WODetail In objWOH.WODetailList
                ' This is reset for each line, so after the loop it holds only the last line's id.
                WODetail_Id = 0
                Dim Retval = 0
                ht = New Dictionary(Of String, Object)
                Dim lstParamName As List(Of String)
                lstParamName = New List(Of String)

                ht.Add("@WO_No", objWOD.WO_No)
                ht.Add("@WODetail_Id", 0)
                ht.Add("@Labour_No", objWOD.Labour_No)
                ht.Add("@Qty", objWOD.Qty)
                ht.Add("@Rate", objWOD.Rate)
                ht.Add("@Specifications", objWOD.Specifications)
                ht.Add("@Brand_Id", objWOD.Brand_Id)
                ht.Add("@Discount", objWOD.Discount)
                ht.Add("@RMDetail_Id", objWOD.RMDetail_Id)
                ht.Add("@WODetail_Status", objWOD.WODetail_Status)
                ht.Add("@Task_No", objWOD.Task_No)
                ht.Add("@Retaintion", objWOD.Retaintion)
                ht.Add("@Work_Tax", objWOD.Work_Tax)
                ht.Add("@Start_Date", objWOD.Start_Date)
                ht.Add("@Completion_date", objWOD.Completion_date)
                ht.Add("@STax", objWOD.STax)
                ht.Add("@VATOnPer", objWOD.VATOnPer)
                ht.Add("@STOnPer", objWOD.STOnPer)
                ht.Add("@VATONRateVar", objWOD.VATONRateVar)
                ht.Add("@VATONQtyVar", objWOD.VATONQtyVar)
                ht.Add("@STONRateVar", objWOD.STONRateVar)
                ht.Add("@STONQtyVar", objWOD.STONQtyVar)
                ht.Add("@UsrNm", objWOD.UsrNm)
                ht.Add("@CompNm", objWOD.CompNm)
                ht.Add("@Web", 1)

                lstParamName = New List(Of String)
                lstParamName.Add("@WODetail_Id")
                Try
                    ' No nonzero check follows here: every line is charged to the budget and gets
                    ' payment schedule rows, whatever id is read back.
                    objSql.ExecuteStoredProcedure_withCon(objCon, objTrans, "SP_WODetail_InsertUpdate", ht, lstParamName)
                    Retval = Convert.ToInt32(ht("@WODetail_Id"))
                    WODetail_Id = Retval
                    Dim taxableAmount As Decimal
                    taxableAmount = Val(Val(objWOD.Qty) * Val(Val(objWOD.Rate)))
                    taxableAmount = taxableAmount + taxableAmount * Val(objWOD.Work_Tax) * Val(objWOD.VATOnPer) * 0.0001 + taxableAmount * Val(objWOD.STax) * Val(objWOD.STOnPer) * 0.0001

                    Dim taxfromSide As Decimal = 0
                    taxfromSide = objWOD.TotalTax
                    taxableAmount += taxfromSide
                    Dim BudgetConsumedDetail As New BudgetConsumeRecovery
                    BudgetConsumedDetail.TaskNo = objWOD.Task_No
                    BudgetConsumedDetail.Ref_Type = BudgetRefType.WODetailId
                    BudgetConsumedDetail.Ref_Id = Retval
                    BudgetConsumedDetail.Remark = "Budget Consumed Reference to WO Detail Id:" & Retval
                    BudgetConsumedDetail.UserName = objWOD.UsrNm
                    BudgetConsumedDetail.CompName = objWOD.CompNm
                    BudgetConsumedDetail.WB_Id = objWOD.BudgetHeadId
                    BudgetConsumedDetail.Amount = taxableAmount * -1
                    lstBudgetConsumedRecovory.Add(BudgetConsumedDetail)

                    'insert PS from template

                    Dim dt As New DataTable
                    ht = New Dictionary(Of String, Object)
                    ht.Add("@PS_ID", objWOD.PaymentSchedule)
                    ht.Add("@GUID", objWOD.GUID)
                    dt = objSql.GetMultipleResultSets(objCon, objTrans, "SP_Web_PSTemplateDetails", ht).Tables(0)
                    Dim inti As Integer = 0
                    If dt.Rows.Count > 0 Then
                        For inti = 0 To dt.Rows.Count - 1
                            ht = New Dictionary(Of String, Object)
                            ht.Add("@PS_Id", 0)
                            ' Template descriptions are trimmed on this path, which the header
                            ' path does not do.
                            ht.Add("@PS_Description", dt.Rows(inti)("PS_Desc").ToString().Trim())
                            ht.Add("@PS_Percent", Val(dt.Rows(inti)("Ps_Percent")))
                            ht.Add("@WoDetail_Id", Retval)
                            ht.Add("@UserName", objWOD.UsrNm)
                            objSql.ExecuteStoredProcedure(objCon, objTrans, "SP_PS_InsertUpdate", ht)
                        Next
                    End If

                Catch ex As Exception
                    Throw New Exception(ex.Message)
                End Try
            Next
            Dim boolValue As Boolean = False
            If IsBudgetCheckApplicable Then
                Try

                    boolValue = delConsumeBudget(lstBudgetConsumedRecovory)
                Catch ex As BudgetException

                    WO_No = ex.BudgetResponse.ClientMessage.ToString
                    Throw New Exception(WO_No)
                Catch ex As Exception

                    WO_No = ex.Message.ToString
                    Throw New Exception(WO_No)

                End Try
                If boolValue Then
                    objTrans.Commit()
                Else
                    objTrans.Rollback()
                    Return "Fail"
                End If
            Else
                objTrans.Commit()
            End If
            ' An empty detail list leaves WODetail_Id at 0, so the result is "Fail" even though
            ' the commit above has already run, revision rows included.
            If WODetail_Id > 0 Then
                WO_No = WODetail_Id
            Else
                WO_No = "Fail"
                ' After Commit or Rollback the transaction's Connection is Nothing, so this guard
                ' skips a second Rollback, which would throw.
                If objTrans.Connection IsNot Nothing Then
                    objTrans.Rollback()
                End If
            End If


        Catch ex As Exception
            WO_No = ex.Message.ToString
            objTrans.Rollback()
        Finally
            objCon.Close()
            objCon.Dispose()
            objTrans.Dispose()
        End Try
        Return WO_No

    End Function

   
    Public Function WOHeaderInsertUpdate(ByVal arrList As ArrayList, UserName As String) As Integer

        Dim objSql As New SQLHelper

        Dim lstParamName As New List(Of String)
        Dim ht As New Dictionary(Of String, Object)


        ht.Add("@WO_No", arrList(0))
        ht.Add("@Contractor_Id", arrList(1))
        ht.Add("@Wo_Date", arrList(2))
        ht.Add("@ValidTill_Date", arrList(3))
        ht.Add("@Project_Id", arrList(4))
        ht.Add("@WO_Status", arrList(5))
        ht.Add("@Remark_Print", arrList(6))
        ht.Add("@Remark", arrList(7))
        ht.Add("@Category_id", arrList(8))
        ht.Add("@MatAmt", arrList(9))
        ht.Add("@CommencementDate", arrList(10))
        ht.Add("@CompletionDate", arrList(11))
        ht.Add("@MaxAdv", arrList(12))
        ht.Add("@WO_Title", arrList(13))
        ht.Add("@TDSAC", arrList(14))
        ht.Add("@WOType_Id", arrList(15))
        ht.Add("@MaxRet", arrList(16))
        ht.Add("@STS_Id", arrList(17))
        ht.Add("@WCT", arrList(18))
        ht.Add("@WCTPer", arrList(19))
        ht.Add("@UserName", UserName)
        ht.Add("@State_id", arrList(20))
        ht.Add("@PF_Empl_Per", arrList(21))
        ht.Add("@PF_Empr_Per", arrList(22))
        ht.Add("@ESI_Empl_Per", arrList(23))
        ht.Add("@ESI_Empr_Per", arrList(24))
        ht.Add("@Labour_Cess_OnPer", arrList(26))
        ht.Add("@Labour_Cess_Per", arrList(25))
        ht.Add("@Insurance_Cess_Per", arrList(27))
        lstParamName.Add("@WO_No")
        objSql.ExecuteStoredProcedure("SP_WOHeader_InsertUpdate", ht, lstParamName)
        Return (Val(ht("@WO_No")))
    End Function

    ''' <summary>
    ''' Writes a revision row on the caller's connection and transaction. Any exception becomes a
    ''' result of 0, which WODetailInsertWithTransaction treats as failure, so no exception from
    ''' here reaches the caller.
    ''' </summary>
    Public Function WOHeaderRevisionsInsert(ByVal objConn As SqlConnection, ByVal objTrans As SqlTransaction, ByVal WO_No As Integer, ByVal WORev_Date As Date, ByVal WORev_Remark As String, ByVal UserName As String) As Integer

        Dim objSql As New SQLHelper
        Dim I As Integer = 0
        I = 0
        Try
            Dim lstParamName As New List(Of String)
            Dim ht As New Dictionary(Of String, Object)


            ht.Add("@WO_No", WO_No)
            ht.Add("@WORev_Date", WORev_Date)
            ht.Add("@WORev_Remark", WORev_Remark)
            ht.Add("@UserName", UserName)

            I = objSql.ExecuteStoredProcedure(objConn, objTrans, "SP_WOHeaderRevisions_Insert", ht)
        Catch ex As Exception
            I = 0
            ' The jump lands on the label just below, so it has the same effect as falling
            ' through.
            GoTo Exit_Function
        End Try
Exit_Function:
        Return I
    End Function
    ''' <summary>
    ''' Runs the header revision update on the caller's connection and transaction; any exception is
    ''' caught and reported as 0, and otherwise the helper's result is returned.
    ''' </summary>
    Public Function WOHeaderRevisionUpdate(ByVal objConn As SqlConnection, ByVal objTrans As SqlTransaction, ByVal WO_No As Integer) As Integer
        Dim objSql As New SQLHelper
        Dim Retval As Integer = 0

        Try
            Dim lstParamName As New List(Of String)
            Dim ht As New Dictionary(Of String, Object)
            ht.Add("@WO_No", WO_No)
            Retval = objSql.ExecuteStoredProcedure(objConn, objTrans, "SP_Web_WOHeaderRevisionUpdate", ht)
        Catch ex As Exception
            Retval = 0
        End Try
        Return Retval
    End Function


    Function WODetailInsertUpdate(ByVal arrList As ArrayList) As Integer

        Dim objSql As New SQLHelper
        Dim lstParamName As New List(Of String)
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@WO_No", arrList(0))
        ht.Add("@WODetail_Id", arrList(1))
        ht.Add("@Labour_No", arrList(2))
        ht.Add("@Qty", arrList(3))
        ht.Add("@Rate", arrList(4))
        ht.Add("@Specifications", arrList(5))
        ht.Add("@Brand_Id", arrList(6))
        ht.Add("@Discount", arrList(7))
        ht.Add("@RMDetail_Id", arrList(8))
        ht.Add("@WODetail_Status", arrList(9))
        ht.Add("@Task_No", arrList(10))
        ht.Add("@Retaintion", arrList(11))
        ht.Add("@Work_Tax", arrList(12))
        ht.Add("@Start_Date", arrList(13))
        ht.Add("@Completion_date", arrList(14))
        ht.Add("@STax", arrList(15))
        ht.Add("@VATOnPer", arrList(16))
        ht.Add("@STOnPer", arrList(17))
        ht.Add("@VATONRateVar", arrList(18))
        ht.Add("@VATONQtyVar", arrList(19))
        ht.Add("@STONRateVar", arrList(20))
        ht.Add("@STONQtyVar", arrList(21))
        ht.Add("@UsrNm", arrList(22))
        ht.Add("@CompNm", arrList(23))
        lstParamName.Add("@WODetail_Id")
        objSql.ExecuteStoredProcedure("SP_WODetail_InsertUpdate", ht, lstParamName)
        Return (Val(ht("@WODetail_Id")))
    End Function

    ''' <summary>
    ''' UserName is an Int32 here, unlike the String user names elsewhere in the class; the helper's
    ''' return value is passed straight back.
    ''' </summary>
    Function ReqisitionWOUpdate(ByVal Requisition_Id As Int32, ByVal WODetail_Id As Int32, ByVal Qty As Decimal, ByVal UserName As Int32) As Integer

        Dim objSql As New SQLHelper
        Dim lstParamName As New List(Of String)
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@Requisition_Id", Requisition_Id)
        ht.Add("@WODetail_Id", WODetail_Id)
        ht.Add("@Qty", Qty)
        ht.Add("@UserName", UserName)
        Return objSql.ExecuteStoredProcedure("Sp_Reqisition_WOUpdate", ht)

    End Function
    ''' <summary>
    ''' Writes one payment schedule row on its own connection; the transactional methods run the
    ''' same procedure inside their transaction instead of calling this method.
    ''' </summary>
    Public Function PSInsertUpdate(ByVal PS_Id As Int32, ByVal PS_Description As String, ByVal PS_Percent As Decimal, ByVal WoDetail_Id As Int32, ByVal UserName As String) As Integer

        Dim objSql As New SQLHelper
        Dim lstParamName As New List(Of String)
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@PS_Id", PS_Id)
        ht.Add("@PS_Description", PS_Description)
        ht.Add("@PS_Percent", PS_Percent)
        ht.Add("@WoDetail_Id", WoDetail_Id)
        ht.Add("@UserName", UserName)
        Return objSql.ExecuteStoredProcedure("SP_PS_InsertUpdate", ht)
    End Function
    ''' <summary>
    ''' Performs the same template read as the transactional methods, but outside any transaction.
    ''' </summary>
    Function PSTemplateDetails(ByVal PS_ID As Int32, ByVal GUID As Int32) As DataTable
        Dim objSql As New SQLHelper
        Dim dt As DataTable
        Dim lstParamName As New List(Of String)
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@PS_ID", PS_ID)
        ht.Add("@GUID", GUID)
        dt = objSql.GetMultipleResultSets("SP_Web_PSTemplateDetails", ht).Tables(0)
        Return dt

    End Function
    ''' <summary>
    ''' Needs no parameters and keeps only the first table.
    ''' </summary>
    Public Function GetLRMHeader() As DataTable
        Dim obj As New SQLHelper
        Dim dr As DataTable
        dr = obj.GetMultipleResultSets("SP_Web_GetLRMHeader").Tables(0)
        Return dr
    End Function

    ''' <summary>
    ''' Looks up contractor rates for a library, labour item, rate master and contractor.
    ''' </summary>
    Public Function GetContractorRateList(ByVal Library_id As Int32, ByVal Labour_Id As Int32, ByVal LRM_Id As Int32, ByVal contractor_id As Int32) As DataTable
        Dim obj As New SQLHelper
        Dim lstparam As New List(Of String)
        Dim dr As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@Library_id", Library_id)
        ht.Add("@Labour_Id", Labour_Id)
        ht.Add("@LRM_Id", LRM_Id)
        ht.Add("@contractor_id", contractor_id)
        dr = obj.GetMultipleResultSets("SP_Web_GetContractorRateList", ht).Tables(0)
        Return dr

    End Function

    Public Function GetContractorRateList1(ByVal Library_id As Int32, ByVal Labour_Id As Int32, ByVal contractor_id As Int32) As DataTable
        Dim obj As New SQLHelper
        Dim lstparam As New List(Of String)
        Dim dr As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@Library_id", Library_id)
        ht.Add("@Labour_Id", Labour_Id)
        ht.Add("@LRM_Id", 0)
        ht.Add("@contractor_id", contractor_id)
        dr = obj.GetMultipleResultSets("SP_Web_GetContractorRateList", ht).Tables(0)
        Return dr

    End Function


    ''' <summary>
    ''' Filters work orders by task, labour item and library number.
    ''' </summary>
    Public Function GetWorkOrderListTaskWise(ByVal task_no As Int32, Labour_No As Int32, Lib_No As Int32) As DataTable
        Dim obj As New SQLHelper
        Dim lstparam As New List(Of String)
        Dim dr As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@task_no", task_no)
        ht.Add("@Labour_No", Labour_No)
        ht.Add("@Lib_No", Lib_No)
        dr = obj.GetMultipleResultSets("sp_Web_GetWorkOrderListTaskWise", ht).Tables(0)
        Return dr

    End Function
    ''' <summary>
    ''' Returns the first table for one work order number.
    ''' </summary>
    Function GetWOSrNo(ByVal WO_No As Int32) As DataTable
        Dim obj As New SQLHelper
        Dim lstparam As New List(Of String)
        Dim dr As DataTable
        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@WO_No", WO_No)
        dr = obj.GetMultipleResultSets("SP_Web_GetWOSrNo", ht).Tables(0)
        Return dr
    End Function

    

    ''' <summary>
    ''' Calls a procedure in another database on the same server through a database-qualified name
    ''' with the default schema, and uses the single-table helper instead of taking Tables(0).
    ''' </summary>
    Function GetAppDocuments(ByVal DocRefID As Int32, ByVal DocTypeID As Int32, ByVal GUID As Int32) As DataTable

        Dim obj As New SQLHelper
        Dim dtDocs As New DataTable

        Dim ht As New Dictionary(Of String, Object)

        ht.Add("@Ref_ID", DocRefID)
        ht.Add("@Doc_typeID", DocTypeID)
        ht.Add("@GUID", GUID)
        dtDocs = obj.GetSingleTableResultSet("TeldarexAdmin..Sp_web_GetAppDocuments", ht)
        Return dtDocs


    End Function

    ''' <summary>
    ''' Returns 0 when the procedure completes and 1 when it raises a SqlException, so the procedure
    ''' reports a refusal only by raising a SQL error; its result is not read, and any other
    ''' exception type reaches the caller.
    ''' </summary>
    Public Function WODValidatedForBudget(ByVal ProjNo As Integer, ByVal TaskNo As Integer, ByVal WO_Amt As Decimal, ByVal WO_Date As Date) As Integer


        Dim objSql As SQLHelper
        Dim Retval As Integer = 0

        Try
            objSql = New SQLHelper

            Dim ht As New Dictionary(Of String, Object)
            ht.Add("@ProjNo", ProjNo)
            ht.Add("@TaskNo", TaskNo)
            ht.Add("@WO_Amt", WO_Amt)
            ht.Add("@WO_Date", WO_Date)
            objSql.ExecuteStoredProcedure("SP_WODValidatedForBudget", ht)

            Retval = 0

        Catch ex As SqlException

            Retval = 1


        End Try
        Return Retval
    End Function

    ''' <summary>
    ''' Runs on its own connection for one line id and returns the helper's result unchanged; the
    ''' transactional methods use the consume delegate instead.
    ''' </summary>
    Public Function AddWOBudgetConsumed(ByVal WODetail_Id As Integer, ByVal UserName As String, ByVal CompName As String) As Integer


        Dim objSql As New SQLHelper

        Dim lstParamNm As New List(Of String)
        Dim ht As New Dictionary(Of String, Object)

        ht.Add("@WODetail_Id", WODetail_Id)
        ht.Add("@UserName", UserName)
        ht.Add("@CompName", CompName)
        Return objSql.ExecuteStoredProcedure("SP_AddWOBudgetConsumed", ht)
    End Function


End Class
