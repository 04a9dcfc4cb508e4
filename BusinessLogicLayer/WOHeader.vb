' Holds a work order's financial totals and computes balances and the advance still allowed
' against it. Each constructor creates a WOHeaderDL bound to the work order number, and every
' method uses it. Refresh loads most properties from one multi-table DataSet, and BindWOHeader
' fills the contractor and type. GetWO_Balance and GetAdvance_Max_Allowed read those properties,
' so Refresh should run first or they compute from zeros. Some getters query the data layer live,
' and GetTotalTax overwrites Tot_ServiceTax as a side effect.
Imports DataAccessLayer
Imports HEntityFramework

Public Class WOHeader
    ''' <summary>
    ''' Created once per instance, so changing WO_no afterwards does not rebind the data layer.
    ''' </summary>
    Dim woheaderDL As WOHeaderDL
#Region " Property "
    Public Property WO_no As Integer

    Public Property WoContractor As Integer
    Public Property WORevisionValue As Int64
    Public Property WOOriginalValue As Integer
    Public Property WOTYPE As Integer
    Public Property MaximumAdvancePercent As Double
    Public Property OtherSecurities As Double

    Public Property Debit_UnBilled_Balance As Double
    Public Property Tot_ServiceTax As Double
    Public Property Tot_WorkTax As Double
    Public Property Tot_Advance As Double
    Public Property NetRetention As Double

    Public Property WO_Tot_Retention As Double
    Public Property DebitNotes_Total As Double
    Public Property CreditNotes_Total As Double
    Public Property Tot_Retention As Double
    Public Property Tot_AdvanceRecovered As Double

    Public Property Tot_LabAmt As Double
    Public Property Tot_Bills As Double
    Public Property Tot_MatBills As Double
    Public Property Tot_LabBills As Double
    Public Property Tot_ServiceTaxProviderBilled As Double
    Public Property Tot_ServiceTaxReceiverBilled As Double
    Public Property Tot_WorkTaxBilled As Double
    Public Property Tot_MatCompositeBilled As Double

    Public Property Material_Amount As Double
    Public Property TotAmt As Double

    Public Property RateVariation_Amt As Double
    Public Property QtyVariation_Amt As Double

    Public Property Ref_Id As Integer
#End Region

#Region " Methods "
    Public Sub New(ByVal _WO_no As Integer)
        WO_no = _WO_no
        woheaderDL = New WOHeaderDL(_WO_no)
    End Sub

    ''' <summary>
    ''' Also hands Ref_Id to the data layer; the one-argument overload leaves Ref_Id at 0.
    ''' </summary>
    Public Sub New(ByVal _WO_no As Integer, ByVal _Ref_Id As Integer)
        WO_no = _WO_no
        Ref_Id = _Ref_Id
        woheaderDL = New WOHeaderDL(_WO_no, _Ref_Id)
    End Sub


    ''' <summary>
    ''' Project-level flag that chooses which advance formula GetAdvance_Max_Allowed uses.
    ''' </summary>
    Private Function Consider_Tax_while_Advance(ByVal Project_Id As Integer) As Boolean
        Dim _Consider_Tax_while_Advance As Boolean = False
        _Consider_Tax_while_Advance = woheaderDL.GetConsider_Tax_while_Advance(Project_Id)
        Return _Consider_Tax_while_Advance
    End Function
    Public Function GetMBill_Received() As Double
        Return woheaderDL.GetMBill_Received()
    End Function

    Public Function GetMBill_Amount() As Double
        Return woheaderDL.GetMBill_Amount()
    End Function
    ''' <summary>
    ''' Gives the labour value left after bills and the current advance balance: Tot_LabAmt 100000,
    ''' Tot_LabBills 60000 and an advance balance of 10000 give 30000.
    ''' </summary>
    Public Function GetWO_Balance() As Double
        Return Tot_LabAmt - Tot_LabBills - GetAdvance_Current_Balance()
    End Function

    ''' <summary>
    ''' Reads TaxAmt from the first row of the data layer's tax table and stores it in
    ''' Tot_ServiceTax, replacing any value Refresh loaded. An empty table makes Rows(0) throw.
    ''' </summary>
    Public Function GetTotalTax() As Double
        Dim TaxAmount As DataTable
        TaxAmount = woheaderDL.GetWOTaxamount()
        Tot_ServiceTax = Convert.ToDouble(TaxAmount.Rows(0).Item("TaxAmt"))
        Return Tot_ServiceTax
    End Function

    ''' <summary>
    ''' Takes the capped share of the contract base, subtracts what is already billed and the
    ''' current advance balance, adds billed retention and subtracts composite material billed.
    ''' Without tax: Tot_LabAmt 100000, contractor material 20000, WO_Tot_Retention 5000 and
    ''' MaximumAdvancePercent 10 give 115000 * 10 * 0.01 = 11500. Less Tot_LabBills 4000 and an
    ''' advance balance of 2000, plus Tot_Retention 500, that leaves 6000.
    ''' </summary>
    Public Function GetAdvance_Max_Allowed(ByVal Project_Id As Integer) As Double
        Dim Cont_MatAmt As Double
        Dim Supp_MatAmt As Double
        Cont_MatAmt = woheaderDL.GetMatAmt_Cont()
        Supp_MatAmt = woheaderDL.GetMatAmt_Supp()

        ' With the flag set, total tax and work tax join the capped base, and billed service and
        ' work taxes are subtracted too. Calling GetTotalTax here also refreshes Tot_ServiceTax.
        If (Consider_Tax_while_Advance(Project_Id)) Then
            Return (((Tot_LabAmt + Cont_MatAmt + GetTotalTax() + Tot_WorkTax) - WO_Tot_Retention) * MaximumAdvancePercent * 0.01) - (Tot_LabBills + Tot_ServiceTaxProviderBilled + Tot_ServiceTaxReceiverBilled + Tot_WorkTaxBilled) - GetAdvance_Current_Balance() + Tot_Retention - Tot_MatCompositeBilled
        Else
            Return (((Tot_LabAmt + Cont_MatAmt) - WO_Tot_Retention) * MaximumAdvancePercent * 0.01) - (Tot_LabBills) - GetAdvance_Current_Balance() + Tot_Retention - Tot_MatCompositeBilled
        End If

    End Function

    ''' <summary>
    ''' Sums the data layer's advance and advance-recovered figures on each call, so the result
    ''' comes from the database rather than from Tot_Advance or Tot_AdvanceRecovered.
    ''' </summary>
    Public Function GetAdvance_Current_Balance() As Double
        Return woheaderDL.GetADVANCE() + woheaderDL.GetAdvanceRecovered()
    End Function

    ''' <summary>
    ''' Sets only the contractor and the work order type; with no rows, both keep their previous
    ''' values.
    ''' </summary>
    Public Sub BindWOHeader()
        Dim dt As DataTable
        dt = woheaderDL.GetWOrkOrder()
        If dt.Rows.Count > 0 Then
            WoContractor = dt.Rows(0).Item("Contractor_Id")
            WOTYPE = dt.Rows(0).Item("wotype_id")
        End If

    End Sub

    ''' <summary>
    ''' Expects the tables in a fixed order: 0 header settings, 1 billed totals, 2 material bills, 3
    ''' labour, retention and tax amounts with original and revised values, 4 material amount, 5
    ''' variations, and 6 notes, advances, retention and other securities. Only the first row of
    ''' each table is read, so a table that is present but has no rows throws.
    ''' </summary>
    Public Sub Refresh()

        Dim srDataSet As DataSet = New DataSet

        srDataSet = woheaderDL.GetWorkOrderDetailsForRABILL()
        If Not IsNothing(srDataSet.Tables(0)) And srDataSet.Tables(0).Rows.Count > 0 Then
            MaximumAdvancePercent = CDbl(srDataSet.Tables(0).Rows(0).Item("Max_Advance_Per"))
            WOTYPE = CInt(srDataSet.Tables(0).Rows(0).Item("WOType_Id"))

            If Not IsNothing(srDataSet.Tables(1)) Then
                Tot_LabBills = CDbl(srDataSet.Tables(1).Rows(0).Item("TotAmt"))

                Tot_Retention = CDbl(srDataSet.Tables(1).Rows(0).Item("RetAmt"))
                Tot_ServiceTaxProviderBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("St_Provider"))

                Tot_ServiceTaxReceiverBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("St_Receiver"))

                Tot_WorkTaxBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("Work_tax"))

                Tot_MatCompositeBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("MatComp_Amt"))

                Tot_LabBills = CDbl(srDataSet.Tables(1).Rows(0).Item("TotAmt"))

                Tot_Retention = CDbl(srDataSet.Tables(1).Rows(0).Item("retamt"))
                Tot_ServiceTaxProviderBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("St_Provider"))

                Tot_ServiceTaxReceiverBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("St_Receiver"))

                Tot_WorkTaxBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("Work_tax"))

                Tot_MatCompositeBilled = CDbl(srDataSet.Tables(1).Rows(0).Item("MatComp_Amt"))
            Else
                Tot_LabBills = 0
                Tot_Retention = 0
                Tot_ServiceTaxProviderBilled = 0
                Tot_ServiceTaxReceiverBilled = 0
                Tot_WorkTaxBilled = 0
                Tot_MatCompositeBilled = 0
            End If

            Tot_MatBills = CDbl(srDataSet.Tables(2).Rows(0).Item("Amt"))

            ' Adds labour bills, which are zero when table 1 is absent, to material bills.
            Tot_Bills = Tot_LabBills + Tot_MatBills

            If Not IsNothing(srDataSet.Tables(3)) Then
                Tot_LabAmt = CDbl(srDataSet.Tables(3).Rows(0).Item("LabAmt"))
                WO_Tot_Retention = CDbl(srDataSet.Tables(3).Rows(0).Item("RetAmt"))
                Tot_WorkTax = CDbl(srDataSet.Tables(3).Rows(0).Item("WTaxAmt"))
                Tot_ServiceTax = CDbl(srDataSet.Tables(3).Rows(0).Item("ServiceTaxAmt"))
            Else
                Tot_LabAmt = 0
                WO_Tot_Retention = 0
                Tot_WorkTax = 0
                Tot_ServiceTax = 0
            End If
            '''ValueDetails
            WOOriginalValue = CInt(srDataSet.Tables(3).Rows(0).Item("OriginalValue"))
            WORevisionValue = CLng(srDataSet.Tables(3).Rows(0).Item("RevisionValue"))

            Material_Amount = CDbl(srDataSet.Tables(4).Rows(0).Item("MatAmt"))

            ' Sums material, labour, work tax and service tax as loaded above.
            TotAmt = Material_Amount + Tot_LabAmt + Tot_WorkTax + Tot_ServiceTax

            '''WO_Variation AmountDetails

            RateVariation_Amt = CDbl(srDataSet.Tables(5).Rows(0).Item("RateVarAmt"))
            QtyVariation_Amt = CDbl(srDataSet.Tables(5).Rows(0).Item("QtyVarAmt"))

            DebitNotes_Total = CDbl(srDataSet.Tables(6).Rows(0).Item("DebitNotes"))
            CreditNotes_Total = CDbl(srDataSet.Tables(6).Rows(0).Item("CreditNotes"))
            Tot_Advance = CDbl(srDataSet.Tables(6).Rows(0).Item("Advance"))

            Tot_AdvanceRecovered = CDbl(srDataSet.Tables(6).Rows(0).Item("AdvanceRecovery"))

            Dim Tot_RetentionAmount As Double
            Tot_RetentionAmount = CDbl(srDataSet.Tables(6).Rows(0).Item("RetentionAmount"))
            ' Deducts the retention amount from table 6: Tot_Retention 5000 with RetentionAmount
            ' 2000 gives 3000, and a zero amount leaves 5000.
            If Tot_RetentionAmount = 0 Then
                NetRetention = Tot_Retention
            Else
                NetRetention = Tot_Retention - Tot_RetentionAmount
            End If

            Debit_UnBilled_Balance = CDbl(srDataSet.Tables(6).Rows(0).Item("UnbilledDebitNotes"))

            OtherSecurities = CDbl(srDataSet.Tables(6).Rows(0).Item("OtherSecurities"))

        Else
            ' When table 0 has no rows, only these totals are reset; every other property keeps
            ' its value from any earlier Refresh.
            Tot_LabBills = 0
            Tot_MatBills = 0

            Tot_Bills = 0

            Tot_LabAmt = 0

            TotAmt = 0
            Material_Amount = 0

            RateVariation_Amt = 0
            QtyVariation_Amt = 0
        End If
    End Sub

#End Region

End Class
