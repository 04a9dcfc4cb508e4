' Wraps stored procedures for contractor advance and debit vouchers: browsing, type lookups,
' billed and paid totals, insert, approve and delete. Each method builds a fresh SQLHelper and a
' name-to-value parameter dictionary, calls one procedure, and shapes the result as a table,
' DataSet, number or message string. Output values, such as error messages and the new voucher id
' and number, are read back from that same dictionary after the call. Their names and sizes are
' listed separately. Calls share no state, except in the transactional delete. There, the caller's
' connection and transaction are committed or rolled back and then closed here.
Imports HEntityFramework
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient

Public Class AdvanceAndDebitDL

    ''' <summary>
    ''' Returns the first table of the result, or Nothing when the helper gives no DataSet or a
    ''' DataSet with no tables, so callers must test for Nothing before reading rows.
    ''' </summary>
    Public Function LoadDebitCreditType(Option_Id As Integer) As DataTable
        Dim ObjDS As DataSet
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
                lobjparam.Add("@Option_Id", Option_Id)
        ObjDS = New DataSet
        ObjDS = pobjSQLHelper.GetMultipleResultSets("sp_web_GetDebitCreditType", lobjparam, Nothing)
        If Not IsNothing(ObjDS) Then
            If ObjDS.Tables.Count > 0 Then
                Return ObjDS.Tables(0)
            Else
                Return Nothing
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Fetches the full browse result for the filters and then pages it in memory.
    ''' FilterDataPageWise cuts the pageIndex and intPageSize window out of the first table, so the
    ''' procedure itself receives no paging values.
    ''' </summary>
    Public Function GetAdvanceAndDebitsBrowse(pageIndex As Integer,intPageSize As Integer,  dtFromDate as String, dtToDate As String, cont_no As Integer, CVoucher_Type As Integer, wo_no As Integer, proj_no As Integer, is_Approved As Integer, UnbilledOnly As Integer, NormalOnly As Integer,GUID as Integer) As DataSet

        Dim ObjSQLHelper As New SQLHelper
        Dim ProcedureName As String
        Dim ObjDictionary As Dictionary(Of String, Object)
        ProcedureName = "sp_web_GetAdvanceAndDebitsBrowse"

        ObjDictionary = New Dictionary(Of String, Object)
        ' In VB, comparing a String to Nothing is true for both Nothing and an empty string, so a
        ' blank date is passed as given. Any other text goes through Convert.ToDateTime, which
        ' throws FormatException for text such as "abc".
        If dtFromDate = Nothing Then
            ObjDictionary.Add("@FromDate ", dtFromDate)
        Else
            ObjDictionary.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            ObjDictionary.Add("@ToDate  ", dtToDate)
        Else

            ObjDictionary.Add("@ToDate  ", Convert.ToDateTime(dtToDate))
        End If
        ObjDictionary.Add("@cont_no", cont_no)
        ObjDictionary.Add("@CVoucher_Type", CVoucher_Type)
        ObjDictionary.Add("@wo_no", wo_no)
        ObjDictionary.Add("@proj_no", proj_no)
        ObjDictionary.Add("@is_Approved", is_Approved)
        ObjDictionary.Add("@UnbilledOnly", UnbilledOnly)
        ObjDictionary.Add("@NormalOnly", NormalOnly)
        ObjDictionary.Add("@GUID",GUID)
        Dim ObjDataSet As New DataSet
        ObjDataSet = ObjSQLHelper.GetMultipleResultSets(ProcedureName, ObjDictionary, Nothing)
        ' Tables(0) is read directly, so a result with no tables raises an exception here instead
        ' of giving an empty page.
        Return ObjSQLHelper.FilterDataPageWise(ObjDataSet.Tables(0), pageIndex, intPageSize)
    End Function
    ''' <summary>
    ''' Returns Nothing rather than an empty table when the procedure yields no rows, so callers
    ''' test for Nothing, not Rows.Count.
    ''' </summary>
    Public Function GetVoucherTypeAndWO(cvoucher_Id As Integer) As DataTable
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@cvoucher_Id", cvoucher_Id)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetVoucherTypeAndWOFromVoucherID", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return ObjDT
        Else
            Return Nothing
        End If
    End Function
    Public Function ContVoucherApprove(VID As Integer, UserNm As String, CompName As String) As String
        Dim pobjsqlHelper As New SQLHelper
        Dim strErrorMsg As New List(Of String)
        Dim intFieldLenght As New List(Of Integer)

        Dim lobjParams As Dictionary(Of String, Object)
        Try
            lobjParams = New Dictionary(Of String, Object)

            lobjParams.Add("@VID", VID)
            lobjParams.Add("@UserNm", UserNm)
            lobjParams.Add("@CompName", CompName)
            ' @ErrorMsg starts empty and is declared as an output of length 100 through the two
            ' parallel lists below. The lists must stay index-aligned, with the name at position n
            ' matching the size at position n.
            lobjParams.Add("@ErrorMsg", "")

            strErrorMsg.Add("@ErrorMsg")
            intFieldLenght.Add(100)

            pobjsqlHelper.ExecuteStoredProcedure("SP_Web_ContVoucher_Approve", lobjParams, strErrorMsg, intFieldLenght)

        Catch ex As SqlException
            Return ex.Message.ToString
        Catch ex As Exception
            Return ex.Message.ToString
        End Try
        ' Reached only when the call did not throw; the value is read back from the dictionary
        ' entry after the helper has run.
        Return lobjParams("@ErrorMsg").ToString
    End Function
    ''' <summary>
    ''' Transactional delete: the caller opens objConn and begins objTrans, and this method then
    ''' owns both. It commits or rolls back, then closes and disposes both, so neither may be used
    ''' after it returns. The budget delegate runs before the commit decision, so a failed budget
    ''' reversal also undoes the delete.
    ''' </summary>
    Public Function ContVoucher_Delete(ByRef objConn As SqlConnection, ByRef objTrans As SqlTransaction, VID As Integer, UserNm As String, objBudget As BudgetConsumeRecovery, delConsumeBudgetSingle As delConsumeBudgetSingle, IsBudgetCheckApplicable As Boolean) As String
        Dim pobjSQLHelper As New SQLHelper
        Dim strMessage As String = ""
        Dim intResult As Integer = 0
        Try
            Dim strErrorMsg As New List(Of String)
            Dim intFieldLenght As New List(Of Integer)

            Dim lobjParams As Dictionary(Of String, Object)

            lobjParams = New Dictionary(Of String, Object)
            lobjParams.Add("@VID", VID)
            lobjParams.Add("@UserName", UserNm)
            lobjParams.Add("@ErrorMsg", "")
            strErrorMsg.Add("@ErrorMsg")
            intFieldLenght.Add(100)
            ' The helper's return value is treated as the delete's outcome: above zero counts as
            ' success, zero or less leads to rollback.
            intResult = pobjSQLHelper.ExecuteStoredProcedure(objConn, objTrans, "SP_Web_ContVoucher_Delete", lobjParams, strErrorMsg, intFieldLenght)
            ' The message is captured before the commit decision. It is kept on success and
            ' replaced by "Fail" or an exception message on every rollback path.
            strMessage = lobjParams("@ErrorMsg").ToString()
            If intResult > 0 Then
                Dim blnBudgetConsumeRc As Boolean = False
                ' When budget checking is off, the delete commits without touching objBudget or
                ' calling the delegate.
                If IsBudgetCheckApplicable Then
                    Try
                        blnBudgetConsumeRc = delConsumeBudgetSingle(objBudget)
                    Catch ex As Exception
                        ' Rethrowing sends the delegate's failure to the outer Catch, which rolls
                        ' back and returns this same message text.
                        Throw New Exception(ex.Message.ToString)
                    End Try
                    ' Worked case: intResult 1 with the delegate returning False rolls back and
                    ' gives "Fail"; returning True commits and keeps the @ErrorMsg text.
                    If blnBudgetConsumeRc = True Then
                        objTrans.Commit()
                    Else
                        objTrans.Rollback()
                        strMessage = "Fail"
                    End If
                Else
                    objTrans.Commit()
                End If
            Else
                'rollback transaction
                objTrans.Rollback()
                strMessage = "Fail"
            End If
        Catch ex As Exception
            'rollback transaction 
            objTrans.Rollback()
            strMessage = ex.Message.ToString()
        Finally
            ' The Finally block runs on success, rollback and exception paths alike, so this
            ' method, not the caller, releases the connection and transaction.
            objConn.Close()
            objConn.Dispose()
            objTrans.Dispose()
        End Try
        Return strMessage
    End Function
    Public Function ContVoucher_Delete(VID As Integer, UserNm As String) As String
        Dim pobjsqlHelper As New SQLHelper
        Dim strErrorMsg As New List(Of String)
        Dim intFieldLenght As New List(Of Integer)

        Dim lobjParams As Dictionary(Of String, Object)
            lobjParams = New Dictionary(Of String, Object)
            lobjParams.Add("@VID", VID)
            lobjParams.Add("@UserName", UserNm)
            lobjParams.Add("@ErrorMsg", "")
            strErrorMsg.Add("@ErrorMsg")
            intFieldLenght.Add(100)

        pobjsqlHelper.ExecuteStoredProcedure("SP_Web_ContVoucher_Delete", lobjParams, strErrorMsg, intFieldLenght)

        Return lobjParams("@ErrorMsg").ToString

    End Function


    ''' <summary>
    ''' Returns Nothing for an empty result, like the other table lookups here that test Rows.Count.
    ''' </summary>
    Function GetAccountSDetailFromProject(ProjNo As Integer) As DataTable
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@ProjNo", ProjNo)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetAccountSDetailFromProject", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return ObjDT
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Executed_By defaults to 0 and is always added, so omitting it sends 0 rather than leaving
    ''' the parameter out.
    ''' </summary>
    Function GetApprovedRABills(ProjNo As Integer, Wo_no As Integer, Optional Executed_By As Integer = 0) As DataTable
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@ProjNo", ProjNo)
        lobjparam.Add("@Wo_no", Wo_no)
        lobjparam.Add("@Executed_By", Executed_By)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetApprovedRABills", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return ObjDT
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Reads Tot_Billed from the first row only and converts it with CType, which needs a numeric,
    ''' non-null value; no rows gives 0.00.
    ''' </summary>
    Function GetBilledAmount_wo(ProjNo As Integer, Wo_no As Integer, Executed_By As Integer) As Double
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@ProjNo", ProjNo)
        lobjparam.Add("@Wo_no", Wo_no)
        lobjparam.Add("@Executed_By", Executed_By)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetBilledAmount_wo", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return CType(ObjDT.Rows(0)("Tot_Billed"), Double)
        Else
            Return 0.00
        End If
    End Function

    ''' <summary>
    ''' Same shape as GetBilledAmount_wo, but reads PaidAmount and sends no executor filter. Because
    ''' no rows yields 0.00, a zero result looks the same as an empty result.
    ''' </summary>
    Function GetPaidAmount_wo(ProjNo As Integer, Wo_no As Integer) As Double
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@ProjNo", ProjNo)
        lobjparam.Add("@Wo_no", Wo_no)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetPaidAmount_wo", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return CType(ObjDT.Rows(0)("PaidAmount"), Double)
        Else
            Return 0.00
        End If
    End Function

    Function GetBilledAmount_ra(ProjNo As Integer, Wo_no As Integer, ra_Billno As Integer) As Double
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@ProjNo", ProjNo)
        lobjparam.Add("@Wo_no", Wo_no)
        lobjparam.Add("@ra_Billno", ra_Billno)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetBilledAmount_ra", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return CType(ObjDT.Rows(0)("Tot_Billed"), Double)
        Else
            Return 0.00
        End If
    End Function
    ''' <summary>
    ''' Paid counterpart of GetBilledAmount_ra: returns the first row's PaidAmount, or 0.00 when the
    ''' procedure returns no rows.
    ''' </summary>
    Function GetPaidAmount_ra(ProjNo As Integer, Wo_no As Integer, ra_Billno As Integer) As Double
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@ProjNo", ProjNo)
        lobjparam.Add("@Wo_no", Wo_no)
        lobjparam.Add("@ra_Billno", ra_Billno)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetPaidAmount_ra", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return CType(ObjDT.Rows(0)("PaidAmount"), Double)
        Else
            Return 0.00
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing instead of an empty table when no supplier rows match Cont_no and GUID.
    ''' </summary>
    Function GetRegisteredSuppliers_ForMatAdv(Cont_no As Integer,GUID as Integer) As DataTable
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@Cont_no", Cont_no)
        lobjparam.Add("@GUID",GUID)
        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetRegisteredSuppliers_ForMatAdv", lobjparam, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return ObjDT
        Else
            Return Nothing
        End If
    End Function


    Public Function ContVoucher_Insert(CVoucher_Id As Integer,
               CVoucher_Type As Integer,
               CVoucher_Date As DateTime,
               Cont_No As Integer,
               CVoucher_No As String,
               Amount As Double,
               Narration As String,
               WO_No As Integer,
               Is_Approved As Integer,
               Voucher_No As Integer,
               Remark As String,
               ProjNo As Integer,
               UserNm As String,
                     ExecBy As Integer, DrCrType As Integer,
                     Bank_Acc_No As Integer, raBill_id As Integer,
                     ByVal ref As Integer) As List(Of String)


        Dim pobjsqlHelper As New SQLHelper
        Dim strErrorMsg As New List(Of String)
        Dim intFieldLenght As New List(Of Integer)

        Dim lobjParams As Dictionary(Of String, Object)
        Dim lstResult As List(Of String)

        lobjParams = New Dictionary(Of String, Object)
        lobjParams.Add("@CVoucher_Id", CVoucher_Id)
        lobjParams.Add("@CVoucher_Type", CVoucher_Type)
        ' For a DateTime, Nothing means its default value, DateTime.MinValue. Both branches add
        ' the same date, because Convert.ToDateTime returns a DateTime argument unchanged.
        If CVoucher_Date = Nothing Then
            lobjParams.Add("@CVoucher_Date ", CVoucher_Date)
        Else
            lobjParams.Add("@CVoucher_Date ", Convert.ToDateTime(CVoucher_Date))
        End If
        lobjParams.Add("@Cont_No", Cont_No)
        lobjParams.Add("@CVoucher_No", CVoucher_No)
        lobjParams.Add("@Amount", Amount)
        lobjParams.Add("@Narration", Narration)
        lobjParams.Add("@WO_No ", WO_No)
        lobjParams.Add("@Is_Approved", Is_Approved)
        lobjParams.Add("@Voucher_No", Voucher_No)
        lobjParams.Add("@Remark", Remark)
        lobjParams.Add("@ProjNo", ProjNo)
        lobjParams.Add("@UserNm", UserNm)
        lobjParams.Add("@ExecBy", ExecBy)
        lobjParams.Add("@DrCrType", DrCrType)
        lobjParams.Add("@Ref_Id", ref)
        lobjParams.Add("@Bank_Acc_No", Bank_Acc_No)
        lobjParams.Add("@raBill_id", raBill_id)

        ' The input values of @CVoucher_Id and @CVoucher_No are also declared as outputs of size
        ' 100 each; the name and size lists must stay in matching order.
        strErrorMsg.Add("@CVoucher_Id")
        intFieldLenght.Add(100)
        strErrorMsg.Add("@CVoucher_No")
        intFieldLenght.Add(100)

        pobjsqlHelper.ExecuteStoredProcedure("SP_Web_ContVoucher_InsertAuthority", lobjParams, strErrorMsg, intFieldLenght)

        lstResult = New List(Of String)

        ' ToString needs both entries to be non-null after the call; the id comes back as text, so
        ' callers parse it if they need a number.
        lstResult.Add(lobjParams("@CVoucher_Id").ToString)
        lstResult.Add(lobjParams("@CVoucher_No").ToString)
        Return lstResult

    End Function

    Public Function ContVoucherDetail_Insert(CVoucher_Id As Integer, WODetail_Id As Integer, Amount As Double, Ref_Id As String, WC_Id As Integer, Tax_Scheme_Id As Integer, HSNSAC_Code As String) As String
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        lobjparam.Add("@CV_Id", CVoucher_Id)
        lobjparam.Add("@WODetail_Id", WODetail_Id)
        lobjparam.Add("@Amount", Amount)
        lobjparam.Add("@Ref_Id", Ref_Id)
        lobjparam.Add("@WC_Id", WC_Id)
        lobjparam.Add("@Tax_Scheme_Id", Tax_Scheme_Id)
        lobjparam.Add("@HSNSAC_Code ", HSNSAC_Code)
        pobjSQLHelper.ExecuteStoredProcedure("SP_CVDetail_InsertUpdate", lobjparam, Nothing, Nothing)

        Return Nothing

    End Function

    ''' <summary>
    ''' Sends no parameters and takes the new_id column of the first row, or 0 when the procedure
    ''' returns no rows.
    ''' </summary>
    Function GetNewIDContracting_config() As Integer
        Dim ObjDT As DataTable
        Dim pobjSQLHelper As New DataAccessLayer.SQLHelper
        Dim lobjparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

        ObjDT = New DataTable
        ObjDT = pobjSQLHelper.GetSingleTableResultSet("SP_Web_GetNewIDFromContracting_config", Nothing, Nothing)
        If ObjDT.Rows.Count > 0 Then
            Return CType(ObjDT.Rows(0)("new_id"), Integer)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Dim with = Nothing starts the Integer at 0. ProjectNo defaults to 0 and is sent either way;
    ''' the procedure's single value is returned as an Integer.
    ''' </summary>
    Function Get_WOdetail(WONo As Integer, ContractNo As Integer, Optional ProjectNo As Integer = 0) As Integer
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As Integer = Nothing
        lobjParam.Add("@WONo", WONo)
        lobjParam.Add("@ContractNo", ContractNo)
        lobjParam.Add("@ProjectNo", ProjectNo)
        intResult = pobjSQLHelper.GetSingleResult("SP_Web_Get_WOdetail", lobjParam, Nothing)
        Return intResult
    End Function
    ''' <summary>
    ''' Same pattern as Get_WOdetail, but ProjectNo is required; the procedure's single value is
    ''' returned as an Integer.
    ''' </summary>
    Function Get_Ra_Bills(WONo As Integer, ContractNo As Integer, ProjectNo As Integer) As Integer
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As Integer = Nothing
        lobjParam.Add("@WONo", WONo)
        lobjParam.Add("@ContractNo", ContractNo)
        lobjParam.Add("@ProjectNo", ProjectNo)
        intResult = pobjSQLHelper.GetSingleResult("SP_Web_Get_Ra_Bills", lobjParam, Nothing)
        Return intResult
    End Function
    ''' <summary>
    ''' Adds CVoucher_Id and CVoucher_Type to the work order, contract and project filters and
    ''' returns the single value as an Integer.
    ''' </summary>
    Function Get_Cont_Voucher(WONo As Integer, ContractNo As Integer, CVoucher_Id As Integer, CVoucher_Type As Integer, ProjectNo As Integer) As Integer
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As Integer = Nothing
        lobjParam.Add("@WONo", WONo)
        lobjParam.Add("@ContractNo", ContractNo)
        lobjParam.Add("@CVoucher_Id", CVoucher_Id)
        lobjParam.Add("@ProjectNo", ProjectNo)
        lobjParam.Add("@CVoucher_Type", CVoucher_Type)
        intResult = pobjSQLHelper.GetSingleResult("SP_Web_Get_Cont_Voucher", lobjParam, Nothing)
        Return intResult
    End Function
    Function Get_Sum_DetailHeader(WONo As Integer) As Integer
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As Integer = Nothing
        lobjParam.Add("@WO_No", WONo)
        intResult = pobjSQLHelper.GetSingleResult("SP_Web_Get_Sum_DetailHeader", lobjParam, Nothing)
        Return intResult
    End Function

    ''' <summary>
    ''' Same single-filter pattern as Get_Sum_DetailHeader, calling the RA bill sum procedure
    ''' instead.
    ''' </summary>
    Function Get_Sum_RABill(WONo As Integer) As Integer
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As Integer = Nothing
        lobjParam.Add("@WO_No", WONo)
        intResult = pobjSQLHelper.GetSingleResult("SP_Web_Get_Sum_RABill", lobjParam, Nothing)
        Return intResult
    End Function
    ''' <summary>
    ''' Adds CVoucher_Type to the work order filter, so the sum is taken for one voucher type.
    ''' </summary>
    Function Get_Sum_ContVoucher(WONo As Integer, CVoucher_Type As Integer) As Integer
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As Integer = Nothing
        lobjParam.Add("@WO_No", WONo)
        lobjParam.Add("@CVoucher_Type", CVoucher_Type)
        intResult = pobjSQLHelper.GetSingleResult("SP_Web_Get_Sum_ContVoucher", lobjParam, Nothing)
        Return intResult
    End Function

    ''' <summary>
    ''' Unlike the lookups that test Rows.Count, this returns the helper's table directly, so
    ''' callers must check for rows themselves.
    ''' </summary>
    Public Function Get_DataContVoucher(cvoucherId As Integer) As DataTable
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As DataTable = New DataTable
        lobjParam.Add("@CVoucher_Id", cvoucherId)
        intResult = pobjSQLHelper.GetSingleTableResultSet("SP_Web_Get_DataContVoucher", lobjParam, Nothing)
        Return intResult
    End Function
    ''' <summary>
    ''' Two-argument overload: filters advance vouchers by work order and executor through
    ''' sp_web_Getadvancevoucherlist.
    ''' </summary>
    Public Function Getadvancevoucherlist(WONo As Integer, ExeCuteby As Integer) As DataTable
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As DataTable = New DataTable
        lobjParam.Add("@WO_NO", WONo)
        lobjParam.Add("@executed_by", ExeCuteby)
        intResult = pobjSQLHelper.GetSingleTableResultSet("sp_web_Getadvancevoucherlist", lobjParam, Nothing)
        Return intResult
    End Function
    Public Function Getadvancevoucherlist(ProjNo As Integer, WONo As Integer, ContNoExeCuteby As Integer) As DataTable
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As DataTable = New DataTable
        lobjParam.Add("@Project_No", ProjNo)
        lobjParam.Add("@WO_NO", WONo)
        lobjParam.Add("@Cont_No", ContNoExeCuteby)
        intResult = pobjSQLHelper.GetSingleTableResultSet("SP_Get_ContVoucher_FromAccounts", lobjParam, Nothing)
        Return intResult
    End Function

    ''' <summary>
    ''' Returns the report rows for one voucher without an empty check.
    ''' </summary>
    Public Function GetVoucherDetailsForReport(ContVoucher_id As Integer) As DataTable
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As DataTable = New DataTable
        lobjParam.Add("@ContVoucher_id", ContVoucher_id)
        intResult = pobjSQLHelper.GetSingleTableResultSet("SP_Web_Get_ContVoucherDetailsForReport", lobjParam, Nothing)
        Return intResult
    End Function
    Public Function GetAccountVoucherDetails(ContVoucher_id As Integer) As DataTable
        Dim pobjSQLHelper As New SQLHelper
        Dim lobjParam As New Dictionary(Of String, Object)
        Dim intResult As DataTable = New DataTable
        lobjParam.Add("@CVoucher_Id", ContVoucher_id)
        intResult = pobjSQLHelper.GetSingleTableResultSet("sp_web_GetAccountVocherNoAdvanceVocherNo", lobjParam, Nothing)
        Return intResult
    End Function
    Public Function ExpRpt_AdvAndDebitBrowse(ProjId As String, ContractorID As String, WONo As String, dtFromDate As String, dtToDate As String, Pending As String, Approve As String, Status As String, Filter As String, PageIndex As Integer) As DataSet
        Dim ObjSQLHelper As New SQLHelper
        Dim ObjDictionary As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

ObjDictionary.Add("@proj_no", ProjId)
ObjDictionary.Add("@cont_no", ContractorID)
ObjDictionary.Add("@wo_no", WONo)
' Both dates are converted unconditionally, so an empty or unparsable string throws
' FormatException before any database call.
ObjDictionary.Add("@FromDate", Convert.ToDateTime(dtFromDate))
ObjDictionary.Add("@ToDate", Convert.ToDateTime(dtToDate))
ObjDictionary.Add("@UnbilledOnly", Pending)
ObjDictionary.Add("@NormalOnly", Approve)
ObjDictionary.Add("@is_Approved", Status)
ObjDictionary.Add("@CVoucher_Type", Filter)
ObjDictionary.Add("@PageIndex", PageIndex)
' Catalog.HighriseReports & ".." builds a three-part name, database..procedure, so the procedure
' is resolved in that database under its default schema.
Return ObjSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_AdvAndDebitBrowse", ObjDictionary, Nothing)
End Function
End Class
