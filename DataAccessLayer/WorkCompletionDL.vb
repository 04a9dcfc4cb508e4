''' <summary>
''' Work completion, measurement book and attachment queries used for running bills.
''' </summary>
Public Class WorkCompletionDL


    ''' <summary>
    ''' This function is used to get work completion dataset
    ''' </summary>
    ''' <param name="intProjNo"></param>
    ''' <param name="intcont_no"></param>
    ''' <returns></returns>
    Public Function GetWorkCompletion(ByVal intProjNo As Integer, ByVal inlabour_no As Integer, ByVal intcont_no As Integer, ByVal intwo_no As Integer, ByVal strTreeId As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        '''''''''' Create object of SQL helper class'''''''''''''
        Dim objSQLHelper As SQLHelper = New SQLHelper
        ''''''''''''''''''''Declare dictionary object''''''''''''''
        Dim dictParam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        Dim tabMain As DataTable
        ''''''''''''''''''''Declare if any input parameter defined in stored procedure''''''''
        dictParam.Add("@ProjNo", intProjNo)
        dictParam.Add("@labour_no", inlabour_no)
        dictParam.Add("@cont_no", intcont_no)
        dictParam.Add("@Wo_no", intwo_no)
        dictParam.Add("@Tree_id", strTreeId)
        ' The procedure must return at least one result set, because Tables(0) is read below
        ' without a check.
        tabMain = New DataTable()
        '''''''''''''''''Call procedure with parameter''''''''''''''
        tabMain = objSQLHelper.GetMultipleResultSets("sp_Web_GetWorkCompletionDetail_PageWise", dictParam, Nothing).Tables(0)
        ' Paging happens in memory. The procedure returns every matching row and
        ' FilterDataPageWise cuts out the requested page, so page index and size never reach the
        ' database.
        Return objSQLHelper.FilterDataPageWise(tabMain, intCurrentPageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' This function is used to get the document data(attachments) saved in database...
    ''' </summary>
    Public Function GetAppDocuments(ByVal DocRefID As Integer, ByVal DocTypeID As Integer, ByVal GUID As Integer) As DataTable
        ''''''''''Create object of SQL Helper class''''''''''''
        Dim objSQLHelper As SQLHelper = New SQLHelper
        ''''''''''''''''''''Declare object of data table class''''''''''''''
        Dim tabResult As DataTable = New DataTable
        ''''''''''''''Create object of dictionary''''''''''''''''''
        Dim dictParam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        '''''''''''''Add parameter to dictionary object'''''''''''''
        dictParam.Add("@Ref_ID", DocRefID)
        dictParam.Add("@Doc_typeID", DocTypeID)
        dictParam.Add("@GUID", GUID)
        ' The procedure is called by a three-part name in another database, so the connection's
        ' login needs execute rights there as well.
        tabResult = objSQLHelper.GetSingleTableResultSet("TeldarexAdmin..Sp_web_GetAppDocuments", dictParam, Nothing)
        Return tabResult
    End Function
    Public Function WorkcompInsertUpdate(ByVal intWCId As Integer, ByVal intwoDetailId As Integer, ByVal intPSId As Integer, ByVal dateWCDate As Date, ByVal dblQtyCompleted As Double, ByVal strRemark As String, ByVal intRABill As Integer, ByVal intconnectivityId As Integer, ByVal doubleLength As Double, ByVal doubleBreadth As Double, ByVal doubleHeight As Double, ByVal intExecutedBy As Integer) As Integer

        '''''''''''''''''Create object of SQL helper class'''''''''''''''''''''
        Dim objSQLHelper As SQLHelper = New SQLHelper

        ''''''''''''''''''Declare and set parameters...''''''''''''''
        Dim param As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Dim outParam As List(Of String) = New List(Of String)

        param.Add("@WC_Id", intWCId)
        param.Add("@WODetail_Id", intwoDetailId)
        param.Add("@PS_Id", intPSId)
        param.Add("@WC_Date", dateWCDate)
        param.Add("@Qty_Completed", dblQtyCompleted)
        param.Add("@Remark", strRemark)
        param.Add("@RABill_Id", intRABill)
        param.Add("@Connectivity_Id", intconnectivityId)
        ' Length, breadth and height go to the procedure under the short names @L, @B and @H.
        param.Add("@L", doubleLength)
        param.Add("@B", doubleBreadth)
        param.Add("@H", doubleHeight)
        param.Add("@Exec_by", intExecutedBy)

        ' @WC_Id is both input and output. The id returned below is read from param after the
        ' call, so it relies on the helper copying the output back into that key.
        outParam.Add("@WC_Id")

        '''''''''''''''''''''Call SQL Helper function.''''''''''''''''
        objSQLHelper.ExecuteStoredProcedure("Sp_Web_WorkComp_InsertUpdate", param, outParam)

        ' The Object value converts implicitly to Integer, so a null or non-numeric output fails
        ' at this line.
        Return param.Item("@WC_Id")
    End Function
    Public Function GetTaskNameAndLabourNameForMB(ByVal woDetailId As Integer) As DataTable
        ''''''''''Create object of SQL Helper class''''''''''''
        Dim objSQLHelper As SQLHelper = New SQLHelper
        Dim tabResult As DataSet = New DataSet()
        Dim tabMain As DataTable = New DataTable()
        ''''''''''''''Create object of dictionary''''''''''''''''''
        Dim dictParam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        '''''''''''''Add parameter to dictionary object'''''''''''''
        dictParam.Add("@woDetailId", woDetailId)
        tabResult = objSQLHelper.GetMultipleResultSets("sp_Web_GetTaskNameAndLabourNameForMB", dictParam, Nothing)
        ' Falls back to an empty table when no result set comes back.
        If Not IsNothing(tabResult) Then
            If tabResult.Tables.Count > 0 Then
                tabMain = tabResult.Tables(0)
            End If
        End If
        Return tabMain
    End Function

    ''' <summary>
    ''' No return type is declared, so the Integer from ExecuteStoredProcedure reaches callers as
    ''' Object. MB_Id is sent as input only, so no generated id comes back.
    ''' </summary>
    Public Function SaveMeasurements(ByVal EntityMB As HEntityFramework.MB)
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim param As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Dim outParam As List(Of String) = New List(Of String)
        Dim intResult As Integer
        Dim lstParam As New List(Of Integer)
        Dim dictParam As New Dictionary(Of String, Object)
        ''''''' Add parameters to Dictionary object''''''
        dictParam.Add("@MB_Id", EntityMB.MBId)
        dictParam.Add("@WC_Id", EntityMB.WCId)
        dictParam.Add("@Description", EntityMB.Description)
        dictParam.Add("@Number", EntityMB.Number)
        dictParam.Add("@Length", EntityMB.Length)
        dictParam.Add("@Breadth", EntityMB.Breadth)
        dictParam.Add("@Depth", EntityMB.Depth)
        dictParam.Add("@Qty", EntityMB.Qty)
        dictParam.Add("@Remark", EntityMB.Remark)
        dictParam.Add("@Status", EntityMB.Status)
        ''''''''''''' Call Store procedure to save measurement book data''''''''''''''''
        intResult = objSQLHelper.ExecuteStoredProcedure("Sp_Web_MBRecord_Insert", dictParam, Nothing)
        Return intResult
    End Function
    ''' <summary>
    '''  This function is used to get the WCRecords
    ''' </summary>
    ''' <param name="WCID">WCId</param>
    ''' <returns>DataTable</returns>
    ''' <remarks>
    ''' </remarks>

    Public Function GetTaskMeasurements(ByVal WCID As Integer) As DataTable
        ' The procedure must return at least one result set. Tables(0) is read below without a
        ' check, unlike in GetTaskNameAndLabourNameForMB.
        Dim tabResult As DataTable = New DataTable()
        '''''''''' Create object of SQL helperClass''''''''''
        Dim objSQLHelper As SQLHelper = New SQLHelper
        '''''''''' Create object of Dictionary''''''''''
        Dim dictParam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        '''''''''' Add input parameter''''''''''
        dictParam.Add("@WC_Id", WCID)

        ''''''''''''''' Execute stored Procedure''''''''''''''''''
        tabResult = objSQLHelper.GetMultipleResultSets("SP_Web_GetWorkCompletionMeasurementBook", dictParam, Nothing).Tables(0)

        Return tabResult
    End Function

    ''' <summary>
    ''' This function is used to get the work completion history
    ''' </summary>
    ''' <param name="ps_id"></param>
    ''' <param name="intProjId"></param>
    ''' <returns>DataTable</returns>

    Public Function GetWCHistory(ByVal ps_id As Integer, ByVal intProjId As Integer) As DataTable
        ''''''''''Create object of SQL Helper class''''''''''''
        Dim objSQLHelper As SQLHelper = New SQLHelper
        ''''''''''''''''''''Declare object of data table class''''''''''''''
        Dim tabResult As DataTable = New DataTable
        ''''''''''''''Create object of dictionary''''''''''''''''''
        Dim dictParam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        '''''''''''''Add parameter to dictionary object'''''''''''''
        dictParam.Add("@ps_id", ps_id)
        dictParam.Add("@Proj_No", intProjId)
        ' The table is returned as produced, with no row check, so it may be empty.
        tabResult = objSQLHelper.GetSingleTableResultSet("sp_webGetWCHistory", dictParam, Nothing)
        Return tabResult

    End Function


End Class
