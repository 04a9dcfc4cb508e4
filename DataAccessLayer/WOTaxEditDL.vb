' Reads and saves work-order tax data through stored procedures, each method building a parameter
' dictionary and handing it to its own SQLHelper instance. The listing, dropdown, configuration
' and tax-calculation methods are single read calls that return a DataSet or DataTable.
' InsertUpdateWOTaxEdit is the only method that opens its own connection and transaction. It runs
' a detail write and a trail insert for each row inside that transaction, and it uses
' caller-supplied delegates to validate and then consume budget before it commits.
' InsertUpdateSaveWODDL saves the header-level tax and account choices in a separate call that has
' no transaction.
Imports System.Data.SqlClient
Imports HEntityFramework
Public Class WOTaxEditDL
    ''' <summary>
    ''' Fetches every matching row in one procedure call, then passes only the first result table,
    ''' the page index and the page size to FilterDataPageWise. Any further result sets from the
    ''' procedure are dropped.
    ''' </summary>
    Public Function GetWOTaxEdit(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal dtFromDate As String, _
                                   ByVal dtToDate As String, _
                                   ByVal intProject As Integer, ByVal Contno As Integer, ByVal intWONO As Integer) As DataSet
        Dim dsBill As DataSet
        Dim objSQLHelper As New SQLHelper()
        Dim strSPName As String = "SP_Web_GetWOTaxEdit"
        Dim htParams As New Dictionary(Of String, Object)
        ' In VB a string compared with Nothing is also equal when it is empty, so both Nothing and
        ' "" take this branch and are passed as they are. Any other text must parse as a date, or
        ' Convert.ToDateTime throws and the call fails.
        If dtFromDate = Nothing Then
            htParams.Add("@FromDate ", dtFromDate)
        Else
            htParams.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            htParams.Add("@ToDate  ", dtToDate)
        Else
            ' The upper bound moves forward one day, so a to-date given at midnight reaches to the
            ' start of the following day and the chosen end day is included.
            htParams.Add("@ToDate  ", Convert.ToDateTime(dtToDate).AddDays(1))
        End If

        htParams.Add("@Project_id", intProject)
        htParams.Add("@Contractor_id", Contno)
        htParams.Add("@WO_No", intWONO)
        dsBill = New DataSet()
        dsBill = objSQLHelper.GetMultipleResultSets(strSPName, htParams, Nothing)
        Return objSQLHelper.FilterDataPageWise(dsBill.Tables(0), pageIndex, intPageSize)


    End Function
    ''' <summary>
    ''' Budget validation runs once, before the database is touched, using the header-level
    ''' BudgetHeadId and BudgetAmount. Each detail row is then written on one shared connection and
    ''' transaction. The budget amounts for those rows are collected and consumed in one delegate
    ''' call after the loop. The transaction is committed only when that consumption succeeds, or
    ''' when budget checks are off. Every failure is turned into a BaseResponse with IsSuccess False
    ''' instead of an exception.
    ''' </summary>
    Public Function InsertUpdateWOTaxEdit(ByVal objWOTaxEdit As clsWOTaxEdit, ByVal delValidateBudgetMultiple As delValidateBudgetMultiple, _
                                           ByVal delConsumeBudgetMultiple As delConsumeBudgetMultiple, _
                                           ByVal IsBudgetCheckApplicable As Boolean) As BaseResponse
        Dim objBaseResponse As New BaseResponse
        Try
            ' Only an exception from the validator stops the save. A BudgetException gives its
            ' client message, and any other exception gives its own message, in both cases before
            ' a connection is opened.
            If (IsBudgetCheckApplicable = True) Then
                Dim IsBudAvailable As Boolean = delValidateBudgetMultiple(objWOTaxEdit.BudgetHeadId, objWOTaxEdit.BudgetAmount)
            End If
        Catch ex As BudgetException

            objBaseResponse.ClientMessage = ex.BudgetResponse.ClientMessage.ToString()
            objBaseResponse.IsSuccess = False
            Return objBaseResponse
        Catch ex As Exception

            objBaseResponse.ClientMessage = ex.Message.ToString()
            objBaseResponse.IsSuccess = False
            Return objBaseResponse


        End Try

        Dim objSqlHelper As New SQLHelper
        ' One connection and one transaction are shared by every procedure call in the loop, so a
        ' failure on any row rolls back the rows already written.
        Dim conn As New SqlConnection(SQLHelper.strConnectionString)
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        Dim objTransaction As SqlTransaction = conn.BeginTransaction()
        Dim lstBudgetConsumeRecoveryRMD As List(Of BudgetConsumeRecovery) = New List(Of BudgetConsumeRecovery)()
        Dim intResult As Integer = 0
        Try
            ' Each item supplies an arrList of at least sixteen positions for the detail
            ' procedure, and typed properties for the trail insert.
            For Each item As WOTaxEdit In objWOTaxEdit.WODetailList
                ' detailid starts at 0 for each row, so every detail call sends 0.
                Dim detailid As Integer = 0
                Dim htParams = New Dictionary(Of String, Object)
                Dim inputparamarr As ArrayList
                inputparamarr = item.arrList
                ' The detail procedure runs only when the string forms of positions 3 and 15
                ' differ. When they match, item.RMDetail_Id keeps the value it already had and is
                ' passed as-is to the trail insert below.
                If (Convert.ToString(inputparamarr(3)) <> Convert.ToString(inputparamarr(15))) Then

                    htParams.Add("@LRM_Id", inputparamarr(0))
                    htParams.Add("@Labour_Id", inputparamarr(1))
                    htParams.Add("@Contractor_Id", inputparamarr(2))
                    htParams.Add("@Net_Rate", inputparamarr(3))
                    htParams.Add("@Discount", inputparamarr(4))
                    htParams.Add("@Credit", inputparamarr(5))
                    htParams.Add("@Detail_Status", inputparamarr(6))
                    htParams.Add("@Control_Type", inputparamarr(7))
                    htParams.Add("@Detail_Id", detailid)
                    htParams.Add("@QuotationDetail_Id", inputparamarr(9))
                    htParams.Add("@UserName", inputparamarr(10))
                    htParams.Add("@Conversion_Factor", inputparamarr(11))
                    htParams.Add("@Unit_Commercial", inputparamarr(12))
                    htParams.Add("@LRM_Remark", inputparamarr(13))
                    htParams.Add("@Mat_Rate", inputparamarr(14))
                    htParams.Add("@Tax_Scheme_id", inputparamarr(15))
                    Dim Outparam As New List(Of String)
                    ' @Detail_Id is both sent (as 0) and registered as an output. The code then
                    ' reads the returned id back from the same dictionary and stores it on the
                    ' item, so the trail insert can link to it.
                    Outparam.Add("@Detail_Id")
                    intResult = objSqlHelper.ExecuteStoredProcedure(conn, objTransaction, "Sp_LRM_Detail_InsertUpdate", htParams, Outparam)
                    detailid = Convert.ToInt32(htParams("@Detail_Id"))
                    item.RMDetail_Id = detailid
                End If
                htParams = New Dictionary(Of String, Object)
                htParams = New Dictionary(Of String, Object)
                htParams.Add("@WODetail_Id", item.WODetail_Id)
                htParams.Add("@VAT", item.VAT)
                htParams.Add("@VATON", item.VATON)
                htParams.Add("@ST", item.ST)
                htParams.Add("@STON", item.STON)
                htParams.Add("@User_Name", item.User_Name)
                htParams.Add("@Comp_Name", item.Comp_Name)
                htParams.Add("@TrailType", item.TrailType)
                htParams.Add("@Tax_Scheme_Id", item.Tax_Scheme_Id)
                htParams.Add("@Seq_No", item.Seq_No)
                htParams.Add("@Qty", item.Qty)
                htParams.Add("@Rate", item.Rate)
                htParams.Add("@RMDetail_Id", item.RMDetail_Id)
                htParams.Add("@Specifications", item.Specifications)
                htParams.Add("@Web", 1)
                ' The trail insert's result decides the budget step below. A row whose result is
                ' zero or less adds no budget entry.
                intResult = objSqlHelper.ExecuteStoredProcedure(conn, objTransaction, "SP_WODetailTrail_Insert", htParams, Nothing)

                '-------------CONSUMPTION OF BUDGET-------------

                If (intResult > 0) Then


                    Dim BudgetAmount As Decimal = 0
                    ' Val turns each value into a Double, so a value that is not numeric counts as
                    ' 0. Tax percentages are applied as VAT × VATON / 10000, and the same for ST.
                    ' For example, Qty 10 and Rate 50 give 500. VAT 5 on 100 adds 500×5×100×0.0001
                    ' = 25, and ST 0 adds nothing, for 525. A TotalTax of 10 then gives 535.
                    BudgetAmount = Val(item.Qty) * Val(Val(item.Rate))
                    BudgetAmount = BudgetAmount + BudgetAmount * Val(item.VAT) * Val(item.VATON) * 0.0001 + BudgetAmount * Val(item.ST) * Val(item.STON) * 0.0001
                    Dim TotalTax As Decimal = 0
                    TotalTax = item.TotalTax
                    BudgetAmount = BudgetAmount + TotalTax
                    Dim objBudgetConsumeRecoveryRMD As New BudgetConsumeRecovery()

                    objBudgetConsumeRecoveryRMD.TaskNo = 0
                    objBudgetConsumeRecoveryRMD.Ref_Type = BudgetRefType.PurchaseOrder
                    objBudgetConsumeRecoveryRMD.Ref_Id = item.WODetail_Id
                    objBudgetConsumeRecoveryRMD.Remark = "Budget Consumed (WO Tax Edit) Reference to WO Detail Id:" & item.WODetail_Id
                    objBudgetConsumeRecoveryRMD.UserName = item.User_Name
                    objBudgetConsumeRecoveryRMD.CompName = item.Comp_Name
                    objBudgetConsumeRecoveryRMD.WB_Id = item.WB_Id
                    ' The amount is stored negated, so the 535 example above is sent to the
                    ' consumer as -535 for this work-order detail.
                    objBudgetConsumeRecoveryRMD.Amount = BudgetAmount * (-1)
                    lstBudgetConsumeRecoveryRMD.Add(objBudgetConsumeRecoveryRMD)


                End If

            Next

            ' The list holds one entry per row whose trail insert returned more than zero. It is
            ' sent only when budget checks apply. Otherwise it is built and not used, and the
            ' transaction is committed directly.
            If (IsBudgetCheckApplicable = True) Then
                Dim FlgSendBudgetuccess As Boolean = False
                Try
                    FlgSendBudgetuccess = delConsumeBudgetMultiple(lstBudgetConsumeRecoveryRMD)
                Catch ex As BudgetException

                    ' Both catch paths rethrow as a plain Exception carrying only the message. The
                    ' outer catch then rolls back and returns that message.
                    Throw New Exception(ex.BudgetResponse.ClientMessage.ToString)
                Catch ex As Exception

                    Throw New Exception(ex.Message)
                End Try

                If (FlgSendBudgetuccess = True) Then
                    objBaseResponse.ClientMessage = ""
                    objBaseResponse.IsSuccess = True
                    objTransaction.Commit()
                Else
                    objBaseResponse.ClientMessage = ""
                    objBaseResponse.IsSuccess = False
                    objTransaction.Rollback()
                End If
            Else
                objBaseResponse.ClientMessage = ""
                objBaseResponse.IsSuccess = True
                objTransaction.Commit()
            End If

        Catch ex As Exception
            ' This also covers errors from either stored procedure in the loop, and the rethrown
            ' budget exceptions.
            objTransaction.Rollback()
            objBaseResponse.IsSuccess = False
            objBaseResponse.ClientMessage = ex.Message
            Return objBaseResponse
        Finally
            ' Runs on every path, including the early return from the catch block, so the
            ' connection is always closed and the transaction disposed.
            conn.Close()
            conn.Dispose()
            objTransaction.Dispose()


        End Try

        Return objBaseResponse

    End Function
    Public Function InsertUpdateSaveWODDL(ByVal objWOTEdit As WOTaxEdit) As Integer

        Dim objSqlhelper As New SQLHelper

        Dim strSpName As String = "SP_Web_WOSaveDDL"
        Dim htpar As New Dictionary(Of String, Object)
        htpar.Add("@WO_No", objWOTEdit.WO_No)
        htpar.Add("@ServiceTax_Scheme_ID", objWOTEdit.ServiceTax_Scheme_ID)
        htpar.Add("@TDS_Account", objWOTEdit.TDS_Account)
        htpar.Add("@WCT_AC_No", objWOTEdit.WCT_AC_No)
        htpar.Add("@WCT_On_Per", objWOTEdit.WCT_On_Per)
        htpar.Add("@State", objWOTEdit.state)
        htpar.Add("@PF_Empl_Per", objWOTEdit.PF_Empl_Per)
        htpar.Add("@PF_Empr_Per", objWOTEdit.PF_Empr_Per)
        htpar.Add("@ESI_Empl_Per", objWOTEdit.ESI_Empl_Per)
        htpar.Add("@ESI_Empr_Per", objWOTEdit.ESI_Empr_Per)
        htpar.Add("@Labour_Cess_OnPer", objWOTEdit.Labour_Cess_OnPer)
        htpar.Add("@Labour_Cess_Per", objWOTEdit.Labour_Cess_Per)
        htpar.Add("@Insurance_Per", objWOTEdit.Insurance_Cess_Per)
        htpar.Add("@WO_Title", objWOTEdit.WO_Title)

        Return objSqlhelper.ExecuteStoredProcedure(strSpName, htpar, Nothing)

    End Function
    Public Function GetDDListDL(ByVal Action As String, ByVal WO_No As Integer, ByVal ProjNo As Integer, ByVal ContNo As Integer) As DataTable

        Dim dtTDCAcc As New DataTable
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim Strsp As String = "SP_Web_Get_WOSaveDDL"
        Dim htparam As New Dictionary(Of String, Object)
        If Action = "TDC_Account" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "ServiceTax_Scheme" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "WCT_Account" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "WCT_OnPer" Then
            htparam.Add("@Action", Action)
        End If
        htparam.Add("@WO_No", WO_No)
        htparam.Add("@ProjNo", ProjNo)
        htparam.Add("@Contractor_ID", ContNo)
        ds = objSqlHelper.GetMultipleResultSets(Strsp, htparam, Nothing)
        If Not IsNothing(ds) Then
            If ds.Tables.Count > 0 Then
                dtTDCAcc = ds.Tables(0)
            End If
        End If
        Return dtTDCAcc

    End Function
    Public Function GetDDList_AsPerSavedAccounts(ByVal Action As String, ByVal WO_No As Integer, ByVal ProjNo As Integer, ByVal ContNo As Integer) As DataTable

        Dim dtTDCAcc As New DataTable
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim Strsp As String = "SP_Web_Get_WOSaveDDL_AsPerSavedAccounts"
        Dim htparam As New Dictionary(Of String, Object)
        If Action = "TDC_Account" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "ServiceTax_Scheme" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "WCT_Account" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "WCT_OnPer" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "State" Then
            htparam.Add("@Action", Action)
        End If
        If Action = "LABOUR_PER" Then
            htparam.Add("@Action", Action)
        End If
        htparam.Add("@WO_No", WO_No)
        htparam.Add("@ProjNo", ProjNo)
        htparam.Add("@Contractor_ID", ContNo)
        ds = objSqlHelper.GetMultipleResultSets(Strsp, htparam, Nothing)
        If Not IsNothing(ds) Then
            If ds.Tables.Count > 0 Then
                dtTDCAcc = ds.Tables(0)
            End If
        End If
        Return dtTDCAcc

    End Function
    Public Function GetPurchaseConfig(ByVal ProjNo As Integer) As DataTable

        Dim dtPurConfig As New DataTable
        Dim objSqlHelper As New SQLHelper
        ' The procedure name carries a database prefix with an empty schema part, so SQL Server
        ' runs it in that database under the default schema.
        Dim str As String = "HighrisePurchase..SP_WebGetPurchaseConfig"
        Dim htparam As New Dictionary(Of String, Object)

        htparam.Add("@Project_Id", ProjNo)
        dtPurConfig = objSqlHelper.GetSingleTableResultSet(str, htparam, Nothing)
        Return dtPurConfig

    End Function
    ''' <summary>
    ''' Sends the work-order amount as the first of nine basic amounts, with the rest at zero, to
    ''' the tax procedure. The returned table has eight Decimal columns and holds the eight main tax
    ''' outputs in a single row.
    ''' </summary>
    Public Function CalculateTaxWODEdit(ByVal Tax_Scheme_Id As Integer, ByVal WOAmt As Double) As DataTable
        Dim objSQLHelper As New SQLHelper()
        ' Tax1 is never assigned, so it stays at the Double default of 0. Every in/out tax
        ' parameter below therefore starts at 0.
        Dim Tax1 As Double
        Dim dtTaxCalculation As New DataTable()
        dtTaxCalculation.Columns.Add("Tax_1", GetType(Decimal))
        dtTaxCalculation.Columns.Add("Tax_2", GetType(Decimal))
        dtTaxCalculation.Columns.Add("Tax_3", GetType(Decimal))
        dtTaxCalculation.Columns.Add("Tax_4", GetType(Decimal))
        dtTaxCalculation.Columns.Add("Tax_5", GetType(Decimal))
        dtTaxCalculation.Columns.Add("Tax_6", GetType(Decimal))
        dtTaxCalculation.Columns.Add("Tax_7", GetType(Decimal))
        dtTaxCalculation.Columns.Add("Tax_8", GetType(Decimal))
        Dim TaxOutParamList As List(Of String)
        Dim ListOutputSize As List(Of Integer)
        Dim htParams As Dictionary(Of String, Object)

        Try
            TaxOutParamList = New List(Of String)()
            htParams = New Dictionary(Of String, Object)
            htParams.Add("@Tax_Scheme_Id", Tax_Scheme_Id)
            htParams.Add("@BasicAmt0", WOAmt)
            htParams.Add("@BasicAmt1", 0.0)
            htParams.Add("@BasicAmt2", 0.0)
            htParams.Add("@BasicAmt3", 0.0)
            htParams.Add("@BasicAmt4", 0.0)
            htParams.Add("@BasicAmt5", 0.0)
            htParams.Add("@BasicAmt6", 0.0)
            htParams.Add("@BasicAmt7", 0.0)
            htParams.Add("@BasicAmt8", 0.0)


            htParams.Add("@Tax1", Tax1)
            htParams.Add("@Tax2", Tax1)
            htParams.Add("@Tax3", Tax1)
            htParams.Add("@Tax4", Tax1)
            htParams.Add("@Tax5", Tax1)
            htParams.Add("@Tax6", Tax1)
            htParams.Add("@Tax7", Tax1)
            htParams.Add("@Tax8", Tax1)


            htParams.Add("@Tax1_Pro", Tax1)
            htParams.Add("@Tax2_Pro", Tax1)
            htParams.Add("@Tax3_Pro", Tax1)
            htParams.Add("@Tax4_Pro", Tax1)
            htParams.Add("@Tax5_Pro", Tax1)
            htParams.Add("@Tax6_Pro", Tax1)
            htParams.Add("@Tax7_Pro", Tax1)
            htParams.Add("@Tax8_Pro", Tax1)

            htParams.Add("@Tax1_Rec", Tax1)
            htParams.Add("@Tax2_Rec", Tax1)
            htParams.Add("@Tax3_Rec", Tax1)
            htParams.Add("@Tax4_Rec", Tax1)
            htParams.Add("@Tax5_Rec", Tax1)
            htParams.Add("@Tax6_Rec", Tax1)
            htParams.Add("@Tax7_Rec", Tax1)
            htParams.Add("@Tax8_Rec", Tax1)

            htParams.Add("@Tax1Basis", Tax1)
            htParams.Add("@Tax2Basis", Tax1)
            htParams.Add("@Tax3Basis", Tax1)
            htParams.Add("@Tax4Basis", Tax1)
            htParams.Add("@Tax5Basis", Tax1)
            htParams.Add("@Tax6Basis", Tax1)
            htParams.Add("@Tax7Basis", Tax1)
            htParams.Add("@Tax8Basis", Tax1)


            ' The procedure returns 32 outputs in four groups of eight: main, _Pro, _Rec and
            ' Basis. Only the main group is copied into the result table.
            TaxOutParamList.Add("@Tax1")
            TaxOutParamList.Add("@Tax2")
            TaxOutParamList.Add("@Tax3")
            TaxOutParamList.Add("@Tax4")
            TaxOutParamList.Add("@Tax5")
            TaxOutParamList.Add("@Tax6")
            TaxOutParamList.Add("@Tax7")
            TaxOutParamList.Add("@Tax8")

            TaxOutParamList.Add("@Tax1_Pro")
            TaxOutParamList.Add("@Tax2_Pro")
            TaxOutParamList.Add("@Tax3_Pro")
            TaxOutParamList.Add("@Tax4_Pro")
            TaxOutParamList.Add("@Tax5_Pro")
            TaxOutParamList.Add("@Tax6_Pro")
            TaxOutParamList.Add("@Tax7_Pro")
            TaxOutParamList.Add("@Tax8_Pro")

            TaxOutParamList.Add("@Tax1_Rec")
            TaxOutParamList.Add("@Tax2_Rec")
            TaxOutParamList.Add("@Tax3_Rec")
            TaxOutParamList.Add("@Tax4_Rec")
            TaxOutParamList.Add("@Tax5_Rec")
            TaxOutParamList.Add("@Tax6_Rec")
            TaxOutParamList.Add("@Tax7_Rec")
            TaxOutParamList.Add("@Tax8_Rec")


            TaxOutParamList.Add("@Tax1Basis")
            TaxOutParamList.Add("@Tax2Basis")
            TaxOutParamList.Add("@Tax3Basis")
            TaxOutParamList.Add("@Tax4Basis")
            TaxOutParamList.Add("@Tax5Basis")
            TaxOutParamList.Add("@Tax6Basis")
            TaxOutParamList.Add("@Tax7Basis")
            TaxOutParamList.Add("@Tax8Basis")


            ' Sizes pair with TaxOutParamList by position. The first 24 entries (main, _Pro and
            ' _Rec) get 5000, and the last 8 (the Basis outputs) get 50. Keep both lists in the
            ' same order and the same length if an output is added.
            ListOutputSize = New List(Of Integer)()
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)
            ListOutputSize.Add(5000)

            ListOutputSize.Add(50)
            ListOutputSize.Add(50)
            ListOutputSize.Add(50)
            ListOutputSize.Add(50)
            ListOutputSize.Add(50)
            ListOutputSize.Add(50)
            ListOutputSize.Add(50)
            ListOutputSize.Add(50)

            objSQLHelper.ExecuteStoredProcedure("HighrisePurchase..SP_CalculateTaxProvRec", htParams, TaxOutParamList, ListOutputSize)

            ' The output values are read back from htParams after the call. This depends on the
            ' helper writing the output values into the dictionary.
            dtTaxCalculation.Rows.Add(htParams("@Tax1"), htParams("@Tax2"), htParams("@Tax3"), htParams("@Tax4"),
                                      htParams("@Tax5"), htParams("@Tax6"), htParams("@Tax7"), htParams("@Tax8"))
        Catch ex As Exception

        End Try

        ' When any exception occurs before the row is added, it is discarded and the table comes
        ' back with its eight columns and no rows. A caller must check Rows.Count before reading a
        ' row.
        Return dtTaxCalculation

    End Function
End Class
