''' <summary>
''' Labour requisition data access: each method packs its arguments into a name-to-value dictionary,
''' runs one stored procedure through a fresh SQLHelper, and returns a table, a data set or a
''' string. The two listing methods fetch every matching row and page it in memory with
''' FilterDataPageWise. The two export methods pass PageIndex to the procedure and return its whole
''' data set. The insert and approve methods read an output parameter back from the same dictionary
''' after the call. The report methods take a GUID with user and host or computer names, the same
''' trio the export and delete calls receive. No state is shared between calls.
''' </summary>
Public Class LabourRequisitionDL

    Public Function GetRequisitionAllDetails(ByVal PROJNO As Integer, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal LabCat_Id As Integer, ByVal Labour_No As Integer, ByVal Task_TreeId As String, ByVal ViewMode As Integer, ByVal ExpandMode As Integer, ByVal TaskNo As Integer, ByVal pageIndex As Integer, ByVal intPageSize As Integer) As DataTable
        Dim ds As New DataSet
        Dim Dataresult As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As New Dictionary(Of String, Object)
        htInputParams.Add("@PROJNO ", PROJNO)
        htInputParams.Add("@FromDate ", FromDate)
        htInputParams.Add("@ToDate ", ToDate)
        htInputParams.Add("@LabCat_Id ", LabCat_Id)
        htInputParams.Add("@Labour_No ", Labour_No)
        htInputParams.Add("@Task_TreeId ", Task_TreeId)
        htInputParams.Add("@ViewMode ", ViewMode)
        htInputParams.Add("@ExpandMode ", ExpandMode)
        htInputParams.Add("@TaskNo ", TaskNo)
        ' Prefixing the procedure with the catalog name and ".." runs it in the Contracting
        ' database whatever the connection's default database is; the bare names used by the
        ' insert, approve and delete methods below resolve in the default database instead.
        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetLabourRequisition", htInputParams)
        ' pageIndex and intPageSize are never sent to the procedure. It returns every row that
        ' matches the filters, and paging is applied here afterwards. Only the first result set is
        ' paged and returned; any further tables are dropped. The page returned stays in
        ' FilterDataPageWise's DataSet, whose RecordCount table the pages read for the pager.
        Dataresult = objSqlHelper.FilterDataPageWise(ds.Tables(0), pageIndex, intPageSize)

        Return Dataresult.Tables(0)
    End Function

    ''' <summary>
    ''' Browse listing that follows the same fetch-all-then-page pattern as
    ''' GetRequisitionAllDetails, so page size does not reduce the rows the procedure returns.
    ''' ReqStatus_Id is a String, not an Integer, and is passed through unchanged.
    ''' </summary>
    Function GetLabourRequisitionBrowse(ByVal PROJNO As Integer, ByVal ReqStatus_Id As String, ByVal ForRequisitionDate As Integer, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal Labour_No As Integer, ByVal OnlyExtra As Integer, ByVal GUID As Integer, ByVal pageIndex As Integer, ByVal intPageSize As Integer) As DataTable
        Dim ds As New DataSet
        Dim Dataresult As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As New Dictionary(Of String, Object)
        htInputParams.Add("@Projno", PROJNO)
        htInputParams.Add("@ReqStatus_Id", ReqStatus_Id)
        htInputParams.Add("@ForRequisitionDate ", ForRequisitionDate)
        htInputParams.Add("@From_Date", FromDate)
        htInputParams.Add("@To_Date", ToDate)
        htInputParams.Add("@Labour_No", Labour_No)
        htInputParams.Add("@OnlyExtra", OnlyExtra)
        htInputParams.Add("@GUID", GUID)
        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetLabourRequisitionBrowse", htInputParams)
        ' Only the first result set is paged and returned; the page is the first table of the
        ' DataSet that FilterDataPageWise builds.
        Dataresult = objSqlHelper.FilterDataPageWise(ds.Tables(0), pageIndex, intPageSize)

        Return Dataresult.Tables(0)
    End Function

    ''' <summary>
    ''' Requisition_Id travels both ways: its argument is sent as input, and after the call whatever
    ''' the procedure writes to it is returned as text, for example an id of 57 comes back as "57".
    ''' </summary>
    Function InsertUpdateLabourRequisition(ByVal Requisition_Id As Integer, ByVal Project_Id As Integer, ByVal TaskNo As Integer, ByVal Labour_id As Integer, ByVal Requisition_Date As DateTime, ByVal Requirement_Date As DateTime, ByVal Qty As Decimal, ByVal Specifications As String, ByVal Remark As String, ByVal Priority As Integer) As String
        Dim dt As DataTable = New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim lstInputParams As List(Of String) = New List(Of String)()
        Dim MaxReqid As String = ""
        Dim strStQuery As String = "Sp_Labour_Requisition_InsertUpdate"
        htInputParams = New Dictionary(Of String, Object)()
        htInputParams.Add("@Requisition_Id", Requisition_Id)
        htInputParams.Add("@Project_Id", Project_Id)
        htInputParams.Add("@TaskNo", TaskNo)
        htInputParams.Add("@Labour_id", Labour_id)
        htInputParams.Add("@Requisition_Date", Requisition_Date)
        htInputParams.Add("@Requirement_Date", Requirement_Date)
        htInputParams.Add("@Qty", Qty)
        htInputParams.Add("@Specifications", Specifications)
        htInputParams.Add("@Remark", Remark)
        htInputParams.Add("@Priority", Priority)
        ' Listing the already-added key as an output is what lets the procedure send the id back;
        ' the method relies on ExecuteStoredProcedure writing output values into the same
        ' dictionary it was given, since that dictionary is all it reads afterwards.
        lstInputParams.Add("@Requisition_Id")
        objSqlHelper.ExecuteStoredProcedure(strStQuery, htInputParams, lstInputParams)
        ' The Object value is converted to String implicitly, so the caller gets the id's text
        ' rather than a number.
        MaxReqid = htInputParams("@Requisition_Id")
        Return MaxReqid
    End Function

    Function LabourRequisitionApprove(ByVal Requisition_Id As Integer, ByVal Aprdate As Date, ByVal Aprqty As Decimal, ByVal Approved_by As String, ByVal reqstatus As Integer) As String
        Dim dt As DataTable = New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim lstInputParams As List(Of String) = New List(Of String)()
        Dim status As String = ""
        Dim strStQuery As String = "Sp_LabourRequisitionApprove"
        htInputParams = New Dictionary(Of String, Object)()
        htInputParams.Add("@Requisition_Id", Requisition_Id)
        htInputParams.Add("@Approval_Date", Aprdate)
        htInputParams.Add("@Approved_Qty", Aprqty)
        htInputParams.Add("@Approved_by", Approved_by)
        htInputParams.Add("@ReqStatus_Id", reqstatus)
        ' The empty seed puts the key in the dictionary so the parameter is sent and the lookup
        ' after the call finds an entry; it is also the value returned if nothing replaces it.
        htInputParams.Add("@Status", "")
        lstInputParams.Add("@Status")
        objSqlHelper.ExecuteStoredProcedure(strStQuery, htInputParams, lstInputParams)
        status = htInputParams("@Status")
        Return status
    End Function

    ''' <summary>
    ''' Unlike approve, no output parameter is read: the status comes from ExecuteStoredProcedure's
    ''' return value, which other methods in this document treat as an Integer, here converted to
    ''' text, for example 1 becomes "1".
    ''' </summary>
    Function LabourRequisitionDelete(ByVal Requisition_Id As Integer) As String
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim status As String = ""
        Dim strStQuery As String = "Sp_LabourRequisitionDelete"
        htInputParams = New Dictionary(Of String, Object)()
        htInputParams.Add("@Requisition_Id", Requisition_Id)
        status = objSqlHelper.ExecuteStoredProcedure(strStQuery, htInputParams)
        Return status
    End Function

    ''' <summary>
    ''' Sends the same filters as GetLabourRequisitionBrowse under matching parameter names, plus
    ''' user and host names. GUID, user name and host name are also the three identity values taken
    ''' by ExpRpt_LabourRequisitionBrowse.
    ''' </summary>
    Function SP_RptLabourRequisition_Insert(ByVal PROJNO As Integer, ByVal ReqStatus_Id As String, ByVal Forreqdate As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Labour_No As Integer, ByVal onlyExtra As Integer, ByVal GUID As Integer, ByVal Uname As String, ByVal HName As String) As String
        Dim dt As DataTable = New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim strStQuery As String = ""
        strStQuery = Catalog.Contracting & "..SP_RptLabourRequisition_Insert"
        htInputParams = New Dictionary(Of String, Object)()
        htInputParams.Add("@PROJNO ", PROJNO)
        htInputParams.Add("@ReqStatus_Id ", ReqStatus_Id)
        htInputParams.Add("@ForRequisitionDate ", Forreqdate)
        htInputParams.Add("@From_Date", FromDate)
        htInputParams.Add("@To_Date", ToDate)
        htInputParams.Add("@Labour_No", Labour_No)
        htInputParams.Add("@OnlyExtra", onlyExtra)
        htInputParams.Add("@GUID", GUID)
        htInputParams.Add("@UserName", Uname)
        htInputParams.Add("@HostName", HName)
        Dim res As String = ""
        res = objSqlHelper.ExecuteStoredProcedure(strStQuery, htInputParams)
        Return res
    End Function

    ''' <summary>
    ''' Runs in the Purchase catalog, not Contracting; the result string is ExecuteStoredProcedure's
    ''' return value converted to text.
    ''' </summary>
    Function SP_Rpt_Procurenment_Insert(ByVal LAbourNo As Integer, ByVal Task_No As Integer, ByVal startdate As Date, ByVal Lead_time As Integer, _
                                        ByVal Qty As Double, ByVal unit As String, ByVal brand As Integer, ByVal spec As String, ByVal remark As String, _
                                        ByVal ReqId As Integer, ByVal usrname As String, ByVal Compname As String, ByVal GUID As Integer) As String
        Dim dt As DataTable = New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim strStQuery As String = ""
        strStQuery = Catalog.Purchase & "..SP_Rpt_Procurenment_Insert"
        htInputParams = New Dictionary(Of String, Object)()
        ' The labour number is sent under the @MatNo parameter name, so the procedure receives it
        ' in that slot.
        htInputParams.Add("@MatNo", LAbourNo)
        htInputParams.Add("@TaskNo", Task_No)
        htInputParams.Add("@stdate", startdate)
        htInputParams.Add("@Lead_time", Lead_time)
        htInputParams.Add("@Qty", Qty)
        htInputParams.Add("@unit", unit)
        htInputParams.Add("@brand", brand)
        htInputParams.Add("@spec", spec)
        htInputParams.Add("@remark", remark)
        htInputParams.Add("@ReqId", ReqId)
        htInputParams.Add("@usrname", usrname)
        htInputParams.Add("@Compname", Compname)
        htInputParams.Add("@GUID", GUID)
        Dim res As String = ""
        res = objSqlHelper.ExecuteStoredProcedure(strStQuery, htInputParams)
        Return res
    End Function

    ''' <summary>
    ''' Takes the same user name, computer name and GUID trio as SP_Rpt_Procurenment_Insert, the
    ''' values that tie a delete to earlier inserts made with them.
    ''' </summary>
    Function SP_Web_Rpt_Procurenment_Delete(ByVal usrname As String, ByVal Compname As String, ByVal GUID As Integer) As String
        Dim dt As DataTable = New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim strStQuery As String = ""
        strStQuery = Catalog.Purchase & "..SP_Web_Rpt_Procurenment_Delete"
        htInputParams = New Dictionary(Of String, Object)()
        htInputParams.Add("@usrname", usrname)
        htInputParams.Add("@Compname", Compname)
        htInputParams.Add("@GUID", GUID)
        Dim res As String = ""
        res = objSqlHelper.ExecuteStoredProcedure(strStQuery, htInputParams)
        Return res
    End Function

    Function ExpRpt_LabourRequisitionBrowse(ByVal GUID As Integer, ByVal User_Name As String, ByVal Comp_Name As String, ByVal ProjName As String, ByVal Req_Date As String, ByVal Labour_Name As String, ByVal PageIndex As Integer) As DataSet
        Dim ds As DataSet
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)

        htInputParams = New Dictionary(Of String, Object)()
        htInputParams.Add("@ProjName", ProjName)
        htInputParams.Add("@Req_Date", Req_Date)
        htInputParams.Add("@Labour_Name", Labour_Name)
        htInputParams.Add("@User_Name", User_Name)
        ' The computer name argument is sent as @Host_Name.
        htInputParams.Add("@Host_Name", Comp_Name)
        htInputParams.Add("@GUID", GUID)
        htInputParams.Add("@PageIndex", PageIndex)

        ds = objSqlHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_LabReqBrowse", htInputParams)

        Return ds
    End Function

    ''' <summary>
    ''' Same database-side paging as ExpRpt_LabourRequisitionBrowse, but keyed by project number and
    ''' a real date range; no host name is sent.
    ''' </summary>
    Function ExpRpt_LabourRequisition(ByVal ProjNo As Integer, ByVal User_Name As String, ByVal Start_Date As Date, ByVal End_Date As Date, ByVal GUID As Integer, ByVal PageIndex As Integer) As DataSet
        Dim ds As DataSet
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        htInputParams = New Dictionary(Of String, Object)()
        htInputParams.Add("@ProjNo", ProjNo)
        htInputParams.Add("@User_Name", User_Name)
        htInputParams.Add("@FromDate", Start_Date)
        htInputParams.Add("@ToDate", End_Date)
        htInputParams.Add("@GUID", GUID)
        htInputParams.Add("@PageIndex", PageIndex)
        ds = objSqlHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_LabReq", htInputParams)
        Return ds
    End Function
End Class
