' Reads work-completion browse rows, debit/credit type options and work-order serial details, and
' inserts contractor vouchers and their detail lines through SQLHelper stored procedures. Each
' read method runs a procedure that returns a DataSet and keeps only its first table. When the set
' is Nothing or holds no tables, the method returns the empty DataTable created at its start, so
' callers never receive Nothing from these reads. InsertContVoucher returns the voucher id read
' back from its parameter dictionary. InsertContVoucherDetails takes a voucher id as CV_Id.
Imports System.Data.SqlClient

Public Class WorkCompletionBrowseDL
    Public Function GetWorkCompletionBrowse(WC_Id As Integer, conttype As Integer) As DataTable
        Dim sqlHelper As New SQLHelper()
        Dim dictParam As Dictionary(Of String, Object)
        Dim tabResult As New DataSet()
        Dim tabMain As New DataTable()

        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@WC_Id", WC_Id)
        dictParam.Add("@CV_Type", conttype)

        tabResult = sqlHelper.GetMultipleResultSets("SP_Web_HC_WorkCompletionBrowse", dictParam, Nothing)

        If Not IsNothing(tabResult) Then
            If tabResult.Tables.Count > 0 Then
                tabMain = tabResult.Tables(0)
            End If
        End If
        Return tabMain
    End Function

    Public Function GetDrCrType(type As Integer) As DataTable
        Dim sqlHelper As New SQLHelper()
        Dim dictParam As Dictionary(Of String, Object)
        Dim tabResult As New DataSet()
        Dim tabMain As New DataTable()

        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@Option_Id", type)

        tabResult = sqlHelper.GetMultipleResultSets("SP_Web_HC_DrCrType", dictParam, Nothing)

        If Not IsNothing(tabResult) Then
            If tabResult.Tables.Count > 0 Then
                tabMain = tabResult.Tables(0)
            End If
        End If
        Return tabMain
    End Function

    ''' <summary>
    ''' Same first-table-or-empty pattern, keyed only by the work-completion id.
    ''' </summary>
    Public Function GetWoSrNoDetails(WC_Id As Integer) As DataTable
        Dim sqlHelper As New SQLHelper()
        Dim dictParam As Dictionary(Of String, Object)
        Dim tabResult As New DataSet()
        Dim tabMain As New DataTable()

        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@WC_Id", WC_Id)

        tabResult = sqlHelper.GetMultipleResultSets("SP_Web_HC_WoSrNoDetails", dictParam, Nothing)

        If Not IsNothing(tabResult) Then
            If tabResult.Tables.Count > 0 Then
                tabMain = tabResult.Tables(0)
            End If
        End If
        Return tabMain
    End Function

    Public Function InsertContVoucher(CVoucher_Id As Integer, CVoucher_Type As Integer, CVoucher_Date As Date, Cont_No As Integer, CVoucher_No As String, Amount As Double, Narration As String, WO_No As Integer, Is_Approved As Integer, Voucher_No As Integer, Remark As String, ProjNo As Integer, UserNm As String, ExecBy As Integer, DrCrType As Integer, Bank_Acc_No As Integer, raBill_id As Integer, Ref_Id As Integer, WC_Id As Integer) As String

        Dim sqlHelper As New SQLHelper()
        Dim dictParam As Dictionary(Of String, Object)
        Dim tabResult As New DataSet()
        Dim tabMain As New DataTable()

        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@CVoucher_Id", CVoucher_Id)
        dictParam.Add("@CVoucher_Type", CVoucher_Type)
        dictParam.Add("@CVoucher_Date", CVoucher_Date)
        dictParam.Add("@Cont_No", Cont_No)
        dictParam.Add("@CVoucher_No", CVoucher_No)
        dictParam.Add("@Amount", Amount)
        dictParam.Add("@Narration", Narration)
        dictParam.Add("@WO_No", WO_No)
        dictParam.Add("@Is_Approved", Is_Approved)
        dictParam.Add("@Voucher_No", Voucher_No)
        dictParam.Add("@Remark", Remark)
        dictParam.Add("@ProjNo", ProjNo)
        dictParam.Add("@UserNm", UserNm)
        dictParam.Add("@ExecBy", ExecBy)
        dictParam.Add("@DrCrType", DrCrType)
        dictParam.Add("@Bank_Acc_No", Bank_Acc_No)
        dictParam.Add("@raBill_id", raBill_id)
        dictParam.Add("@Ref_Id", Ref_Id)
        dictParam.Add("@WC_Id", WC_Id)

        Dim lstOutParam As List(Of String) = New List(Of String)
        lstOutParam.Add("@CVoucher_Id")

        ' The result set is captured in tabMain, but the method's return value comes only from the
        ' parameter dictionary.
        tabResult = sqlHelper.GetMultipleResultSets("SP_Web_ContVoucher_InsertAuthority", dictParam, lstOutParam)


        If Not IsNothing(tabResult) Then
            If tabResult.Tables.Count > 0 Then
                tabMain = tabResult.Tables(0)

            End If
        End If


        ' ToString turns the id into text; for example, an entry holding 57 after the call returns
        ' "57".
        Return dictParam.Item("@CVoucher_Id").ToString()

    End Function

    ''' <summary>
    ''' The function always returns Nothing and does not report whether the insert succeeded.
    ''' </summary>
    Public Function InsertContVoucherDetails(CV_Id As Integer, WODetail_Id As Integer, Amount As Double, Ref_Id As Integer) As String
        Dim sqlHelper As New SQLHelper()
        Dim dictParam As Dictionary(Of String, Object)
        Dim tabResult As New DataSet()
        Dim tabMain As New DataTable()

        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@CV_Id", CV_Id)
        dictParam.Add("@WODetail_Id", WODetail_Id)
        dictParam.Add("@Amount", Amount)
        dictParam.Add("@Ref_Id", Ref_Id)

        ' Any result set is kept in tabResult and never read, so failures surface only as
        ' exceptions from the helper.
        tabResult = sqlHelper.GetMultipleResultSets("SP_CVDetail_InsertUpdate", dictParam, Nothing)

        Return Nothing

    End Function


End Class
