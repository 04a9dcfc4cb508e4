' Reads and writes goods receipts, barcode batches and the barcode print table through stored
' procedures. Most getters return the first result set, or an empty table. The four GRN save
' methods send a GRN's fields and mark @GRN_No as an output. They return the number the helper
' writes back into that same dictionary. BarcodeInsertUpdate reads two outputs the same way, while
' the delete, update and print calls return the helper's own integer result. The class has no
' fields, and every method builds its own SQLHelper.
Imports HEntityFramework

''' <summary>
''' Data access for goods receipts, barcode batches and label printing. Each method builds a new
''' SQLHelper and a parameter dictionary. Its keys must match the stored procedure's parameter names
''' exactly, and Dictionary.Add throws if a key is added twice.
''' </summary>
Public Class GRNDL
#Region "Constructor"
    ''' <summary>
    ''' There are no fields to set up.
    ''' </summary>
    Public Sub New()
        'Do nothing for now
    End Sub
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns the first result set. If the procedure gives no DataSet or no tables, it returns the
    ''' empty DataTable created above, so callers never receive Nothing.
    ''' </summary>
    Public Function GetMaterialBrands(ByVal intMaterialNo As Integer) As DataTable

        ' The new DataSet is replaced at once by the helper's return; only dt's empty table
        ' matters, as the fallback.
        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@MaterialNo", intMaterialNo)
        ' Nothing stands for the output-parameter list, as this read has no outputs.
        ds = SQLObj.GetMultipleResultSets("SP_Web_GetMaterialBrands", Params, Nothing)

        ' AndAlso stops before ds.Tables when ds is Nothing. A DataSet with three tables still
        ' yields only Tables(0).
        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If

        Return dt

    End Function

    Public Function GetStoreListFromMaterial(ByVal intMaterialNo As Integer, ByVal intProjNo As Integer) As DataTable

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@MaterialNo", intMaterialNo)
        Params.Add("@ProjNO", intProjNo)
        ' Same first-table-or-empty pattern as GetMaterialBrands, filtered by both material and
        ' project.
        ds = SQLObj.GetMultipleResultSets("SP_Web_GetStoreListFromMaterial", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If

        Return dt

    End Function

    Public Function GRNInsertUpdate(ByVal objGRN As GRN) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim ret As Integer
        Params.Add("@GRN_No", objGRN.GRNNo)
        Params.Add("@GRN_Date", objGRN.GRNDate)
        Params.Add("@PO_No", objGRN.PONo)
        Params.Add("@Mat_No", objGRN.MatNo)
        Params.Add("@SuppOrStoreNo", objGRN.SuppOrStoreNo)
        Params.Add("@GRN_Type", objGRN.GRNType)
        Params.Add("@Receiving_Store", objGRN.ReceivingStore)
        Params.Add("@Good_Qty", objGRN.GoodQty)
        Params.Add("@Retained_Qty", objGRN.RetainedQty)
        Params.Add("@Rejected_Qty", objGRN.RejectedQty)
        Params.Add("@GRN_Status", objGRN.GRNStatus)
        Params.Add("@ProjNo", objGRN.ProjNo)
        Params.Add("@Challan_No", objGRN.ChallanNo)
        Params.Add("@Rate", objGRN.Rate)
        Params.Add("@Remark", objGRN.Remark)
        Params.Add("@Brand_Id", objGRN.Brand_Id)
        Params.Add("@ChDate", objGRN.ChDate)
        Params.Add("@Vehicle_Id", objGRN.VehicleId)
        Params.Add("@GateRegNo", objGRN.GateRegNo)
        Params.Add("@Challan_Qty", objGRN.ChallanQty)
        Params.Add("@GateRegDate", objGRN.GateRegDate)
        Params.Add("@LocalBody", objGRN.localBody)


        Dim OutputParams As New List(Of String)
        ' Listing @GRN_No makes the helper treat the existing dictionary entry as an output, so
        ' after the call that entry holds the procedure's value.
        OutputParams.Add("@GRN_No")


        ' The helper's integer return is not kept; the result comes only from Params.
        SQLObj.ExecuteStoredProcedure("SP_GRN_InsertUpdate", Params, OutputParams)

        ' This read must stay after ExecuteStoredProcedure. Before the call, the key still holds
        ' objGRN.GRNNo.
        ret = Params.Item("@GRN_No")
        ' ret is an Integer, so the boxed output converts implicitly. For example, a returned 57
        ' gives 57, while a DBNull would make the conversion throw.
        Return ret
    End Function
    Public Function GRNWOPOInsertUpdate(ByVal objGRN As GRN, ByVal ReqID As Integer) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim ret As Integer
        Params.Add("@GRN_No", objGRN.GRNNo)
        Params.Add("@GRN_Date", objGRN.GRNDate)
        Params.Add("@Mat_No", objGRN.MatNo)
        Params.Add("@SuppOrStoreNo", objGRN.SuppOrStoreNo)
        Params.Add("@GRN_Type", objGRN.GRNType)
        Params.Add("@Receiving_Store", objGRN.ReceivingStore)
        Params.Add("@Good_Qty", objGRN.GoodQty)
        Params.Add("@Retained_Qty", objGRN.RetainedQty)
        Params.Add("@Rejected_Qty", objGRN.RejectedQty)
        Params.Add("@GRN_Status", objGRN.GRNStatus)
        Params.Add("@ProjNo", objGRN.ProjNo)
        Params.Add("@Challan_No", objGRN.ChallanNo)
        Params.Add("@Rate", objGRN.Rate)
        Params.Add("@Remark", objGRN.Remark)
        Params.Add("@Brand_Id", objGRN.Brand_Id)
        Params.Add("@ChDate", objGRN.ChDate)
        Params.Add("@Vehicle_Id", objGRN.VehicleId)
        Params.Add("@LocalBody", objGRN.localBody)
        Params.Add("@User_Name", objGRN.User_Name)
        Params.Add("@Comp_Name", objGRN.Comp_Name)
        Params.Add("@Requisition_id", ReqID)
        Dim OutputParams As New List(Of String)
        OutputParams.Add("@GRN_No")


        SQLObj.ExecuteStoredProcedure("SP_Web_GRNWOPO_InsertUpdate", Params, OutputParams)

        ' Read after the call, as in GRNInsertUpdate, so the result is the procedure's number, not
        ' objGRN.GRNNo.
        ret = Params.Item("@GRN_No")
        Return ret
    End Function
    Public Function GRNContractorInsertUpdate(ByVal objGRN As GRN) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim ret As Integer
        Params.Add("@GRN_No", objGRN.GRNNo)
        Params.Add("@GRN_Date", objGRN.GRNDate)
        Params.Add("@Mat_No", objGRN.MatNo)
        Params.Add("@SuppOrStoreNo", objGRN.SuppOrStoreNo)
        Params.Add("@GRN_Type", objGRN.GRNType)
        Params.Add("@Receiving_Store", objGRN.ReceivingStore)
        Params.Add("@Good_Qty", objGRN.GoodQty)
        Params.Add("@Retained_Qty", objGRN.RetainedQty)
        Params.Add("@Rejected_Qty", objGRN.RejectedQty)
        Params.Add("@GRN_Status", objGRN.GRNStatus)
        Params.Add("@ProjNo", objGRN.ProjNo)
        Params.Add("@Challan_No", objGRN.ChallanNo)
        Params.Add("@Rate", objGRN.Rate)
        Params.Add("@Remark", objGRN.Remark)
        Params.Add("@Brand_Id", objGRN.Brand_Id)
        Params.Add("@ChDate", objGRN.ChDate)
        Params.Add("@Vehicle_Id", objGRN.VehicleId)
        Params.Add("@WONo", objGRN.WONo)


        Dim OutputParams As New List(Of String)
        OutputParams.Add("@GRN_No")


        SQLObj.ExecuteStoredProcedure("SP_GRNCont_InsertUpdate", Params, OutputParams)

        ret = Params.Item("@GRN_No")
        Return ret
    End Function


    ''' <summary>
    ''' Builds the same eighteen parameters as GRNContractorInsertUpdate and calls the same
    ''' procedure, so the two make identical calls for the same GRN.
    ''' </summary>
    Public Function GRNISTInsertUpdate(ByVal objGRN As GRN) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim ret As Integer
        Params.Add("@GRN_No", objGRN.GRNNo)
        Params.Add("@GRN_Date", objGRN.GRNDate)
        Params.Add("@Mat_No", objGRN.MatNo)
        Params.Add("@SuppOrStoreNo", objGRN.SuppOrStoreNo)
        Params.Add("@GRN_Type", objGRN.GRNType)
        Params.Add("@Receiving_Store", objGRN.ReceivingStore)
        Params.Add("@Good_Qty", objGRN.GoodQty)
        Params.Add("@Retained_Qty", objGRN.RetainedQty)
        Params.Add("@Rejected_Qty", objGRN.RejectedQty)
        Params.Add("@GRN_Status", objGRN.GRNStatus)
        Params.Add("@ProjNo", objGRN.ProjNo)
        Params.Add("@Challan_No", objGRN.ChallanNo)
        Params.Add("@Rate", objGRN.Rate)
        Params.Add("@Remark", objGRN.Remark)

        Params.Add("@Brand_Id", objGRN.Brand_Id)
        Params.Add("@ChDate", objGRN.ChDate)
        Params.Add("@Vehicle_Id", objGRN.VehicleId)
        Params.Add("@WONo", objGRN.WONo)


        Dim OutputParams As New List(Of String)
        OutputParams.Add("@GRN_No")


        SQLObj.ExecuteStoredProcedure("SP_GRNCont_InsertUpdate", Params, OutputParams)

        ret = Params.Item("@GRN_No")
        Return ret
    End Function
    ''' <summary>
    ''' Sends both the challan number and the issuing store. It returns the first result set, or an
    ''' empty table.
    ''' </summary>
    Public Function GetISTProj(ByVal intChallanNo As Integer, ByVal intIssuingStore As Integer) As DataTable

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@Challan_no", intChallanNo)
        Params.Add("@Issuing_Store", intIssuingStore)
        ds = SQLObj.GetMultipleResultSets("SP_Web_CheckISTChallan", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If

        Return dt

    End Function

    ''' <summary>
    ''' Returns the helper's result from the procedure, not a GRN number, and nothing is read back
    ''' from Params.
    ''' </summary>
    Public Function GRNUpdateIssueForIST(ByVal GRNNO As Integer) As Integer
        Dim SQLObj As New SQLHelper, intResult As Integer, Params As New Dictionary(Of String, Object)

        Params.Add("@GRN_No", GRNNO)
        Dim OutputParams As New List(Of String)
        OutputParams.Add("@GRN_No")
        intResult = SQLObj.ExecuteStoredProcedure("sp_Web_Update_IssueForIST", Params, Nothing)
        Return intResult

    End Function

    Public Function GetMaterialBatchDetail(ByVal intGRNNo As Integer) As DataTable

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        ' The key here is @GrnNo, not @GRN_No as in the saves or @GRNNo as in
        ' UpdateMaterialBatchDetail. Each key follows its own procedure's parameter name.
        Params.Add("@GrnNo", intGRNNo)


        ds = SQLObj.GetMultipleResultSets("sp_Web_GetMaterialBatchDetail", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If

        Return dt

    End Function

    ''' <summary>
    ''' Creates one barcode batch for a GRN. The returned dictionary uses the keys "Batch_id" and
    ''' "Barcode" without the @ prefix, and callers index it by those exact names.
    ''' </summary>
    Public Function BarcodeInsertUpdate(ByVal intGRNNo As Integer, ByVal decpackof As Decimal, ByVal intNoOfPack As Integer, ByVal decIssueQty As Decimal) As Dictionary(Of String, Object)
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim Result As New Dictionary(Of String, Object)

        Dim Batchid As Integer
        Dim Barcode As String
        Dim Ret As Integer


        Dim OutputParams As New List(Of String)

        ' Zero and the empty string are placeholders so that both output parameters exist before
        ' the call. The values read back come from the procedure.
        Params.Add("@Batch_id", 0)
        Params.Add("@GRN_NO", intGRNNo)
        Params.Add("@pack_of", decpackof)
        Params.Add("@No_of_Pack", intNoOfPack)
        Params.Add("@Barcode", String.Empty)
        Params.Add("@Issue_Qty", decIssueQty)

        ' These names are the same strings as the keys added above and the reads after the call;
        ' all three places must change together.
        OutputParams.Add("@Batch_id")
        OutputParams.Add("@Barcode")

        Ret = SQLObj.ExecuteStoredProcedure("Sp_MaterialBatchDetail_InsertUpdate", Params, OutputParams)


        ' Convert.ToInt32 accepts the boxed output value whatever numeric type it arrives as.
        Batchid = Convert.ToInt32(Params.Item("@Batch_id"))
        ' An implicit Object-to-String conversion; a DBNull here would throw rather than give an
        ' empty string.
        Barcode = Params.Item("@Barcode")

        Result.Add("Batch_id", Batchid)
        Result.Add("Barcode", Barcode)

        Return Result

    End Function

    ''' <summary>
    ''' Removes one batch by a Batch_id such as the one BarcodeInsertUpdate returns; the result is
    ''' the helper's integer.
    ''' </summary>
    Public Function BarcodeDelete(ByVal intBatchId As Integer) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim ret As Integer


        Params.Add("@Batch_id", intBatchId)



        ret = SQLObj.ExecuteStoredProcedure("Sp_MaterialBatchDetail_Delete", Params, Nothing)

        Return ret
    End Function

    Public Function GetBarcodeHeaderDetails(ByVal intGRNNo As Integer) As DataTable

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        ' Uses @GrnNo, the same spelling as GetMaterialBatchDetail.
        Params.Add("@GrnNo", intGRNNo)


        ds = SQLObj.GetMultipleResultSets("sp_Web_GetBarcodeHeaderDetails", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If

        Return dt

    End Function

    ''' <summary>
    ''' Unlike the other getters here, this has no empty-table fallback. The caller gets whatever
    ''' GetSingleTableResultSet returns.
    ''' </summary>
    Public Function CheckUserRights(ByVal strUsername As String, ByVal intrightid As Integer) As DataTable

        ' No DataSet here. dt's empty table is replaced by whatever the helper returns, so it
        ' gives no fallback.
        Dim SQLObj As New SQLHelper, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        ' @PCUSer_Name carries the user name and @rightid the right being checked.
        Params.Add("@PCUSer_Name", strUsername)
        Params.Add("@rightid", intrightid)

        dt = SQLObj.GetSingleTableResultSet("SP_Web_CheckUserRight", Params, Nothing)

        Return dt

    End Function

    ''' <summary>
    ''' Code and barcode are sent as given, and the return value is the helper's result.
    ''' </summary>
    Public Function RptBarcodePrintInsert(ByVal strcode As String, ByVal strBarcode As String) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim ret As Integer


        Params.Add("@Code", strcode)
        Params.Add("@barcode", strBarcode)

        ret = SQLObj.ExecuteStoredProcedure("SP_Web_RptBarcodePrintInsert", Params, Nothing)

        Return ret
    End Function

    Public Function UpdateMaterialBatchDetail(ByVal intGRNNo As Integer) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Dim intRes As Integer

        ' @GRNNo is a third spelling of the GRN key, matched to this procedure.
        Params.Add("@GRNNo", intGRNNo)

        intRes = SQLObj.ExecuteStoredProcedure("SP_Web_UpdateMaterialBatchDetail", Params, Nothing)

        Return intRes
    End Function

    ''' <summary>
    ''' Passes no parameters, so from here the procedure cannot be limited to one code or barcode.
    ''' </summary>
    Public Function RptBarcodePrintDelete() As Integer
        Dim SQLObj As New SQLHelper, intresult As Integer
        ' Passes Nothing for both parameters and outputs, so the helper receives no dictionary at
        ' all.
        intresult = SQLObj.ExecuteStoredProcedure("SP_Web_RptBarcodePrintDelete", Nothing, Nothing)

        Return intresult
    End Function
    Public Function GetLocalBody(ByVal intSupplierId As Integer) As DataTable

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@Supplier_Id", intSupplierId)

        ' Same first-table-or-empty pattern, keyed by supplier.
        ds = SQLObj.GetMultipleResultSets("sp_web_GetLocalBody", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then

            dt = ds.Tables(0)
        End If

        Return dt

    End Function
    Public Function GetCashPurchaseRequisition(ByVal ProjectId As Integer) As DataTable

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@Project_Id", ProjectId)

        ' Same first-table-or-empty pattern, keyed by project.
        ds = SQLObj.GetMultipleResultSets("sp_web_GetCashPurchaseRequisition", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then

            dt = ds.Tables(0)
        End If

        Return dt

    End Function
    Public Function GetCashPurchaseRequisitionMaterials(ByVal RequisitionId As Integer) As DataTable

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@Requisition_id", RequisitionId)

        ' Same first-table-or-empty pattern, keyed by requisition.
        ds = SQLObj.GetMultipleResultSets("sp_web_GetCashPurchaseRequisitionMaterials", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then

            dt = ds.Tables(0)
        End If

        Return dt

    End Function
    ''' <summary>
    ''' Returns the first column of the first row, so the procedure must put the rate there. Zero
    ''' comes back when there is no table or no row, so callers cannot tell a missing rate from a
    ''' rate of zero.
    ''' </summary>
    Public Function CalculateWeightedRateForMaterial(ByVal Storeno As Integer, ByVal intMaterialNo As Integer, ByVal Brandid As Integer) As Double

        Dim SQLObj As New SQLHelper, ds As New DataSet, dt As New DataTable
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@StoreNo", Storeno)
        Params.Add("@Matno", intMaterialNo)
        Params.Add("@BrandId", Brandid)


        ' Store, material and brand together select the rate.
        ds = SQLObj.GetMultipleResultSets("sp_web_CalculateWeightedRateForMaterial", Params, Nothing)

        If Not IsNothing(ds) AndAlso ds.Tables.Count > 0 Then

            dt = ds.Tables(0)
            If dt.Rows.Count > 0 Then
                ' An implicit Object-to-Double conversion. For example, a first cell of 245.5
                ' returns 245.5, while a DBNull cell would throw rather than give zero.
                Return dt.Rows(0).Item(0)
            Else
                Return 0
            End If
        Else
            Return 0
        End If


    End Function

#End Region



End Class
