' Holds one work order's running-account bill figures and wraps the stored procedures used for
' contracting bills, vouchers, labour reports and lookups. A caller sets WO_no and then calls
' Refresh. Refresh pulls a multi-table DataSet through GetWorkOrderDetailsForRABILL and copies
' values from its first rows into the properties, deriving Tot_Bills, TotAmt and NetRetention
' along the way. Among the methods, only Refresh and GetWorkOrderDetailsForRABILL use instance
' state; the properties are plain backing-field accessors. Every other method creates a new
' SQLHelper and a parameter dictionary keyed by stored-procedure parameter names, then returns the
' helper's table, scalar or execution result.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Public Class ContractingDL

    ''' <summary>
    ''' Work order number. GetWorkOrderDetailsForRABILL sends this value and nothing else, so it
    ''' must be set before Refresh is called.
    ''' </summary>
    Private _WO_no As Integer
    Public Property WO_no() As Integer
        Get
            Return _WO_no
        End Get
        Set(ByVal value As Integer)
            _WO_no = value
        End Set
    End Property

    Private _WoContractor As Integer
    Public Property WoContractor() As Integer
        Get
            Return _WoContractor
        End Get
        Set(ByVal value As Integer)
            _WoContractor = value
        End Set
    End Property

    ''' <summary>
    ''' Declared Long while WOOriginalValue is Integer. Refresh fills both from the same table-3
    ''' row, so the original value column has to fit in an Integer to convert.
    ''' </summary>
    Private _WORevisionValue As Long
    Public Property WORevisionValue() As Long
        Get
            Return _WORevisionValue
        End Get
        Set(ByVal value As Long)
            _WORevisionValue = value
        End Set
    End Property


    Private _WOOriginalValue As Integer
    Public Property WOOriginalValue() As Integer
        Get
            Return _WOOriginalValue
        End Get
        Set(ByVal value As Integer)
            _WOOriginalValue = value
        End Set
    End Property

    Private _WOTYPE As Integer
    Public Property WOTYPE() As Integer
        Get
            Return _WOTYPE
        End Get
        Set(ByVal value As Integer)
            _WOTYPE = value
        End Set
    End Property


    ''' <summary>
    ''' Read from Max_Advance_Per in the first result table. The empty-header branch of Refresh does
    ''' not reset it, so it keeps any earlier value in that case.
    ''' </summary>
    Private _MaximumAdvancePercent As Double
    Public Property MaximumAdvancePercent() As Double
        Get
            Return _MaximumAdvancePercent
        End Get
        Set(ByVal value As Double)
            _MaximumAdvancePercent = value
        End Set
    End Property

    Private _OtherSecurities As Double
    Public Property OtherSecurities() As Double
        Get
            Return _OtherSecurities
        End Get
        Set(ByVal value As Double)
            _OtherSecurities = value
        End Set
    End Property


    Private _Debit_UnBilled_Balance As Double
    Public Property Debit_UnBilled_Balance() As Double
        Get
            Return _Debit_UnBilled_Balance
        End Get
        Set(ByVal value As Double)
            _Debit_UnBilled_Balance = value
        End Set
    End Property


    Private _Tot_ServiceTax As Double
    Public Property Tot_ServiceTax() As Double
        Get
            Return _Tot_ServiceTax
        End Get
        Set(ByVal value As Double)
            _Tot_ServiceTax = value
        End Set
    End Property

    Private _Tot_WorkTax As Double
    Public Property Tot_WorkTax() As Double
        Get
            Return _Tot_WorkTax
        End Get
        Set(ByVal value As Double)
            _Tot_WorkTax = value
        End Set
    End Property

    Private _Tot_Advance As Double
    Public Property Tot_Advance() As Double
        Get
            Return _Tot_Advance
        End Get
        Set(ByVal value As Double)
            _Tot_Advance = value
        End Set
    End Property

    ''' <summary>
    ''' Set in Refresh from the billed retention minus table 6's RetentionAmount, not read directly
    ''' from a column.
    ''' </summary>
    Private _NetRetention As Double
    Public Property NetRetention() As Double
        Get
            Return _NetRetention
        End Get
        Set(ByVal value As Double)
            _NetRetention = value
        End Set
    End Property


    Private _WO_Tot_Retention As Double
    Public Property WO_Tot_Retention() As Double
        Get
            Return _WO_Tot_Retention
        End Get
        Set(ByVal value As Double)
            _WO_Tot_Retention = value
        End Set
    End Property


    Private _DebitNotes_Total As Double
    Public Property DebitNotes_Total() As Double
        Get
            Return _DebitNotes_Total
        End Get
        Set(ByVal value As Double)
            _DebitNotes_Total = value
        End Set
    End Property

    Private _CreditNotes_Total As Double
    Public Property CreditNotes_Total() As Double
        Get
            Return _CreditNotes_Total
        End Get
        Set(ByVal value As Double)
            _CreditNotes_Total = value
        End Set
    End Property


    Private _Tot_Retention As Double
    Public Property Tot_Retention() As Double
        Get
            Return _Tot_Retention
        End Get
        Set(ByVal value As Double)
            _Tot_Retention = value
        End Set
    End Property

    Private _Tot_AdvanceRecovered As Double
    Public Property Tot_AdvanceRecovered() As Double
        Get
            Return _Tot_AdvanceRecovered
        End Get
        Set(ByVal value As Double)
            _Tot_AdvanceRecovered = value
        End Set
    End Property

    Private _Tot_LabAmt As Double
    Public Property Tot_LabAmt() As Double
        Get
            Return _Tot_LabAmt
        End Get
        Set(ByVal value As Double)
            _Tot_LabAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Derived in Refresh as Tot_LabBills plus Tot_MatBills rather than read from the database.
    ''' </summary>
    Private _Tot_Bills As Double
    Public Property Tot_Bills() As Double
        Get
            Return _Tot_Bills
        End Get
        Set(ByVal value As Double)
            _Tot_Bills = value
        End Set
    End Property

    Private _Tot_MatBills As Double
    Public Property Tot_MatBills() As Double
        Get
            Return _Tot_MatBills
        End Get
        Set(ByVal value As Double)
            _Tot_MatBills = value
        End Set
    End Property

    Private _Tot_LabBills As Double
    Public Property Tot_LabBills() As Double
        Get
            Return _Tot_LabBills
        End Get
        Set(ByVal value As Double)
            _Tot_LabBills = value
        End Set
    End Property

    Private _Tot_ServiceTaxProviderBilled As Double
    Public Property Tot_ServiceTaxProviderBilled() As Double
        Get
            Return _Tot_ServiceTaxProviderBilled
        End Get
        Set(ByVal value As Double)
            _Tot_ServiceTaxProviderBilled = value
        End Set
    End Property


    Private _Tot_ServiceTaxReceiverBilled As Double
    Public Property Tot_ServiceTaxReceiverBilled() As Double
        Get
            Return _Tot_ServiceTaxReceiverBilled
        End Get
        Set(ByVal value As Double)
            _Tot_ServiceTaxReceiverBilled = value
        End Set
    End Property

    Private _Tot_WorkTaxBilled As Double
    Public Property Tot_WorkTaxBilled() As Double
        Get
            Return _Tot_WorkTaxBilled
        End Get
        Set(ByVal value As Double)
            _Tot_WorkTaxBilled = value
        End Set
    End Property


    Private _Tot_MatCompositeBilled As Double
    Public Property Tot_MatCompositeBilled() As Double
        Get
            Return _Tot_MatCompositeBilled
        End Get
        Set(ByVal value As Double)
            _Tot_MatCompositeBilled = value
        End Set
    End Property

    Private _Material_Amount As Double
    Public Property Material_Amount() As Double
        Get
            Return _Material_Amount
        End Get
        Set(ByVal value As Double)
            _Material_Amount = value
        End Set
    End Property

    ''' <summary>
    ''' Derived in Refresh from the work order's material, labour, work tax and service tax amounts.
    ''' </summary>
    Private _TotAmt As Double
    Public Property TotAmt() As Double
        Get
            Return _TotAmt
        End Get
        Set(ByVal value As Double)
            _TotAmt = value
        End Set
    End Property

    Private _RateVariation_Amt As Double
    Public Property RateVariation_Amt() As Double
        Get
            Return _RateVariation_Amt
        End Get
        Set(ByVal value As Double)
            _RateVariation_Amt = value
        End Set
    End Property


    Private _QtyVariation_Amt As Double
    Public Property QtyVariation_Amt() As Double
        Get
            Return _QtyVariation_Amt
        End Get
        Set(ByVal value As Double)
            _QtyVariation_Amt = value
        End Set
    End Property
    ''' <summary>
    ''' Loads the work order identified by WO_no and fills the bill and work-order totals. Result
    ''' tables are read by position, always from row 0: 0 is the header, 1 billed labour totals, 2
    ''' material bills, 3 work-order values, 4 material amount, 5 variations, and 6 notes, advances
    ''' and retention. The procedure's table order and column names are therefore part of this
    ''' method's contract.
    ''' </summary>
    Public Sub Refresh()

        Dim objDataSet As New DataSet
        ' The empty DataSet created on the line above is replaced by the procedure's result.
        objDataSet = Me.GetWorkOrderDetailsForRABILL

        ' An empty header table sends control to the final Else, which zeroes only the bill,
        ' labour, material and variation totals. Advance, retention, tax, note and security
        ' properties then keep whatever this instance held before.
        If IsNothing(objDataSet.Tables(0)) = False And objDataSet.Tables(0).Rows.Count > 0 Then

            ' Column values arrive as Object and are converted implicitly to each property's type.
            ' A DBNull in any of these columns makes the conversion throw instead of yielding
            ' zero.
            Me.MaximumAdvancePercent = objDataSet.Tables(0).Rows(0).Item("Max_Advance_Per")
            Me.WOTYPE = objDataSet.Tables(0).Rows(0).Item("WOType_Id")


            ' Totals already billed against this work order; Tot_LabBills feeds Tot_Bills and
            ' Tot_Retention feeds NetRetention further down.
            If IsNothing(objDataSet.Tables(1)) = False Then
                ' object returned so no need to set further values by 0

                Me.Tot_LabBills = objDataSet.Tables(1).Rows(0).Item("TotAmt")
                Me.Tot_Retention = objDataSet.Tables(1).Rows(0).Item("RetAmt")
                Me.Tot_ServiceTaxProviderBilled = objDataSet.Tables(1).Rows(0).Item("St_Provider")
                Me.Tot_ServiceTaxReceiverBilled = objDataSet.Tables(1).Rows(0).Item("St_Receiver")
                Me.Tot_WorkTaxBilled = objDataSet.Tables(1).Rows(0).Item("Work_tax")
                Me.Tot_MatCompositeBilled = objDataSet.Tables(1).Rows(0).Item("MatComp_Amt")

                Me.Tot_LabBills = objDataSet.Tables(1).Rows(0).Item("TotAmt")
                Me.Tot_Retention = objDataSet.Tables(1).Rows(0).Item("retamt")
                Me.Tot_ServiceTaxProviderBilled = objDataSet.Tables(1).Rows(0).Item("St_Provider")
                Me.Tot_ServiceTaxReceiverBilled = objDataSet.Tables(1).Rows(0).Item("St_Receiver")
                Me.Tot_WorkTaxBilled = objDataSet.Tables(1).Rows(0).Item("Work_tax")
                Me.Tot_MatCompositeBilled = objDataSet.Tables(1).Rows(0).Item("MatComp_Amt")
            Else
                ' object doesn't have any value, so initializing to 0
                Me.Tot_LabBills = CDbl(0)
                Me.Tot_Retention = CDbl(0)
                Me.Tot_ServiceTaxProviderBilled = CDbl(0)
                Me.Tot_ServiceTaxReceiverBilled = CDbl(0)
                Me.Tot_WorkTaxBilled = CDbl(0)
                Me.Tot_MatCompositeBilled = CDbl(0)
            End If

            ' Material bills always come from table 2 whichever branch ran above, so table 2 must
            ' have a row.
            Me.Tot_MatBills = objDataSet.Tables(2).Rows(0).Item("Amt")

            ' Example: labour bills of 1000 and material bills of 250 give Tot_Bills of 1250.
            Me.Tot_Bills = Me.Tot_LabBills + Me.Tot_MatBills

            ' Work-order level labour, retention and tax amounts. Tot_LabAmt, Tot_WorkTax and
            ' Tot_ServiceTax flow into TotAmt below.
            If IsNothing(objDataSet.Tables(3)) = False Then

                Me.Tot_LabAmt = objDataSet.Tables(3).Rows(0).Item("LabAmt")
                Me.WO_Tot_Retention = objDataSet.Tables(3).Rows(0).Item("RetAmt")
                Me.Tot_WorkTax = objDataSet.Tables(3).Rows(0).Item("WTaxAmt")
                Me.Tot_ServiceTax = objDataSet.Tables(3).Rows(0).Item("ServiceTaxAmt")
            Else
                Me.Tot_LabAmt = CDbl(0)
                Me.WO_Tot_Retention = CDbl(0)
                Me.Tot_WorkTax = CDbl(0)
                Me.Tot_ServiceTax = CDbl(0)
            End If

            ' Original and revised work-order values are read from the same table-3 row as the
            ' labour and tax amounts.
            Me.WOOriginalValue = objDataSet.Tables(3).Rows(0).Item("OriginalValue")
            Me.WORevisionValue = objDataSet.Tables(3).Rows(0).Item("RevisionValue")

            Me.Material_Amount = objDataSet.Tables(4).Rows(0).Item("MatAmt")
            ' Example: material 500, labour 1000, work tax 20 and service tax 30 give TotAmt of
            ' 1550.
            Me.TotAmt = Me.Material_Amount + Me.Tot_LabAmt + Me.Tot_WorkTax + Me.Tot_ServiceTax

            Me.RateVariation_Amt = objDataSet.Tables(5).Rows(0).Item("RateVarAmt")
            Me.QtyVariation_Amt = objDataSet.Tables(5).Rows(0).Item("QtyVarAmt")

            Me.DebitNotes_Total = objDataSet.Tables(6).Rows(0).Item("DebitNotes")
            Me.CreditNotes_Total = objDataSet.Tables(6).Rows(0).Item("CreditNotes")
            Me.Tot_Advance = objDataSet.Tables(6).Rows(0).Item("Advance")
            Me.Tot_AdvanceRecovered = objDataSet.Tables(6).Rows(0).Item("AdvanceRecovery")
            ' Retention figure from table 6, subtracted from the billed retention Tot_Retention to
            ' get NetRetention.
            Dim dblRetentionAmount As Double = objDataSet.Tables(6).Rows(0).Item("RetentionAmount")
            ' A RetentionAmount of 0 leaves NetRetention equal to Tot_Retention. Otherwise, for
            ' example, Tot_Retention 300 and RetentionAmount 100 give NetRetention 200.
            If dblRetentionAmount = CDbl(0) Then
                Me.NetRetention = Me.Tot_Retention
            Else
                Me.NetRetention = Me.Tot_Retention - dblRetentionAmount
            End If

            ' Unbilled debit notes and other securities come from the same table-6 row as the note
            ' and advance totals.
            Me.Debit_UnBilled_Balance = objDataSet.Tables(6).Rows(0).Item("UnbilledDebitNotes")
            Me.OtherSecurities = objDataSet.Tables(6).Rows(0).Item("OtherSecurities")
        Else
            Me.Tot_LabBills = CDbl(0)
            Me.Tot_MatBills = CDbl(0)
            Me.Tot_Bills = CDbl(0)
            Me.Tot_LabAmt = CDbl(0)
            Me.TotAmt = CDbl(0)
            Me.Material_Amount = CDbl(0)
            Me.RateVariation_Amt = CDbl(0)
            Me.QtyVariation_Amt = CDbl(0)

        End If

    End Sub
    ''' <summary>
    ''' Runs the RA-bill work-order procedure for WO_no and returns every result set it produces.
    ''' Refresh reads tables 0 through 6 by index whenever the header table has rows.
    ''' </summary>
    Public Function GetWorkOrderDetailsForRABILL() As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)

        prams.Add("@WO_NO", WO_no)


        Return objSQLHelper.GetMultipleResultSets("sp_web_GetWorkOrderDetailsForRABILL", prams, Nothing)

    End Function
    ''' <summary>
    ''' Runs the work-order budget report insert for the work order number passed in, independent of
    ''' WO_no, and returns the helper's execution result.
    ''' </summary>
    Public Function RptWOBudgetInsert(ByVal woNumber As Integer) As Integer
        Dim sqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@WO_NO", woNumber)
        Return sqlHelp.ExecuteStoredProcedure("Sp_RptWOBudget_Insert ", prams, Nothing)
    End Function
    Public Function GetRPTLabourControl(ByVal intMaterialNo As Integer, ByVal strProjectList As String, ByVal GUID As Integer) As DataTable
        Dim objSqlHelp As New SQLHelper
        Dim strProcName As String = "SP_Web_GetLabourControl"
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@Labour_No", intMaterialNo)
        prams.Add("@ProjNoList", strProjectList)
        prams.Add("@GUID", GUID)
        Dim objDataTable As DataTable
        objDataTable = objSqlHelp.GetSingleTableResultSet(strProcName, prams, Nothing)
        Return objDataTable
    End Function

    ''' <summary>
    ''' Removes labour report rows for the given User_Name and Comp_Name. InsertRPTLabourControl
    ''' takes the same kind of values as GetUsrName and GetCompName.
    ''' </summary>
    Public Function DeleteRPTLabourControl(ByVal User_Name As String, ByVal Comp_Name As String) As Integer
        Dim objSqlHelp As New SQLHelper
        Dim strProcName As String = "SP_Web_Delete_Labour"
        Dim prams As New Dictionary(Of String, Object)

        prams.Add("@User_Name", User_Name)
        prams.Add("@Comp_Name", Comp_Name)
        Return objSqlHelp.ExecuteStoredProcedure(strProcName, prams, Nothing)
    End Function
    ''' <summary>
    ''' Adds one labour-control report row per call. GUID is the same integer key that
    ''' GetRPTLabourControl takes.
    ''' </summary>
    Public Function InsertRPTLabourControl(ByVal projNo As Integer, ByVal ProjNm As String, ByVal Labour_NO As Integer, ByVal Labour_Name As String, ByVal LEADTIME As Integer, ByVal POLeadTime As Integer, ByVal GetUsrName As String, ByVal GetCompName As String, ByVal GUID As Integer) As Integer
        Dim objSqlHelp As New SQLHelper
        Dim strProcName As String = "SP_Web_Insert_RptLabourDetails"
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@projNo", projNo)
        prams.Add("@ProjNm", ProjNm)
        prams.Add("@Labour_NO", Labour_NO)
        prams.Add("@Labour_Name", Labour_Name)
        prams.Add("@LEADTIME", LEADTIME)
        prams.Add("@POLeadTime", POLeadTime)
        prams.Add("@GetUsrName", GetUsrName)
        prams.Add("@GetCompName", GetCompName)
        prams.Add("@GUID", GUID)
        Return objSqlHelp.ExecuteStoredProcedure(strProcName, prams, Nothing)
    End Function

    ''' <summary>
    ''' Returns the scalar from SP_Web_Get_RABillRate for one RA bill and work order, narrowed to
    ''' Int32.
    ''' </summary>
    Public Function Get_Sum_RetAmt(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As Int32
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim Sum_RetAmt As Int32
        Sum_RetAmt = 0
        prams.Add("@RA_BillNo", RA_BillNo)
        prams.Add("@WO_No", WO_No)
        Sum_RetAmt = objSqlHelp.GetSingleResult("SP_Web_Get_RABillRate", prams, Nothing)

        Return Sum_RetAmt
    End Function

    ''' <summary>
    ''' Runs the RA bill report procedure for a bill, a work order and a GUID key, and returns the
    ''' helper's execution result rather than rows.
    ''' </summary>
    Public Function RABILLRPT(ByVal RABILLID As Integer, ByVal WONO As Integer, ByVal GUID As Integer) As Integer
        Dim objSqlHelp As New SQLHelper
        Dim StrResult As New List(Of String)
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@RABILLID", RABILLID)
        prams.Add("@WONO", WONO)
        prams.Add("@GUID", GUID)

        Return objSqlHelp.ExecuteStoredProcedure("SP_RABILLRPT", prams, Nothing)
    End Function

    ''' <summary>
    ''' Returns the RA bill rows for one bill number as a single table.
    ''' </summary>
    Public Function GetRABillsNoWise(ByVal RA_BillNo As Integer) As DataTable
        Dim objSqlHelp As New SQLHelper
        Dim strProcName As String = "sp_web_GetRABillsNoWise"
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@RA_BillNo", RA_BillNo)
        Dim objDataTable As DataTable
        objDataTable = objSqlHelp.GetSingleTableResultSet(strProcName, prams, Nothing)
        Return objDataTable
    End Function

    ''' <summary>
    ''' Returns the scalar from SP_Web_Get_SumAmtFromDate for one RA bill and work order, narrowed
    ''' to Int32.
    ''' </summary>
    Public Function Get_SumAmtFromDate(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As Int32
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim Sum_Amt As Int32
        Sum_Amt = 0
        prams.Add("@RA_BillNo", RA_BillNo)
        prams.Add("@WO_No", WO_No)
        Sum_Amt = objSqlHelp.GetSingleResult("SP_Web_Get_SumAmtFromDate", prams, Nothing)
        Return Sum_Amt
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a number through Val, which reads the leading
    ''' numeric part of the value's text, so "12.5" gives 12.5. When no rows come back, the result
    ''' is 0.
    ''' </summary>
    Public Function GetRateVarAmt(ByVal RA_BillNo As Integer) As Double
        Dim objSqlHelp As New SQLHelper
        Dim objDatatable As New DataTable
        Dim Prams As New Dictionary(Of String, Object)
        Prams.Add("@RABill_Id", RA_BillNo)
        objDatatable = objSqlHelp.GetSingleTableResultSet("sp_web_GetRateVarAmt", Prams, Nothing)
        If objDatatable.Rows.Count <> 0 Then
            Return Val(objDatatable.Rows(0).Item(0))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Works the same way as GetRateVarAmt but calls the quantity-variation procedure for the same
    ''' RA bill id.
    ''' </summary>
    Public Function GetQtyVarAmt(ByVal RA_BillNo As Integer) As Double
        Dim objSqlHelp As New SQLHelper
        Dim objDatatable As New DataTable
        Dim Prams As New Dictionary(Of String, Object)
        Prams.Add("@RABill_Id", RA_BillNo)
        objDatatable = objSqlHelp.GetSingleTableResultSet("sp_web_GetQtyVarAmt", Prams, Nothing)
        If objDatatable.Rows.Count <> 0 Then
            Return Val(objDatatable.Rows(0).Item(0))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the total RA bill amount for one bill and work order as a scalar narrowed to Int32.
    ''' </summary>
    Public Function Get_TotRABILLAmt(ByVal RA_BillNo As Integer, ByVal WO_No As Integer) As Int32
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim Sum_RA As Int32
        Sum_RA = 0
        prams.Add("@RA_BillNo", RA_BillNo)
        prams.Add("@WO_No", WO_No)
        Sum_RA = objSqlHelp.GetSingleResult("SP_Web_Get_TotRABILLAmt", prams, Nothing)
        Return Sum_RA
    End Function

    ''' <summary>
    ''' Returns Nothing instead of an empty table when the voucher has no row, so callers must check
    ''' for Nothing before reading Rows. The other table getters here return the helper's table
    ''' unchanged.
    ''' </summary>
    Public Function GetVoucherTypeAndWO(ByVal cvoucher_Id As Integer) As DataTable

        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@cvoucher_Id", cvoucher_Id)
        Dim objDataTable As New DataTable
        Dim strprocName As String = "sp_web_GetVoucherTypeAndWOFromVoucherID"
        objDataTable = objSqlHelp.GetSingleTableResultSet(strprocName, prams, Nothing)
        If objDataTable.Rows.Count > 0 Then
            Return objDataTable
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the contractor voucher detail rows used for the report. The table may be empty, but
    ''' it is not replaced by Nothing.
    ''' </summary>
    Public Function GetVoucherDetailsForReport(ByVal ContVoucher_id As Integer) As DataTable
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim objDataTable As New DataTable
        prams.Add("@ContVoucher_id", ContVoucher_id)
        objDataTable = objSqlHelp.GetSingleTableResultSet("SP_Web_Get_ContVoucherDetailsForReport", prams, Nothing)

        Return objDataTable

    End Function

    ''' <summary>
    ''' Returns the stored data for one contractor voucher id as a single table.
    ''' </summary>
    Public Function Get_DataContVoucher(ByVal cvoucherId As Integer) As DataTable
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim objDataTable As New DataTable
        prams.Add("@CVoucher_Id", cvoucherId)
        objDataTable = objSqlHelp.GetSingleTableResultSet("SP_Web_Get_DataContVoucher", prams, Nothing)
        Return objDataTable
    End Function

    ''' <summary>
    ''' Returns the work order's detail-header sum as a scalar narrowed to Int32.
    ''' </summary>
    Public Function Get_Sum_DetailHeader(ByVal WONo As Integer) As Integer
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim Sum_RA As Int32
        Sum_RA = 0
        prams.Add("@WO_No", WONo)
        Sum_RA = objSqlHelp.GetSingleResult("SP_Web_Get_Sum_DetailHeader", prams, Nothing)
        Return Sum_RA
    End Function

    ''' <summary>
    ''' Returns the work order's RA bill sum as a scalar narrowed to Int32.
    ''' </summary>
    Public Function Get_Sum_RABill(ByVal WONo As Integer) As Integer
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim Sum_RA As Int32
        Sum_RA = 0
        prams.Add("@WO_No", WONo)
        Sum_RA = objSqlHelp.GetSingleResult("SP_Web_Get_Sum_RABill", prams, Nothing)
        Return Sum_RA
    End Function

    ''' <summary>
    ''' Returns the sum of one voucher type for the work order, filtered by CVoucher_Type and
    ''' narrowed to Int32.
    ''' </summary>
    Public Function Get_Sum_ContVoucher(ByVal WONo As Integer, ByVal CVoucher_Type As Integer) As Integer
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Dim Sum_RA As Int32
        Sum_RA = 0
        prams.Add("@WO_No", WONo)
        prams.Add("@CVoucher_Type", CVoucher_Type)
        Sum_RA = objSqlHelp.GetSingleResult("SP_Web_Get_Sum_ContVoucher", prams, Nothing)
        Return Sum_RA
    End Function

    ''' <summary>
    ''' Executes the quotation comparison print procedure and returns its execution result rather
    ''' than rows.
    ''' </summary>
    Public Function QuotationCompareDetails_QuotIDWisePrint(ByVal QuotComp_Id As Integer) As Integer
        Dim objSqlHelp As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@QuotComp_Id", QuotComp_Id)
        Return objSqlHelp.ExecuteStoredProcedure("SP_GetQuotationCompareDetails_QuotIDWisePrint", prams, Nothing)
    End Function

    ''' <summary>
    ''' Runs SP_WEB_BLOOD_GROUP through GetQueryResults without sending any parameters.
    ''' </summary>
    Public Function GetBlood_Group() As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        Return objSQLHelper.GetQueryResults("SP_WEB_BLOOD_GROUP")
    End Function

End Class
