' Wraps the stored procedures behind sales bill generation: finding issues to bill, computing
' taxes per scheme, saving bill headers and per-issue tax rows, linking issues to a bill, and
' listing, approving or deleting bills. Every method builds a fresh SQLHelper and a parameter
' dictionary, so no state is shared between calls. Output parameters are seeded in the dictionary,
' named in a separate list, and read back from the same dictionary after the call.
' InsertUpdatesalesBill returns the bill id, which UpdateIsssueBill and ApproveSaleBill take as
' input.
Imports System.Web
Public Class salesbillgenerateDL
    ''' <summary>
    ''' PageIndex 0 and PageSize 5000 are hard-coded, so callers cannot ask for any other page or
    ''' size. Matno narrows the issues to one material.
    ''' </summary>
    Public Function GetIssuesForSalesBill(ByVal ProjNo As Integer, ByVal Custid As Integer, ByVal Matno As Integer, ByVal Fromdate As Date, ByVal todate As Date, ByVal billid As Integer) As DataSet
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@ProjNo", ProjNo)
        arrParams.Add("@Cust_Id", Custid)
        arrParams.Add("@Mat_No", Matno)
        arrParams.Add("@From_Date", Fromdate)
        arrParams.Add("@To_Date", todate)
        arrParams.Add("@Bill_id", billid)

        arrParams.Add("@PageIndex", 0)
        arrParams.Add("@PageSize", 5000)

        Return sqlH.GetMultipleResultSets("SP_Web_Get_IssuesForSalesBill", arrParams)
    End Function
    ''' <summary>
    ''' Amount and the eight T values plus the four Others values are strings, so their numeric
    ''' format is left for the procedure to interpret.
    ''' </summary>
    Public Function InsertUpdatesalesBill(ByVal billid As Integer, ByVal billdate As Date, ByVal custno As Integer, ByVal amt As String, ByVal projno As Integer, ByVal t1 As String, ByVal t2 As String, ByVal t3 As String, ByVal t4 As String, ByVal t5 As String, ByVal t6 As String,
                                   ByVal t7 As String, ByVal t8 As String, ByVal Others As String, ByVal Others1 As String, ByVal Others2 As String, ByVal Others3 As String, ByVal remark As String, ByVal uname As String, ByVal hostname As String, ByVal matid As Integer) As String
        Dim sqlH As New SQLHelper
        Dim outVal As New List(Of String)()
        Dim arrParams As New Dictionary(Of String, Object)()
        ' billid may be an existing id or a new one; @Bill_Id is also registered as an output
        ' below, so its final value comes from the procedure.
        arrParams.Add("@Bill_Id", billid)
        arrParams.Add("@Bill_SrNo", 0)
        arrParams.Add("@Bill_Date", billdate)
        arrParams.Add("@Customer_No", custno)
        arrParams.Add("@Amount", amt)
        arrParams.Add("@Proj_No", projno)
        arrParams.Add("@T1", t1)
        arrParams.Add("@T2", t2)
        arrParams.Add("@T3", t3)
        arrParams.Add("@T4", t4)
        arrParams.Add("@T5", t5)
        arrParams.Add("@T6", t6)
        arrParams.Add("@T7", t7)
        arrParams.Add("@T8", t8)
        arrParams.Add("@Others", Others)
        arrParams.Add("@Others1", Others1)
        arrParams.Add("@Others2", Others2)
        arrParams.Add("@Others3", Others3)
        ' The due date is always today at midnight plus seven days. For example, saving at 15:30
        ' on any day gives a due date seven days later at 00:00. Outward_Date, on the next line,
        ' keeps the current time of day.
        arrParams.Add("@Duedate", System.DateTime.Now.Date.AddDays(7))
        arrParams.Add("@Outward_Date", System.DateTime.Now)
        arrParams.Add("@Remark", remark)
        arrParams.Add("@User_Name", uname)
        arrParams.Add("@Host_name", hostname)
        arrParams.Add("@MCat_Id", matid)
        ' Token, approval flag and voucher number are always sent as 0, and approval by and date
        ' are sent blank, so a saved bill starts unapproved until ApproveSaleBill is called.
        arrParams.Add("@Token_Id", 0)
        arrParams.Add("@Is_Approved", 0)
        arrParams.Add("@Approved_Date", "")
        arrParams.Add("@Approved_By", "")
        arrParams.Add("@Voucher_no", 0)
        outVal.Add("@Bill_Id")
        outVal.Add("@Bill_SrNo")

        sqlH.ExecuteStoredProcedure("SP_SalesBill_InsertUpdate", arrParams, outVal)
        ' Val parses the returned id to a Double, which is then stored as a String, so an id of 45
        ' becomes "45".
        Dim billnumber As String = Val(arrParams("@Bill_Id"))
        Dim billno As String = Val(arrParams("@Bill_SrNo"))
        ' Returns the two values joined with a comma, for example "45,12" for bill id 45 and
        ' serial 12. Callers have to split on the comma to use them.
        Return billnumber & "," & billno
    End Function
    Public Function GetTaxScheme(ByVal Guid As Integer) As DataSet
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@GUID", Guid)
        Return sqlH.GetMultipleResultSets("Sp_Web_Get_TaxSchemes", arrParams)
    End Function

    ''' <summary>
    ''' Sends a tax scheme id and a base amount to the Purchase catalog's calculation procedure and
    ''' gets eight tax amounts back as outputs.
    ''' </summary>
    Public Function CalculatePOTax(ByVal intTaxSchemeId As Integer, ByVal decBasic As Decimal) As List(Of String)
        Dim sqlH As New SQLHelper()
        Dim result As New List(Of String)()
        Dim arrParams As New Dictionary(Of String, Object)()

        arrParams.Add("@Tax_Scheme_id", intTaxSchemeId)
        arrParams.Add("@basic", decBasic)

        ' All eight outputs are seeded with 0, so any amount the helper does not write back is
        ' returned as 0.
        arrParams.Add("@Tax1_Amt", 0)
        arrParams.Add("@Tax2_Amt", 0)
        arrParams.Add("@Tax3_Amt", 0)
        arrParams.Add("@Tax4_Amt", 0)
        arrParams.Add("@Tax5_Amt", 0)
        arrParams.Add("@Tax6_Amt", 0)
        arrParams.Add("@Tax7_Amt", 0)
        arrParams.Add("@Tax8_Amt", 0)

        Dim outValues As New List(Of String)()
        Dim outValueDataType As New List(Of Integer)

        outValues.Add("@Tax1_Amt")
        outValueDataType.Add(8)
        outValues.Add("@Tax2_Amt")
        outValueDataType.Add(8)
        outValues.Add("@Tax3_Amt")
        outValueDataType.Add(8)
        outValues.Add("@Tax4_Amt")
        outValueDataType.Add(8)
        outValues.Add("@Tax5_Amt")
        outValueDataType.Add(8)
        outValues.Add("@Tax6_Amt")
        outValueDataType.Add(8)
        outValues.Add("@Tax7_Amt")
        outValueDataType.Add(8)
        outValues.Add("@Tax8_Amt")
        outValueDataType.Add(8)

        ' This uses the helper's decimal variant of ExecuteStoredProcedure, presumably so the tax
        ' outputs keep their fractional parts.
        sqlH.ExecuteStoredProcedureDecimal(Catalog.Purchase & "..sp_Web_CalculatePOTax", arrParams, outValues)
        ' Position 0 holds Tax1 through position 7 for Tax8. Each Decimal is stored in the List(Of
        ' String) as its string form, so 18.5 is stored as "18.5" under the current culture.
        ' Convert.ToDecimal throws InvalidCastException if an output comes back as DBNull.
        result.Insert(0, Convert.ToDecimal(arrParams("@Tax1_Amt")))
        result.Insert(1, Convert.ToDecimal(arrParams("@Tax2_Amt")))
        result.Insert(2, Convert.ToDecimal(arrParams("@Tax3_Amt")))
        result.Insert(3, Convert.ToDecimal(arrParams("@Tax4_Amt")))
        result.Insert(4, Convert.ToDecimal(arrParams("@Tax5_Amt")))
        result.Insert(5, Convert.ToDecimal(arrParams("@Tax6_Amt")))
        result.Insert(6, Convert.ToDecimal(arrParams("@Tax7_Amt")))
        result.Insert(7, Convert.ToDecimal(arrParams("@Tax8_Amt")))
        Return result
    End Function
    ''' <summary>
    ''' Links one issue to a bill id, normally the id returned by InsertUpdatesalesBill. Any result
    ''' sets the update procedure returns are passed back as a DataSet.
    ''' </summary>
    Public Function UpdateIsssueBill(ByVal issueno As Integer, ByVal Billid As Integer) As DataSet
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@Issue_No", issueno)
        arrParams.Add("@Bill_Id", Billid)

        Return sqlH.GetMultipleResultSets("SP_Web_IssueBill_Update", arrParams)
    End Function
    ''' <summary>
    ''' Returns the tax scheme together with its tax names, filtered by the given scheme id and
    ''' GUID.
    ''' </summary>
    Public Function GetTaxScemeWithTaxName(ByVal taxSchemeid As Integer, ByVal Guid As Integer) As DataSet
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@Tax_Scheme_Id", taxSchemeid)
        arrParams.Add("@GUID", Guid)

        Return sqlH.GetMultipleResultSets("Sp_Web_Get_TaxSchemesWithTaxNames", arrParams)
    End Function
    ''' <summary>
    ''' Stores one issue's tax breakdown: the eight rates as decimals, and the apply flags, names
    ''' and amounts as strings, each set in slots 1 to 8.
    ''' </summary>
    Public Function InsertUpdateSBTaxIssue(ByVal issueno As Integer, ByVal Tax_Scheme_Id As Integer, ByVal tax1 As Decimal, ByVal tax2 As Decimal, ByVal tax3 As Decimal, ByVal tax4 As Decimal,
                                           ByVal tax5 As Decimal, ByVal tax6 As Decimal, ByVal tax7 As Decimal, ByVal tax8 As Decimal, ByVal Apply1 As String, ByVal Apply2 As String,
                                           ByVal Apply3 As String, ByVal Apply4 As String, ByVal Apply5 As String, ByVal Apply6 As String, ByVal Apply7 As String, ByVal Apply8 As String,
                                           ByVal T1_Name As String, ByVal T2_Name As String, ByVal T3_Name As String, ByVal T4_Name As String, ByVal T5_Name As String, ByVal T6_Name As String,
                                           ByVal T7_Name As String, ByVal T8_Name As String, ByVal T1Amt As String, ByVal T2Amt As String, ByVal T3Amt As String, ByVal T4Amt As String,
                                           ByVal T5Amt As String, ByVal T6Amt As String, ByVal T7Amt As String, ByVal T8Amt As String, ByVal rate As String) As Integer


        Dim sqlH As New SQLHelper
        Dim arrparams As New Dictionary(Of String, Object)()
        ' @SB_IssueTax_Id is sent as 0 but is not listed as an output, so the id the procedure
        ' creates is not returned to the caller.
        arrparams.Add("@SB_IssueTax_Id", 0)
        arrparams.Add("@Issue_No", issueno)
        arrparams.Add("@Tax_Scheme_Id", Tax_Scheme_Id)
        arrparams.Add("@Rate", rate)
        arrparams.Add("@Tax1", tax1)
        arrparams.Add("@Tax2", tax2)
        arrparams.Add("@Tax3", tax3)
        arrparams.Add("@Tax4", tax4)
        arrparams.Add("@Tax5", tax5)
        arrparams.Add("@Tax6", tax6)
        arrparams.Add("@Tax7", tax7)
        arrparams.Add("@Tax8", tax8)
        arrparams.Add("@Apply1", Apply1)
        arrparams.Add("@Apply2", Apply2)
        arrparams.Add("@Apply3", Apply3)
        arrparams.Add("@Apply4", Apply4)
        arrparams.Add("@Apply5", Apply5)
        arrparams.Add("@Apply6", Apply6)
        arrparams.Add("@Apply7", Apply7)
        arrparams.Add("@Apply8", Apply8)
        arrparams.Add("@T1_Name", T1_Name)
        arrparams.Add("@T2_Name", T2_Name)
        arrparams.Add("@T3_Name", T3_Name)
        arrparams.Add("@T4_Name", T4_Name)
        arrparams.Add("@T5_Name", T5_Name)
        arrparams.Add("@T6_Name", T6_Name)
        arrparams.Add("@T7_Name", T7_Name)
        arrparams.Add("@T8_Name", T8_Name)
        arrparams.Add("@T1Amt", T1Amt)
        arrparams.Add("@T2Amt", T2Amt)
        arrparams.Add("@T3Amt", T3Amt)
        arrparams.Add("@T4Amt", T4Amt)
        arrparams.Add("@T5Amt", T5Amt)
        arrparams.Add("@T6Amt", T6Amt)
        arrparams.Add("@T7Amt", T7Amt)
        arrparams.Add("@T8Amt", T8Amt)
        Return sqlH.ExecuteStoredProcedure("Sp_SBIssueTax_InsertUpdate", arrparams)
    End Function
    Public Function getBillNo(ByVal proj As Integer, ByVal custid As Integer, ByVal Fromdate As Date, ByVal todate As Date) As DataSet
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()

        arrParams.Add("@ProjNo", proj)
        arrParams.Add("@CustNo", custid)
        arrParams.Add("@From_Date", Fromdate)
        arrParams.Add("@To_Date", todate)

        Return sqlH.GetMultipleResultSets("SP_Web_GetSalesBillList", arrParams)
    End Function
    ''' <summary>
    ''' The user and host names travel with the delete call along with the bill id.
    ''' </summary>
    Public Function DeleteSaleBill(ByVal Billid As Integer, ByVal Uname As String, ByVal Hostname As String) As Integer
        Dim sqlH As New SQLHelper
        Dim arrparams As New Dictionary(Of String, Object)()
        arrparams.Add("@Bill_id", Billid)
        arrparams.Add("@User_Name", Uname)
        arrparams.Add("@Host_Name", Hostname)
        Return sqlH.ExecuteStoredProcedure("SP_Sales_Bills_Delete", arrparams)
    End Function
    ''' <summary>
    ''' The approval date comes from the caller, not the server clock. The Integer returned is
    ''' whatever ExecuteStoredProcedure gives back.
    ''' </summary>
    Public Function ApproveSaleBill(ByVal Billid As Integer, ByVal Approvby As String, ByVal Approvdate As Date) As Integer
        Dim sqlH As New SQLHelper
        Dim arrparams As New Dictionary(Of String, Object)()
        arrparams.Add("@Bill_id", Billid)
        arrparams.Add("@Approved_By", Approvby)
        arrparams.Add("@Approved_Date", Approvdate)


        Return sqlH.ExecuteStoredProcedure("SP_SalesBill_Approve", arrparams)

    End Function
    ''' <summary>
    ''' Uses the same filters and the same fixed page 0 with size 5000 as GetIssuesForSalesBill, but
    ''' without a material filter, and targets the bill detail procedure.
    ''' </summary>
    Public Function GetSalesBill(ByVal ProjNo As Integer, ByVal Custid As Integer, ByVal Fromdate As Date, ByVal todate As Date, ByVal billid As Integer) As DataSet
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@ProjNo", ProjNo)
        arrParams.Add("@Cust_Id", Custid)
        arrParams.Add("@From_Date", Fromdate)
        arrParams.Add("@To_Date", todate)
        arrParams.Add("@Bill_id", billid)
        arrParams.Add("@PageIndex", 0)
        arrParams.Add("@PageSize", 5000)

        Return sqlH.GetMultipleResultSets("SP_Web_Get_SalesBillDetails", arrParams)
    End Function

End Class
