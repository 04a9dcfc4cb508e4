' Reads money totals and related tables for one work order by calling stored procedures through
' SQLHelper, each keyed by the work-order number fixed at construction. Every query method makes a
' fresh helper and parameter dictionary, runs one procedure, and then either reduces the first row
' to a single value or returns the table. The only shared state is WO_no and Ref_Id, set once by
' the constructors. GetADVANCE and GetAdvanceRecovered also send Ref_Id, which stays 0 when the
' one-argument constructor is used. Scalar getters return 0 on an empty result, while table
' getters differ between Nothing and an empty table.
Imports System.Data.SqlClient

Public Class WOHeaderDL
    Private _WO_no As Int32
    Private Property WO_no() As Int32

        Get
            Return _WO_no
        End Get

        Set(ByVal value As Int32)
            _WO_no = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class reads or assigns this value, so it keeps the Int32 default of 0.
    ''' </summary>
    Private _Executedby As Int32
    Private Property Executedby() As Int32

        Get
            Return _Executedby
        End Get

        Set(ByVal value As Int32)
            _Executedby = value
        End Set
    End Property

    Private _Ref_Id As Int32
    Private Property Ref_Id() As Int32

        Get
            Return _Ref_Id
        End Get

        Set(ByVal value As Int32)
            _Ref_Id = value
        End Set
    End Property
    ''' <summary>
    ''' Enough for every query except the two that also send Ref_Id, which then send 0.
    ''' </summary>
    Public Sub New(ByVal _WO_no As Int32)
        WO_no = _WO_no

    End Sub

    ''' <summary>
    ''' Use this constructor before GetADVANCE or GetAdvanceRecovered so they send a real reference
    ''' id instead of 0.
    ''' </summary>
    Public Sub New(ByVal _WO_no As Int32, ByVal _Ref_Id As Int32)
        WO_no = _WO_no
        Ref_Id = _Ref_Id
    End Sub
    ''' <summary>
    ''' Reads the MbillAmt column of the first row only, converting the Object to Double implicitly.
    ''' Extra rows are ignored and an empty result gives 0.
    ''' </summary>
    Function GetMBill_Received() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetMbillAmt", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("MbillAmt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Same pattern as GetMBill_Received but calls a different procedure and reads MBillAmt. The
    ''' two figures are separate calls and are not combined here.
    ''' </summary>
    Function GetMBill_Amount() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetMbillAmtFromRABills", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("MBillAmt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' GetMatAmt_Supp differs only in the procedure it calls, so the two material amounts are told
    ''' apart entirely by what each procedure returns in Amt.
    ''' </summary>
    Function GetMatAmt_Cont() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetMatAmt_Cont", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    Function GetMatAmt_Supp() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetMatAmt_Supp", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    Function GetADVANCE() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        dictParam.Add("@CVoucher_Id", Ref_Id)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetADVANCE_cont_Voucher", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Adv")
        End If
        Return 0
    End Function
    Function GetAdvanceRecovered() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        dictParam.Add("@Ref_Id", Ref_Id)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetAdvanceRecovered_cont_Voucher", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Adv")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns the whole table only when its first row has a nonzero TotAmt. Both no rows and
    ''' TotAmt = 0 yield Nothing, so callers must test for Nothing first. For example, one row with
    ''' TotAmt 0 gives Nothing, while TotAmt 1500 gives the table.
    ''' </summary>
    Function GetRABillAmountsTotals() As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_No", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetRABillAmountsTotals", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            If Not tabResult.Rows(0)("TotAmt") = 0 Then
                Return tabResult
            End If
            Return Nothing
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads Amt from the first row; an empty result gives 0.
    ''' </summary>
    Function GetTot_MatBills() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetTot_MatBills", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns the procedure's table, or Nothing when it has no rows. GetWOrkOrder differs here,
    ''' handing back an empty table instead.
    ''' </summary>
    Function GetTotalWOAmounts() As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_No", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetWOTot_LabAmt_RetAmt_WTaxAmt_ServiceTaxAmt", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Original and revision values come from separate procedures. Each returns 0 when the work
    ''' order yields no row.
    ''' </summary>
    Function GetWODetailOrignalValue() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_WODetailOrignalValue", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("OriginalValue")
        End If
        Return 0
    End Function
    Function GetWODetailRevisionValue() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_WODetailRevisionValue", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("RevisionValue")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Reads MatAmt from the first row, or returns 0 when the result is empty.
    ''' </summary>
    Function GetTotalMaterial_Amount() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetTotalMaterial_Amount", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("MatAmt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Rate and quantity variation totals come from their own procedures, read as RateVarAmt and
    ''' QtyVarAmt. A result of 0 means either no row or a zero amount, and callers cannot tell these
    ''' apart.
    ''' </summary>
    Function GetTotalRateVariation_Amt() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetTotalRateVariation_Amt", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("RateVarAmt")
        End If
        Return 0
    End Function
    Function GetTotalQtyVariation_Amt() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetTotalQtyVariation_Amt", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("QtyVarAmt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Debit and credit note totals are fetched by separate calls, both reading Amt. Any net figure
    ''' is left to the caller: for example, debit 200 and credit 50 come back as 200 and 50.
    ''' </summary>
    Function GetDebitNotes_Total() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetDebitNotes_Total", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    Function GetCreditNotes_Total() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetCreditNotes_Total", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Work-order-wide advance total that sends only WO_no, unlike GetADVANCE, which also sends
    ''' Ref_Id.
    ''' </summary>
    Function GetTot_Advance() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetTot_Advance", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Recovered-advance total for the whole work order, read from Amt, with 0 when there is no
    ''' row.
    ''' </summary>
    Function GetTot_AdvanceRecovered() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetTot_AdvanceRecovered", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Reads the first row's Amt; an empty result gives 0.
    ''' </summary>
    Function GetNetRetention() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetNetRetention", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Reads the first row's Amt; an empty result gives 0.
    ''' </summary>
    Function GetDebit_UnBilled_Balance() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetDebit_UnBilled_Balance", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult.Rows(0)("Amt")
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns the first row's Amt when it is nonzero and 0 otherwise. In effect, the result equals
    ''' Amt, or 0 when there are no rows.
    ''' </summary>
    Function GetContVoucherOtherSecurities() As Double
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_No", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetContVoucherOtherSecurities", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            If Not tabResult.Rows(0)("Amt") = 0 Then
                Return tabResult.Rows(0)("Amt")
            End If
            Return 0
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Public, and hands back the helper's DataSet as is, with whatever result sets the procedure
    ''' produces. No emptiness check is made, so callers handle an empty or missing set themselves.
    ''' </summary>
    Public Function GetWorkOrderDetailsForRABILL() As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataSet
        dictParam.Add("@WO_NO", WO_no)
        tabResult = sqlHelper.GetMultipleResultSets("sp_web_GetWorkOrderDetailsForRABILL", dictParam, Nothing)
        Return tabResult
    End Function

    ''' <summary>
    ''' Both branches return the same table, so an empty table comes back when no row matches.
    ''' Callers test Rows.Count rather than Nothing.
    ''' </summary>
    Function GetWOrkOrder() As datatable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetWOrkOrder", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            Return tabResult
        End If
        Return tabResult
    End Function

    ''' <summary>
    ''' Ignores WO_no and looks up a project setting instead. Returns True only when the first row's
    ''' Consider_Tax_while_Advance equals 1; for example, a value of 0, a value of 2 or no row all
    ''' give False.
    ''' </summary>
    Function GetConsider_Tax_while_Advance(Project_Id As Integer) As Boolean
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@Project_Id", Project_Id)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("sp_web_GetConsider_Tax_while_Advance", dictParam, Nothing)
        If tabResult.Rows.Count > 0 Then
            If tabResult.Rows(0)("Consider_Tax_while_Advance") = 1 Then
                Return True
            End If
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the procedure's table without checking it, so it may have zero rows.
    ''' </summary>
    Function GetWOTaxamount() As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim dictParam As New Dictionary(Of String, Object)()
        Dim tabResult As DataTable
        dictParam.Add("@WO_NO", WO_no)
        tabResult = New DataTable()
        tabResult = sqlHelper.GetSingleTableResultSet("SP_GetWOTaxamount", dictParam, Nothing)
        Return tabResult
    End Function

End Class
