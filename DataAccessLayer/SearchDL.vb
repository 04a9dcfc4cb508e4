' Each method builds a fresh parameter dictionary, runs one named stored procedure through
' SQLHelper and returns the result as a DataSet, a single DataTable or an integer count. The paged
' list methods add @PageIndex and @PageSize to their filters. The UserControl region mostly runs
' unpaged lookups by name or number, and the last region pairs several of those lookups with count
' procedures that take the same filters. A procedure name is either bare, prefixed with a Catalog
' value and "..", or prefixed with a database name written into the string, and that prefix picks
' the database the procedure is run in. The class keeps no fields and every method creates its own
' SQLHelper and dictionary, so methods hold no state of their own between calls and can be called
' in any order.
Imports System.Data.SqlClient

Public Class SearchDL

    ''' <summary>
    ''' Fetches one page of projects whose name matches strPojName, also sending the caller's
    ''' UserId. The whole DataSet is returned, so callers can read every result set the procedure
    ''' emits.
    ''' </summary>
    Public Function GetProjectist(ByVal strPojName As String, ByVal RoleId As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal UserId As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Project_Name", strPojName)
        Params.Add("@RoleId", "")
        ' The caller's page index and page size are sent as given.
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        ' @IsRight is fixed at 1 here. GetProjectistUCWithoutRights sends 0 under the same name,
        ' but to a different procedure.
        Params.Add("@IsRight", 1)
        Params.Add("@UserId", UserId)
        ' The two dots leave the schema part of the three-part name empty, so SQL Server uses the
        ' default schema of the database named by Catalog.Purchase.
        Return sqlHelper.GetMultipleResultSets(Catalog.Purchase & "..SP_Web_GetProjectList_Pagewise", Params)
    End Function
    Public Function GetLibraryList(ByVal GUID As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@GUID", GUID)
        Return sqlHelper.GetMultipleResultSets(Catalog.Purchase & "..SP_Web_GetLibraryList", Params).Tables(0)
    End Function
    Public Function GetLabourNodeListFromLabourLib(ByVal intLibraryNo As Integer, Optional ByVal intParentNodeNo As Integer = 0) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Lib_No", intLibraryNo)
        Params.Add("@Lib_Type_No", intParentNodeNo)
        Return sqlHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourLib", Params)
    End Function
    ''' <summary>
    ''' Paged material search within one library. The procedure name has no database prefix, so it
    ''' resolves in the connection's current database. GetMaterialListUC sends the same two filters,
    ''' unpaged, to a prefixed procedure.
    ''' </summary>
    Public Function GetMaterialList(ByVal strMaterialName As String, ByVal intLibNo As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Material_Name", strMaterialName)
        Params.Add("@Lib_No", intLibNo)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetMaterialList_Pagewise", Params)
    End Function
    Public Function GetContractorList(ByVal strContName As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@cont_Name", strContName)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetContractorList_Pagewise", Params)
    End Function
    Public Function GetLibraryNo(ByVal intProjNo As Integer, ByVal GUID As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Projno", intProjNo)
        Params.Add("@GUID", GUID)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetLibraryNoForProject", Params).Tables(0)
    End Function
    Public Function GetStoreList(ByVal strStoreName As String, ByVal intProjNo As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Projno", intProjNo)
        Params.Add("@StoreName", strStoreName)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetStoreList_Pagewise", Params)
    End Function
    ''' <summary>
    ''' Paged material category search. This overload takes GUID as an Integer, while the unpaged
    ''' overload further down takes GUID as a String and only three arguments, so VB picks between
    ''' them by argument count and types.
    ''' </summary>
    Public Function GetMaterialCategoryList(ByVal strMaterialCategory As String, ByVal RoleId As String, ByVal intMCatType As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal GUID As Integer, ByVal UserId As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@RoleId", "")
        Params.Add("@MCat_Type", intMCatType)
        Params.Add("@MatCatName", strMaterialCategory)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@GUID", GUID)
        Params.Add("@UserId", UserId)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetMatCatByRoleID_PageWise", Params)
    End Function
    ''' <summary>
    ''' Paged vehicle search by vehicle number. GetVehicleListUC runs the unpaged procedure with the
    ''' same filter.
    ''' </summary>
    Public Function GetVehicleList(ByVal strVehicleNo As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@VehicleNo", strVehicleNo)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetVehicleList_PageWise", Params)
    End Function
    ''' <summary>
    ''' Paged supplier search by name across all projects. GetSupplierListProjectwise adds a project
    ''' filter and uses its own procedure.
    ''' </summary>
    Public Function GetSupplierList(ByVal strSupplierName As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@SuppName", strSupplierName)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetSupplierList", Params)
    End Function
    ''' <summary>
    ''' Paged purchase order search by order number alone, with no project, supplier, expiry or
    ''' status filter, unlike GetPurchaseOrderList.
    ''' </summary>
    Public Function GetAllPurchaseOrderList(ByVal strPONo As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@PONo", strPONo)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetAllPurchaseOrderList_Pagewise", Params)
    End Function
    ''' <summary>
    ''' Paged purchase order search by project, supplier and order number. boolIsExpiredPO is a
    ''' Boolean and is sent as one. boolIsWithStatus is declared Integer despite its prefix, so
    ''' callers pass a number for it.
    ''' </summary>
    Public Function GetPurchaseOrderList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjNo As Integer, ByVal intSuppNo As Integer, ByVal boolIsExpiredPO As Boolean, ByVal strPoNo As String, ByVal boolIsWithStatus As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@ProjNo", intProjNo)
        Params.Add("@SuppNo", intSuppNo)
        Params.Add("@IsExpiredPO", boolIsExpiredPO)
        Params.Add("@IsWithStatus", boolIsWithStatus)
        Params.Add("@PoNO", strPoNo)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetPurchaseOrderList_Pagewise", Params)
    End Function
    ''' <summary>
    ''' Paged work order search by contractor, project and work order number.
    ''' GetWorkOrderListFromWODetail takes an extra labour number and calls a procedure named for
    ''' work order details.
    ''' </summary>
    Public Function GetWorkOrderList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intContractorId As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@Contractor_Id", intContractorId)
        Params.Add("@ProjectId", intProjId)
        Params.Add("@Wo_No", strWoNo)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetWorkOrderList_PageWise", Params)
    End Function
    Public Function GetWorkOrderListFromWODetail(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intContractorId As Integer, ByVal intLabourNo As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@Contractor_Id", intContractorId)
        Params.Add("@Wo_No", strWoNo)
        Params.Add("@ProjectId", intProjId)
        Params.Add("@LabourNo", intLabourNo)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetWorkOrderListFromWODetail_PageWise", Params)
    End Function
    Public Function GetBillNoList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjId As Integer, ByVal strBillNo As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@ProjNo", intProjId)
        Params.Add("@DeptBill_SrNo", strBillNo)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetBillNoList_PageWise", Params)
    End Function
    Public Function GetSupplierListProjectwise(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjId As Integer, ByVal strSupplierName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@SuppName", strSupplierName)
        Params.Add("@project_Id", intProjId)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetSupplierListProjectWise", Params)
    End Function
    ''' <summary>
    ''' Paged work order number search within one project. The database prefix is written into the
    ''' string, so it does not follow the Catalog values that other methods use.
    ''' </summary>
    Public Function GetWONOList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@ProjNo", intProjId)
        Params.Add("@WONO", strWoNo)
        Return sqlHelper.GetMultipleResultSets("HighrisePurchase..Sp_Web_GetWONOList_PageWise", Params)
    End Function
    Public Function GetAllLabourList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjectId As Integer, ByVal intLibNo As Integer, ByVal strLabourName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Params.Add("@ProjNo", intProjectId)
        Params.Add("@LibNo", intLibNo)
        Params.Add("@LabourName", strLabourName)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetAllLabourList_PageWise", Params)
    End Function
    Public Function GetMaterialListCategoryWise(ByVal intMaterialCategoryId As Integer, ByVal strMaterialName As String, ByVal intLibNo As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@MCat1_Id", intMaterialCategoryId)
        Params.Add("@Material_Name", strMaterialName)
        Params.Add("@Lib_No", intLibNo)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetMaterialList_Categorywise", Params)
    End Function
    ''' <summary>
    ''' Paged challan number search by project, store, number and date range. Date is a value type,
    ''' so both bounds are always sent. An unset Date holds Date.MinValue rather than standing for a
    ''' missing bound.
    ''' </summary>
    Public Function GetChallanNoList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjNo As Integer, ByVal intStoreNo As Integer, ByVal strChallanNo As String, ByVal dtFromDate As Date, ByVal dtToDate As Date) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@ProjNo", intProjNo)
        Params.Add("@ChallanNo", strChallanNo)
        Params.Add("@StoreNo", intStoreNo)
        Params.Add("@FromDate", dtFromDate)
        Params.Add("@ToDate", dtToDate)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetChallanNoList_Pagewise", Params)
    End Function
    ''' <summary>
    ''' Paged labour category search in one library by category name. GetLabourCategoryLibListUC
    ''' returns the categories of a library as a single unpaged table.
    ''' </summary>
    Public Function GetLabourCategoryLibList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intLibNo As Integer, ByVal strCategoryName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Libno", intLibNo)
        Params.Add("@CategoryName", strCategoryName)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetLabourCategoryLib_Pagewise", Params)
    End Function
    Public Function GetLabourList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intLibNo As Integer, ByVal intCatId As Integer, ByVal strLabourName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@LibNo", intLibNo)
        Params.Add("@CatNo", intCatId)
        Params.Add("@labour_Name", strLabourName)
        Params.Add("@PageIndex", intCurrentPageIndex)
        Params.Add("@PageSize", intPageSize)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetLabourListFromLabourCategory_PageWise", Params)
    End Function
    
#Region "'''''''   UserControl Database Operations  '''''''"

    ''' <summary>
    ''' Unpaged material lookup by name and library. The procedure name has a fixed database prefix,
    ''' whereas the paged GetMaterialList uses a bare name.
    ''' </summary>
    Public Function GetMaterialListUC(ByVal strMaterialName As String, ByVal intLibNo As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Material_Name", strMaterialName)
        Params.Add("@Lib_No", intLibNo)
        Return sqlHelper.GetMultipleResultSets("SyroTec..SP_Web_GetMaterialList", Params)
    End Function
    ''' <summary>
    ''' Runs the procedure for one material number through GetSingleTableResultSet, whose result is
    ''' returned as the DataTable. No Tables(0) index is involved here.
    ''' </summary>
    Public Function GetMaterialTreeIDUC(ByVal intMaterialNo As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Material_No", intMaterialNo)
        Return sqlHelper.GetSingleTableResultSet("SyroTec..SP_Web_GetTreeIDForMaterial", Params)
    End Function
    ''' <summary>
    ''' Same single-table pattern for a labour number, with the procedure taken from the Engineering
    ''' catalog.
    ''' </summary>
    Public Function GetLabourTreeIDUC(ByVal intLabourNo As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Labour_No", intLabourNo)
        Return sqlHelper.GetSingleTableResultSet(Catalog.Engineering & "..Sp_Web_GetLabourTreeID", Params)
    End Function
    ''' <summary>
    ''' Same single-table pattern for an equipment number, using a bare procedure name that resolves
    ''' in the connection's current database.
    ''' </summary>
    Public Function GetEquipTreeIDUC(ByVal intEquipNo As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Equip_No", intEquipNo)
        Return sqlHelper.GetSingleTableResultSet("SP_Web_GetEquipTreeID", Params)
    End Function
    Public Function GetTaskTreeIDUC(ByVal intTaskNo As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Task_No", intTaskNo)
        Return sqlHelper.GetSingleTableResultSet("SP_Web_GetTaskTreeID", Params)
    End Function
    ''' <summary>
    ''' Unpaged task lookup by name, library and task type. GetWBSTaskListUC filters by project
    ''' instead of library.
    ''' </summary>
    Public Function GetTaskLibraryListUC(ByVal strName As String, ByVal intLibNo As Integer, ByVal intTaskType As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Task_Name", strName)
        Params.Add("@LibNo", intLibNo)
        Params.Add("@TaskType", intTaskType)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetTaskLibList", Params)
    End Function
    ''' <summary>
    ''' Unpaged equipment lookup by name within one library.
    ''' </summary>
    Public Function GetEquipmentLibraryUC(ByVal strName As String, ByVal intLibNo As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Equip_Name", strName)
        Params.Add("@LibNo", intLibNo)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetEquipLibrary", Params)
    End Function

    ''' <summary>
    ''' Returns a single table for a task number from the WBS procedure; it is the counterpart of
    ''' GetTaskTreeIDUC.
    ''' </summary>
    Public Function GetWBSTaskTreeIDUC(ByVal intTaskNo As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Task_No", intTaskNo)
        Return sqlHelper.GetSingleTableResultSet("SP_Web_GetWBSTaskTreeID", Params)
    End Function
    Public Function GetProjectistUC(ByVal strPojName As String, ByVal RoleID As String, ByVal GUID As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Project_Name", strPojName)
        Params.Add("@UserName", RoleID)
        Params.Add("@GUID", GUID)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetProjectListFromName", Params)
    End Function
    Public Function GetProjectistUCWithoutRights(ByVal strPojName As String, ByVal GUID As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Project_Name", strPojName)
        Params.Add("@UserName", "")
        Params.Add("@IsRight", 0)
        Params.Add("@GUID", GUID)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetProjectListFromName", Params)
    End Function
    ''' <summary>
    ''' Unpaged labour lookup by library and name in the Engineering catalog.
    ''' </summary>
    Public Function GetLabourListUC(ByVal intLibNo As Integer, ByVal strLabourName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@LibNo", intLibNo)
        Params.Add("@labour_Name", strLabourName)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..Sp_Web_GetLabourList", Params)
    End Function
    ''' <summary>
    ''' Unpaged labour lookup within a library category. LabourListCategoryAndProjectWiseUCCount
    ''' sends the identical three parameters to the procedure of the same name with "Count"
    ''' appended.
    ''' </summary>
    Public Function LabourListCategoryAndProjectWiseUC(ByVal intLibNo As Integer, ByVal intCatId As Integer, ByVal strLabourName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params = New Dictionary(Of String, Object)
        Params.Add("@LibNo", intLibNo)
        Params.Add("@CatNo", intCatId)
        Params.Add("@labour_Name", strLabourName)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..Sp_Web_GetLabourListFromLabourCategory", Params)
    End Function
    ''' <summary>
    ''' Unpaged WBS task lookup by name and task type within one project.
    ''' </summary>
    Public Function GetWBSTaskListUC(ByVal strName As String, ByVal intTaskType As Integer, ByVal intProjNo As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Task_Name", strName)
        Params.Add("@ProjNo", intProjNo)
        Params.Add("@TaskType", intTaskType)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetWBSTaskList", Params)
    End Function
    Public Function GetRateListUC(ByVal Library_Id As Integer, ByVal RMName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Library_Id", Library_Id)
        Params.Add("@RMName", RMName)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetRateMasterHeader", Params)
    End Function
    ''' <summary>
    ''' Unpaged supplier lookup by name only, with no project scope.
    ''' </summary>
    Public Function GetSuppliersUC(ByVal strSuppName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@SuppName", strSuppName)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetSuppliers", Params)
    End Function
    ''' <summary>
    ''' Unpaged vehicle lookup by vehicle number; it is the counterpart of the paged GetVehicleList.
    ''' </summary>
    Public Function GetVehicleListUC(ByVal strVehicleNo As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@VehicleNo", strVehicleNo)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetVehicleList", Params)
    End Function
    Public Function GetContractorListUC(ByVal strContName As String, ByVal GUID As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@cont_Name", strContName)
        Params.Add("@GUID", GUID)

        Return sqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetContractorList", Params)
    End Function
    ''' <summary>
    ''' Unpaged store lookup by name within one project.
    ''' </summary>
    Public Function GetStoreListUC(ByVal strStoreName As String, ByVal intProjNo As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Projno", intProjNo)
        Params.Add("@StoreName", strStoreName)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetStoreListByName", Params)
    End Function
    ''' <summary>
    ''' Store lookup by name with no project filter, across every store the procedure covers.
    ''' </summary>
    Public Function GetAllStoreListUC(ByVal strStoreName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@StoreName", strStoreName)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetAllStoreListByName", Params)
    End Function
    ''' <summary>
    ''' This GetMaterialCategoryList overload is unpaged, types GUID as a String and returns only
    ''' the first table. When the procedure yields no tables it returns Nothing rather than
    ''' throwing, so callers must test for Nothing before reading rows.
    ''' </summary>
    Public Function GetMaterialCategoryList(ByVal RoleID As String, ByVal GUID As String, ByVal UserId As String) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim ds As New DataSet
        Dim dtMaterialCatList As New DataTable
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@RoleId", "")
        Params.Add("@GUID", GUID)
        Params.Add("@UserId", UserId)
        ds = sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetMaterialCategory", Params)
        ' Checking Count first avoids the IndexOutOfRangeException that Tables(0) raises on an
        ' empty collection. A result with one or more tables returns the first one.
        If ds.Tables.Count > 0 Then
            Return ds.Tables(0)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Unpaged material search within a category and a library. GetMaterialListCategoryWise makes
    ''' the paged call to the same procedure name without the catalog prefix.
    ''' </summary>
    Public Function GetMaterialListCategoryWiseUC(ByVal intMaterialCategoryId As Integer, ByVal strMaterialName As String, ByVal intLibNo As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@MCat1_Id", intMaterialCategoryId)
        Params.Add("@Material_Name", strMaterialName)
        Params.Add("@Lib_No", intLibNo)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetMaterialList_Categorywise", Params)
    End Function
    ''' <summary>
    ''' Unpaged supplier search for one project, filtered by supplier name.
    ''' </summary>
    Public Function GetSupplierListProjectwiseUC(ByVal intProjId As Integer, ByVal strSupplierName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@SuppName", strSupplierName)
        Params.Add("@project_Id", intProjId)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetSupplierListProjectWiseAll", Params)
    End Function
    ''' <summary>
    ''' Returns the labour categories of a library from the Engineering catalog. It indexes
    ''' Tables(0) directly, which throws IndexOutOfRangeException when no table comes back.
    ''' </summary>
    Public Function GetLabourCategoryLibListUC(ByVal intLibNo As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Libno", intLibNo)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetLabourCategory", Params).Tables(0)
    End Function
    ''' <summary>
    ''' Unpaged work order lookup by contractor, project and number in the Contracting catalog.
    ''' </summary>
    Public Function GetWorkOrderListUc(ByVal intContractorId As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Contractor_Id", intContractorId)
        Params.Add("@ProjectId", intProjId)
        Params.Add("@Wo_No", strWoNo)
        Return sqlHelper.GetMultipleResultSets(Catalog.Contracting & "..Sp_Web_GetWorkOrderList", Params)
    End Function
    Public Function GetWorkOrderListFromWODetailUC(ByVal intContractorId As Integer, ByVal intLabourNo As Integer, ByVal intProjId As Integer, ByVal strWoNo As String, ByVal GUID As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Contractor_Id", intContractorId)
        Params.Add("@Wo_No", strWoNo)
        Params.Add("@ProjectId", intProjId)
        Params.Add("@LabourNo", intLabourNo)
        Params.Add("@GUID", GUID)
        Return sqlHelper.GetMultipleResultSets(Catalog.Contracting & "..Sp_Web_GetWorkOrderListFromWODetail", Params)
    End Function
    Public Function GetAllLabourListUC(ByVal intProjectId As Integer, ByVal intLibNo As Integer, ByVal strLabourName As String, ByVal GUID As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@ProjNo", intProjectId)
        Params.Add("@LibNo", intLibNo)
        Params.Add("@LabourName", strLabourName)
        Params.Add("@GUID", GUID)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..Sp_Web_GetAllLabourList", Params)
    End Function
    ''' <summary>
    ''' Unpaged bill number lookup for one project in the Contracting catalog, calling a different
    ''' procedure from the paged GetBillNoList.
    ''' </summary>
    Public Function GetBillNoListUC(ByVal intProjId As Integer, ByVal strBillNo As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@ProjNo", intProjId)
        Params.Add("@DeptBill_SrNo", strBillNo)
        Return sqlHelper.GetMultipleResultSets(Catalog.Contracting & "..Sp_Web_GetDeptLabourBillNoList", Params)
    End Function
    ''' <summary>
    ''' Unpaged purchase order lookup with the same five filters as GetPurchaseOrderList. Again,
    ''' boolIsWithStatus is typed Integer.
    ''' </summary>
    Public Function GetPurchaseOrderListUC(ByVal strPoNo As String, ByVal intProjNo As Integer, ByVal intSuppNo As Integer, ByVal boolIsExpiredPO As Boolean, ByVal boolIsWithStatus As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@ProjNo", intProjNo)
        Params.Add("@SuppNo", intSuppNo)
        Params.Add("@IsExpiredPO", boolIsExpiredPO)
        Params.Add("@IsWithStatus", boolIsWithStatus)
        Params.Add("@PoNO", strPoNo)
        Return sqlHelper.GetMultipleResultSets("Sp_Web_GetPurchaseOrderList", Params)
    End Function
    ''' <summary>
    ''' Unpaged challan lookup. As in GetChallanNoList, both date bounds are value-type Dates that
    ''' cannot be left out.
    ''' </summary>
    Public Function GetChallanNoListUC(ByVal strChallanNo As String, ByVal intProjNo As Integer, ByVal intStoreNo As Integer, ByVal dtFromDate As Date, ByVal dtToDate As Date) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@ProjNo", intProjNo)
        Params.Add("@ChallanNo", strChallanNo)
        Params.Add("@StoreNo", intStoreNo)
        Params.Add("@FromDate", dtFromDate)
        Params.Add("@ToDate", dtToDate)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetChallanNoList", Params)
    End Function
    Public Function GetLabourCategoryList(ByVal Lib_No As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim ds As New DataSet
        Dim dtMaterialCatList As New DataTable
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Lib_No", Lib_No)
        ds = sqlHelper.GetMultipleResultSets("SP_Web_GetLabourCategoryList", Params)
        If ds.Tables.Count > 0 Then
            Return ds.Tables(0)
        Else
            Return Nothing
        End If
    End Function

    Public Function GetStatewiseRegNos(ByVal Ref_Id As Integer) As DataTable
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim ds As New DataSet
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Ref_Id", Ref_Id)
        Params.Add("@Ref_Type", 2)
        Return sqlHelper.GetMultipleResultSets("HighrisePurchase..Sp_Web_GetStatewiseRegNos", Params).Tables(0)
    End Function
    Public Function GetContractorListLabourwiseUC(ByVal labour_no As Integer, ByVal strName As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@labour_no", labour_no)
        Params.Add("@contnm", strName)
        Return sqlHelper.GetMultipleResultSets("SP_Web_GetContractorList_Labourwise", Params)
    End Function
    Public Function GetLabourListLibraryProjectandCategoryWiseUC(ByVal Lib_No As Integer, ByVal LCat1 As Integer, ByVal Projno As Integer, ByVal Labour_Name As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Lib_No", Lib_No)
        Params.Add("@LCat1", LCat1)
        Params.Add("@Projno", Projno)
        Params.Add("@Labour_Name", Labour_Name)
        Return sqlHelper.GetMultipleResultSets("SP_Web_getLabourListLibraryProjectandCategoryWise", Params)
    End Function
    ''' <summary>
    ''' Work order lookup filtered by project, contractor and work order number, using a bare
    ''' procedure name.
    ''' </summary>
    Public Function WorkOrderProjectWiseAndContractorWiseUC(ByVal ProjID As Integer, ByVal ContId As Integer, ByVal WONO As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Project_id", ProjID)
        Params.Add("@contractor_id", ContId)
        Params.Add("@WONO", WONO)
        Return sqlHelper.GetMultipleResultSets("SP_Web_WorkOrderProjectWiseAndContractorWise", Params)
    End Function
    ''' <summary>
    ''' Contractor lookup by project and name in the Contracting catalog.
    ''' </summary>
    Public Function GetContractorListProjectWiseUC(ByVal Project_id As Integer, ByVal cont_Name As String) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Project_id", Project_id)
        Params.Add("@cont_Name", cont_Name)
        Return sqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetContractorListProjectWise", Params)
    End Function

    Public Function GetCustomerList(ByVal str As String, ByVal GUID As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Cust_Name", str)
        Params.Add("@GUID", GUID)
        Return sqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetCustomerList", Params)
    End Function

    ''' <summary>
    ''' Count companion of GetLibraryList: it reads the first column of the first row of the first
    ''' table. Convert.ToInt32 accepts any numeric cell, so a 64-bit 42 becomes 42. A DBNull cell
    ''' throws InvalidCastException, and a table with no rows throws on Rows(0).
    ''' </summary>
    Public Function GetLibraryListCount(ByVal GUID As Integer) As Integer
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@GUID", GUID)
        Dim dt As DataTable = sqlHelper.GetMultipleResultSets(Catalog.Purchase & "..SP_Web_GetLibraryListCount", Params).Tables(0)
        Return Convert.ToInt32(dt.Rows(0)(0))
    End Function
#End Region

#Region "'''''''  Pagination for UserControl   '''''''"
    ''' <summary>
    ''' Count companion of GetProjectistUC, with the same three parameters and "Count" appended to
    ''' the procedure name.
    ''' </summary>
    Public Function GetProjectistUCount(ByVal strPojName As String, ByVal RoleID As String, ByVal GUID As Integer) As Integer
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Project_Name", strPojName)
        Params.Add("@UserName", RoleID)
        Params.Add("@GUID", GUID)
        Dim dt As DataTable = sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetProjectListFromNameCount", Params).Tables(0)
        ' Rows(0)(0) reads row 0, column 0; any further rows or columns the procedure returns are
        ' ignored.
        Return Convert.ToInt32(dt.Rows(0)(0))
    End Function
    Public Function GetContractorListUCCount(ByVal strContName As String, ByVal GUID As Integer) As Integer
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@cont_Name", strContName)
        Params.Add("@GUID", GUID)
        Dim dt As DataTable = sqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetContractorListCount", Params).Tables(0)
        Return Convert.ToInt32(dt.Rows(0)(0))
    End Function
    ''' <summary>
    ''' Count companion of GetLabourCategoryList. Both use bare procedure names, so both resolve in
    ''' the connection's current database.
    ''' </summary>
    Public Function GetLabourCategoryListCount(ByVal Lib_No As Integer) As Integer
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@Lib_No", Lib_No)
        Dim dt As DataTable = sqlHelper.GetMultipleResultSets("SP_Web_GetLabourCategoryListCount", Params).Tables(0)
        Return Convert.ToInt32(dt.Rows(0)(0))
    End Function
    ''' <summary>
    ''' Count companion of LabourListCategoryAndProjectWiseUC, sending the identical three
    ''' parameters in the Engineering catalog.
    ''' </summary>
    Public Function LabourListCategoryAndProjectWiseUCCount(ByVal intLibNo As Integer, ByVal intCatId As Integer, ByVal strLabourName As String) As Integer
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@LibNo", intLibNo)
        Params.Add("@CatNo", intCatId)
        Params.Add("@labour_Name", strLabourName)
        Dim dt As DataTable = sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..Sp_Web_GetLabourListFromLabourCategoryCount", Params).Tables(0)
        Return Convert.ToInt32(dt.Rows(0)(0))
    End Function
    ''' <summary>
    ''' Runs the budget lock procedure for one project and returns every result set unchanged;
    ''' nothing here reads the rows.
    ''' </summary>
    Public Function UseBudgetLock(ByVal ProjNo As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@ProjNo", ProjNo)
        Return sqlHelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_UseBudgetLock", Params)
    End Function

    Public Function ExpRpt_LabRateMast(ByVal GUID As Integer, ByVal intLRM_Id As Integer, ByVal intDetail_Status As Integer, ByVal intLabour_Id As Integer, ByVal intContractor_Id As Integer, PageIndex As Integer) As DataSet
        Dim sqlHelper As SQLHelper = New SQLHelper()
        Dim Params As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Params.Add("@GUID", GUID)
        Params.Add("@LRM_Id", intLRM_Id)
        Params.Add("@Detail_Status", intDetail_Status)
        Params.Add("@Labour_Id", intLabour_Id)
        Params.Add("@Contractor_Id", intContractor_Id)
        Params.Add("@PageIndex", PageIndex)
        Return sqlHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_LabRateMast", Params)
    End Function

#End Region

End Class
