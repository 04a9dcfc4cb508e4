' Business-layer entry point for the application's search and autocomplete lookups. Every public
' function creates a new SearchDL, passes its arguments through and returns the DataSet, DataTable
' or Integer that the SearchDL call produces. Only the one-argument GetLabourList adds a value of
' its own, a fixed zero. No state is kept between calls, and no function here needs another to run
' first. The paged functions take a current page index and a page size, while the functions ending
' in UC take no paging arguments. Nothing here checks or changes inputs, so empty strings, zeros
' or Nothing reach SearchDL exactly as given.
Imports HEntityFramework
Imports DataAccessLayer

''' <summary>
''' The class has no fields, so any instance behaves the same and calls cannot affect one another.
''' Each method makes its own SearchDL object and uses it only for that call.
''' </summary>
Public Class SearchBL

    ''' <summary>
    ''' 20150831
    ''' This function is searching projectist for auto generated textbox 
    ''' </summary>
    ''' <param name="strPojName">For searching parameter</param>
    ''' <returns>Dataset of project</returns>
    Public Function GetProjectist(ByVal strPojName As String, ByVal RoleId As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal UserId As String) As DataSet
        ' The search text, role, page position and user id are forwarded in the order they arrive.
        ' With a page index of 2 and a page size of 10, SearchDL receives exactly 2 and 10,
        ' because no zero-based or one-based adjustment happens at this layer.
        Dim objDL As New SearchDL
        Return objDL.GetProjectist(strPojName, RoleId, intCurrentPageIndex, intPageSize, UserId)
    End Function
    ''' <summary>
    ''' This overload takes a single number and calls GetLabourNodeListFromLabourLib with a fixed
    ''' second argument of 0, so GetLabourList(5) reaches SearchDL as (5, 0). Overload resolution
    ''' picks this version for one Integer argument and the five-argument version otherwise.
    ''' </summary>
    Public Function GetLabourList(ByVal labno As Integer) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetLabourNodeListFromLabourLib(labno, 0)
    End Function

    ''' <summary>
    ''' Date : 20150903
    ''' Comment : Get Material List
    ''' Inputs   : strMaterialName - Material Name, intLibNo - Library No
    ''' Returns  : Dataset - Material List
    ''' </summary>
    Public Function GetMaterialList(ByVal strMaterialName As String, ByVal intLibNo As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        ' The name filter and library number come before the paging pair. Many later methods put
        ' paging first, so callers must follow each signature rather than assume one pattern.
        Dim objDL As New SearchDL
        Return objDL.GetMaterialList(strMaterialName, intLibNo, intCurrentPageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching Contractor for auto generated textbox 
    ''' </summary>
    ''' <param name="strContName">For searching parameter</param>
    ''' <returns>Dataset of Contractor</returns>
    Public Function GetContractorList(ByVal strContName As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        ' Only the contractor text and the paging pair are passed on. This paged search takes no
        ' project or GUID filter, unlike GetContractorListUC and GetContractorListProjectWiseUC.
        Dim objDL As New SearchDL
        Return objDL.GetContractorList(strContName, intCurrentPageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' Returns a DataTable rather than a DataSet. The project number and GUID are handed over
    ''' unchanged.
    ''' </summary>
    Public Function GetLibraryNo(ByVal intProjNo As Integer, ByVal GUID As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetLibraryNo(intProjNo, GUID)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching Store for auto generated textbox 
    ''' </summary>
    ''' <param name="strStoreName">For searching parameter</param>
    ''' <returns>Dataset of Store</returns>
    Public Function GetStoreList(ByVal strStoreName As String, ByVal intProjNo As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        ' The store search is narrowed by a project number as well as the text. The paging pair
        ' stays in the last two positions in this signature.
        Dim objDL As New SearchDL
        Return objDL.GetStoreList(strStoreName, intProjNo, intCurrentPageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching Material Category for auto generated textbox 
    ''' </summary>
    ''' <param name="strMaterialCategory">For searching parameter</param>
    ''' <returns>Dataset of Material Category</returns>
    Public Function GetMaterialCategoryList(ByVal strMaterialCategory As String, ByVal RoleId As String, ByVal intMCatType As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal GUID As Integer, ByVal UserId As String) As DataSet
        ' This seven-argument overload returns a DataSet and keeps the parameter order exactly.
        ' GUID is an Integer here, while the three-argument overload further down takes it as a
        ' String.
        Dim objDL As New SearchDL
        Return objDL.GetMaterialCategoryList(strMaterialCategory, RoleId, intMCatType, intCurrentPageIndex, intPageSize, GUID, UserId)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching Vehicle for auto generated textbox 
    ''' </summary>
    ''' <param name="strVehicleNo">For searching parameter</param>
    ''' <returns>Dataset of Vehicle</returns>
    Public Function GetVehicleList(ByVal strVehicleNo As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        ' Paged vehicle lookup by number text. GetVehicleListUC takes the same text without paging
        ' arguments.
        Dim objDL As New SearchDL
        Return objDL.GetVehicleList(strVehicleNo, intCurrentPageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching supplier for auto generated textbox 
    ''' </summary>
    ''' <param name="strSupplierName">For searching parameter</param>
    ''' <returns>Dataset of supplier</returns>
    Public Function GetSupplierList(ByVal strSupplierName As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        ' Supplier search with no project filter. GetSupplierListProjectwise is the variant that
        ' narrows by project id.
        Dim objDL As New SearchDL
        Return objDL.GetSupplierList(strSupplierName, intCurrentPageIndex, intPageSize)
    End Function


    ''' <summary>
    ''' 20150921 
    ''' This function is searching Purchase Order No for auto generated textbox  without projNo
    ''' </summary>
    ''' <param name="strPONo">For searching parameter</param>
    ''' <returns>Dataset of Purchase Order No</returns>
    Public Function GetAllPurchaseOrderList(ByVal strPONo As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        ' Unlike GetPurchaseOrderList, no project, supplier, expiry or status values are passed
        ' here, only the purchase order text and the paging pair.
        Dim objDL As New SearchDL
        Return objDL.GetAllPurchaseOrderList(strPONo, intCurrentPageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching Purchase Order No for auto generated textbox  with projno
    ''' </summary>
    ''' <param name="strPONo">For searching parameter</param>
    ''' <returns>Dataset of Purchase Order No</returns>
    Public Function GetPurchaseOrderList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjNo As Integer, ByVal intSuppNo As Integer, ByVal boolIsExpiredPO As Boolean, ByVal strPoNo As String, ByVal boolIsWithStatus As Integer) As DataSet
        ' Paging comes first and the purchase order text sits sixth. The expired flag is a Boolean
        ' and the status value is an Integer, and both are forwarded unchanged.
        Dim objDL As New SearchDL
        Return objDL.GetPurchaseOrderList(intCurrentPageIndex, intPageSize, intProjNo, intSuppNo, boolIsExpiredPO, strPoNo, boolIsWithStatus)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching work order no for auto generated textbox  
    ''' </summary>
    ''' <param name="strWONo">For searching parameter</param>
    ''' <returns>Dataset of work order no</returns>
    Public Function GetWorkOrderList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intContractorId As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        ' The contractor and project ids come before the work order text. SearchDL receives all
        ' five values in declared order.
        Dim objDL As New SearchDL
        Return objDL.GetWorkOrderList(intCurrentPageIndex, intPageSize, intContractorId, intProjId, strWoNo)
    End Function
    ''' <summary>
    ''' Same arguments as GetWorkOrderList, with a labour number inserted between the contractor and
    ''' project ids. Swapping any of these Integer arguments at a call site still compiles, but it
    ''' filters on the wrong ids.
    ''' </summary>
    Public Function GetWorkOrderListFromWODetail(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intContractorId As Integer, ByVal Labourno As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetWorkOrderListFromWODetail(intCurrentPageIndex, intPageSize, intContractorId, Labourno, intProjId, strWoNo)
    End Function

    ''' <summary>
    ''' Date : 20150903
    ''' Comment : Get Material List Category Wise
    ''' Inputs   : strMaterialName - Material Name, intLibNo - Library No
    ''' Returns  : Dataset - Material List
    ''' </summary>
    Public Function GetMaterialListCategoryWise(ByVal intMaterialCategoryId As Integer, ByVal strMaterialName As String, ByVal intLibNo As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        ' The category id comes first, then the name text and library number, then the paging
        ' pair. This order differs from GetMaterialList, which starts with the name.
        Dim objDL As New SearchDL
        Return objDL.GetMaterialListCategoryWise(intMaterialCategoryId, strMaterialName, intLibNo, intCurrentPageIndex, intPageSize)
    End Function


    ''' <summary>
    ''' 20150925
    ''' This function is searching challan no for auto generated textbox
    ''' </summary>
    ''' <param name="strChallanNo">For searching parameter</param>
    ''' <param name="intProjNo"> for searching parameter</param>
    ''' <param name="intStoreNo"> for searching parameter</param>
    ''' <returns>Dataset of challan no</returns>
    Public Function GetChallanNoList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjNo As Integer, ByVal intStoreNo As Integer, ByVal strChallanNo As String, ByVal dtFromDate As Date, ByVal dtToDate As Date) As DataSet
        ' The dates are passed as Date values with no trimming of the time part and no range
        ' check. A from-date later than the to-date therefore reaches SearchDL as given.
        Dim objDL As New SearchDL
        Return objDL.GetChallanNoList(intCurrentPageIndex, intPageSize, intProjNo, intStoreNo, strChallanNo, dtFromDate, dtToDate)
    End Function

    ''' <summary>
    ''' 20150925
    ''' This function is searching Labour category with lib_No for auto generated textbox according to category code
    ''' </summary>
    ''' <param name="strCategoryName">For searching parameter</param>
    ''' <param name="intLibNo"> for searching parameter</param>
    ''' <returns>Dataset of Labour category</returns>
    Public Function GetLabourCategoryLibList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intLibNo As Integer, ByVal strCategoryName As String) As DataSet
        ' In this signature the library number comes before the category name text, after the
        ' paging pair.
        Dim objDL As New SearchDL
        Return objDL.GetLabourCategoryLibList(intCurrentPageIndex, intPageSize, intLibNo, strCategoryName)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching labourList library and category wise for auto generated textbox 
    ''' </summary>
    ''' <param name="strLabourName">For searching parameter</param>
    ''' <param name="intLibNo">For searching parameter</param>
    ''' <returns>Dataset of labour</returns>
    Public Function GetLabourList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intLibNo As Integer, ByVal intCatId As Integer, ByVal strLabourName As String) As DataSet
        ' The five-argument GetLabourList calls SearchDL.GetLabourList directly. The one-argument
        ' overload calls GetLabourNodeListFromLabourLib instead, so the two overloads reach
        ' different data-layer methods.
        Dim objDL As New SearchDL
        Return objDL.GetLabourList(intCurrentPageIndex, intPageSize, intLibNo, intCatId, strLabourName)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching work order no for auto generated textbox 
    ''' </summary>
    ''' <param name="strWoNo">For searching parameter</param>
    ''' <returns>Dataset of work order no</returns>
    Public Function GetWONOList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        Dim objDL As New SearchDL
        ' Work order number search narrowed only by project id, with no contractor or labour
        ' filter.
        Return objDL.GetWONOList(intCurrentPageIndex, intPageSize, intProjId, strWoNo)
    End Function


    ''' <summary>
    ''' 20150925
    ''' This function is searching labour list for autocomplete 
    ''' </summary>
    ''' <param name="intLibNo"> for searching parameter</param>
    ''' <param name="strLabourName">for search labour name</param>
    ''' <returns>Dataset of labour</returns>
    Public Function GetAllLabourList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjectId As Integer, ByVal intLibNo As Integer, ByVal strLabourName As String) As DataSet
        Dim objDL As New SearchDL
        ' The project id comes before the library number. Both are Integers, so a call with the
        ' two reversed still compiles.
        Return objDL.GetAllLabourList(intCurrentPageIndex, intPageSize, intProjectId, intLibNo, strLabourName)
    End Function

    ''' <summary>
    ''' 20150925
    ''' This function is searching bill no for auto generated textbox 
    ''' </summary>
    ''' <param name="strBillNo">For searching parameter</param>
    ''' <returns>Dataset of Bill No</returns>
    Public Function GetBillNoList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjId As Integer, ByVal strBillNo As String) As DataSet
        Dim objDL As New SearchDL
        ' Bill number search narrowed by project id, with paging first and the text last.
        Return objDL.GetBillNoList(intCurrentPageIndex, intPageSize, intProjId, strBillNo)
    End Function

    ''' <summary>
    ''' 20150921 
    ''' This function is searching supplier for auto generated textbox 
    ''' </summary>
    ''' <param name="strSupplierName">For searching parameter</param>
    ''' <returns>Dataset of supplier</returns>
    Public Function GetSupplierListProjectwise(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal intProjId As Integer, ByVal strSupplierName As String) As DataSet
        Dim objDL As New SearchDL
        ' Paging comes first and the name text last here, the reverse of GetSupplierList's order.
        Return objDL.GetSupplierListProjectwise(intCurrentPageIndex, intPageSize, intProjId, strSupplierName)
    End Function
    ''' <summary>
    ''' GetMaterialTreeIDUC and the labour, equipment, task and WBS task tree functions below each
    ''' take one item number and return a DataTable, with no text filter and no paging.
    ''' </summary>
    Public Function GetMaterialTreeIDUC(ByVal intMaterialNo As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetMaterialTreeIDUC(intMaterialNo)
    End Function

    Public Function GetLabourTreeIDUC(ByVal intLabourNo As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetLabourTreeIDUC(intLabourNo)
    End Function
    Public Function GetEquipTreeIDUC(ByVal intEquipNo As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetEquipTreeIDUC(intEquipNo)
    End Function
    Public Function GetTaskTreeIDUC(ByVal intTaskNo As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetTaskTreeIDUC(intTaskNo)
    End Function

    Public Function GetTaskLibraryListUC(ByVal strName As String, ByVal intLibNo As Integer, ByVal intTaskType As Integer) As DataSet
        Dim objDL As New SearchDL
        ' Assigning to the function name sets the value that End Function returns, so this behaves
        ' the same as the Return statements used elsewhere.
        GetTaskLibraryListUC = objDL.GetTaskLibraryListUC(strName, intLibNo, intTaskType)
    End Function

    Public Function GetMaterialListUC(ByVal strMaterialName As String, ByVal intLibNo As Integer) As DataSet
        Dim objDL As New SearchDL
        GetMaterialListUC = objDL.GetMaterialListUC(strMaterialName, intLibNo)
    End Function

    Public Function GetEquipmentLibraryUC(ByVal strName As String, ByVal intLibNo As Integer) As DataSet
        Dim objDL As New SearchDL
        GetEquipmentLibraryUC = objDL.GetEquipmentLibraryUC(strName, intLibNo)
    End Function

    ''' <summary>
    ''' Takes a task number like GetTaskTreeIDUC but calls a separate SearchDL method.
    ''' </summary>
    Public Function GetWBSTaskTreeIDUC(ByVal intTaskNo As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetWBSTaskTreeIDUC(intTaskNo)
    End Function

    ''' <summary>
    ''' The role and GUID are forwarded with the project text. GetProjectistUCWithoutRights takes
    ''' the same text and GUID but no role.
    ''' </summary>
    Public Function GetProjectistUC(ByVal strPojName As String, ByVal RoleID As String, ByVal GUID As Integer) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetProjectistUC(strPojName, RoleID, GUID)
    End Function
    Public Function GetProjectistUCWithoutRights(ByVal strPojName As String, ByVal GUID As Integer) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetProjectistUCWithoutRights(strPojName, GUID)
    End Function
    ''' <summary>
    ''' Returns a DataTable. GetLabourCategoryListCount takes the same library number.
    ''' </summary>
    Public Function GetLabourCategoryList(ByVal Lib_No As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetLabourCategoryList(Lib_No)
    End Function
    ''' <summary>
    ''' Takes the same three arguments in the same order as LabourListCategoryAndProjectWiseUCCount
    ''' further down.
    ''' </summary>
    Public Function LabourListCategoryAndProjectWiseUC(ByVal intLibNo As Integer, ByVal intCatId As Integer, ByVal strLabourName As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.LabourListCategoryAndProjectWiseUC(intLibNo, intCatId, strLabourName)
    End Function
    Public Function GetLabourListUC(ByVal intLibNo As Integer, ByVal strLabourName As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetLabourListUC(intLibNo, strLabourName)
    End Function
    ''' <summary>
    ''' The parameter order is name, task type, then project number, which differs from
    ''' GetTaskLibraryListUC, where the library number comes second.
    ''' </summary>
    Public Function GetWBSTaskListUC(ByVal strName As String, ByVal intTaskType As Integer, ByVal intProjNo As Integer) As DataSet
        Dim objDL As New SearchDL
        GetWBSTaskListUC = objDL.GetWBSTaskListUC(strName, intTaskType, intProjNo)
    End Function
    Public Function GetRateListUC(ByVal Library_Id As Integer, ByVal RMName As String) As DataSet
        Dim objDL As New SearchDL
        GetRateListUC = objDL.GetRateListUC(Library_Id, RMName)
    End Function
    Public Function GetSuppliersUC(ByVal strSuppName As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetSuppliersUC(strSuppName)
    End Function
    ''' <summary>
    ''' GetLibraryList and GetLibraryListCount both take only the GUID.
    ''' </summary>
    Public Function GetLibraryList(ByVal GUID As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetLibraryList(GUID)
    End Function
    Public Function GetVehicleListUC(ByVal strVehicleNo As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetVehicleListUC(strVehicleNo)
    End Function
    Public Function GetContractorListUC(ByVal strContName As String, ByVal GUID As Integer) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetContractorListUC(strContName, GUID)
    End Function
    Public Function GetStoreListUC(ByVal strStoreName As String, ByVal intProjNo As Integer) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetStoreListUC(strStoreName, intProjNo)
    End Function
    Public Function GetAllStoreListUC(ByVal strStoreName As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetAllStoreListUC(strStoreName)
    End Function
    ''' <summary>
    ''' This three-argument overload of GetMaterialCategoryList returns a DataTable and takes GUID
    ''' as a String. The argument count and types decide whether a call reaches this overload or the
    ''' seven-argument one.
    ''' </summary>
    Public Function GetMaterialCategoryList(ByVal RoleID As String, ByVal GUID As String, ByVal UserId As String) As DataTable
        Dim objBL As New SearchDL
        Return objBL.GetMaterialCategoryList(RoleID, GUID, UserId)
    End Function
    Public Function GetMaterialListCategoryWiseUC(ByVal intMaterialCategoryId As Integer, ByVal strMaterialName As String, ByVal intLibNo As Integer) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetMaterialListCategoryWiseUC(intMaterialCategoryId, strMaterialName, intLibNo)
    End Function
    Public Function GetSupplierListProjectwiseUC(ByVal intProjId As Integer, ByVal strSupplierName As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetSupplierListProjectwiseUC(intProjId, strSupplierName)
    End Function
    Public Function GetLabourCategoryLibListUC(ByVal intLibNo As Integer) As DataTable
        Dim objDL As New SearchDL
        Return objDL.GetLabourCategoryLibListUC(intLibNo)
    End Function
    Public Function GetWorkOrderListUC(ByVal intContractorId As Integer, ByVal intProjId As Integer, ByVal strWoNo As String) As DataSet
        Dim objDL As New SearchDL
        ' Visual Basic matches member names without regard to case, so GetWorkOrderListUc resolves
        ' to the SearchDL method whatever capitalization it is declared with.
        Return objDL.GetWorkOrderListUc(intContractorId, intProjId, strWoNo)
    End Function
    ''' <summary>
    ''' GUID is a String here and in GetAllLabourListUC, but an Integer in most other methods. This
    ''' class passes it through without conversion.
    ''' </summary>
    Public Function GetWorkOrderListFromWODetailUC(ByVal intContractorId As Integer, ByVal Labourno As Integer, ByVal intProjId As Integer, ByVal strWoNo As String, ByVal GUID As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetWorkOrderListFromWODetailUC(intContractorId, Labourno, intProjId, strWoNo, GUID)
    End Function
    Public Function GetAllLabourListUC(ByVal intProjectId As Integer, ByVal intLibNo As Integer, ByVal strLabourName As String, ByVal GUID As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetAllLabourListUC(intProjectId, intLibNo, strLabourName, GUID)
    End Function
    Public Function GetBillNoListUC(ByVal intProjId As Integer, ByVal strBillNo As String) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetBillNoListUC(intProjId, strBillNo)
    End Function
    ''' <summary>
    ''' The purchase order text comes first here, while the paged GetPurchaseOrderList puts it
    ''' sixth.
    ''' </summary>
    Public Function GetPurchaseOrderListUC(ByVal strPoNo As String, ByVal intProjNo As Integer, ByVal intSuppNo As Integer, ByVal boolIsExpiredPO As Boolean, ByVal boolIsWithStatus As Integer) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetPurchaseOrderListUC(strPoNo, intProjNo, intSuppNo, boolIsExpiredPO, boolIsWithStatus)
    End Function
    ''' <summary>
    ''' Same filters as GetChallanNoList without the paging pair, and the challan text moves to the
    ''' first position.
    ''' </summary>
    Public Function GetChallanNoListUC(ByVal strChallanNo As String, ByVal intProjNo As Integer, ByVal intStoreNo As Integer, ByVal dtFromDate As Date, ByVal dtToDate As Date) As DataSet
        Dim objDL As New SearchDL
        Return objDL.GetChallanNoListUC(strChallanNo, intProjNo, intStoreNo, dtFromDate, dtToDate)
    End Function
    ''' <summary>
    ''' Contractor search narrowed by a labour number plus name text.
    ''' </summary>
    Public Function GetContractorListLabourwiseUC(ByVal labour_no As Integer, ByVal strName As String) As DataSet
        Dim obj As New SearchDL
        Return obj.GetContractorListLabourwiseUC(labour_no, strName)
    End Function
    ''' <summary>
    ''' Argument order is library, category, project, then labour name. The three leading Integers
    ''' can be swapped at a call site without a compile error.
    ''' </summary>
    Public Function GetLabourListLibraryProjectandCategoryWiseUC(ByVal Lib_No As Integer, ByVal LCat1 As Integer, ByVal Projno As Integer, ByVal Labour_Name As String) As DataSet
        Dim obj As New SearchDL
        Return obj.GetLabourListLibraryProjectandCategoryWiseUC(Lib_No, LCat1, Projno, Labour_Name)
    End Function
    ''' <summary>
    ''' The local objBL holds a SearchDL, like objDL in the other methods. Project id, contractor id
    ''' and work order text are forwarded in that order.
    ''' </summary>
    Public Function WorkOrderProjectWiseAndContractorWiseUC(ByVal ProjID As Integer, ByVal ContId As Integer, ByVal WONO As String) As DataSet
        Dim objBL As New SearchDL
        Return objBL.WorkOrderProjectWiseAndContractorWiseUC(ProjID, ContId, WONO)
    End Function
    Public Function GetContractorListProjectWiseUC(ByVal Project_id As Integer, ByVal cont_Name As String) As DataSet
        Dim obj As New SearchDL
        Return obj.GetContractorListProjectWiseUC(Project_id, cont_Name)
    End Function
    Public Function GetCustomerList(ByVal str As String, ByVal GUID As Integer) As DataSet
        Dim obj As New SearchDL
        Return obj.GetCustomerList(str, GUID)
    End Function
    ''' <summary>
    ''' Each Count function returns an Integer straight from SearchDL and takes the same arguments
    ''' as a list function here: GetLibraryList, GetProjectistUC, GetContractorListUC,
    ''' GetLabourCategoryList or LabourListCategoryAndProjectWiseUC. A caller can therefore pass
    ''' identical values to both.
    ''' </summary>
    Public Function GetLibraryListCount(ByVal GUID As Integer) As Integer
        Dim objBL As New SearchDL
        Return objBL.GetLibraryListCount(GUID)
    End Function

    Public Function GetProjectistUCount(ByVal strPojName As String, ByVal RoleID As String, ByVal GUID As Integer) As Integer
        Dim objBL As New SearchDL
        Return objBL.GetProjectistUCount(strPojName, RoleID, GUID)
    End Function
    Public Function GetContractorListUCCount(ByVal strContName As String, ByVal GUID As Integer) As Integer
        Dim objBL As New SearchDL
        Return objBL.GetContractorListUCCount(strContName, GUID)
    End Function
    Public Function GetLabourCategoryListCount(ByVal Lib_No As Integer) As Integer
        Dim objBL As New SearchDL
        Return objBL.GetLabourCategoryListCount(Lib_No)
    End Function
    Public Function LabourListCategoryAndProjectWiseUCCount(ByVal intLibNo As Integer, ByVal intCatId As Integer, ByVal strLabourName As String) As Integer
        Dim objBL As New SearchDL
        Return objBL.LabourListCategoryAndProjectWiseUCCount(intLibNo, intCatId, strLabourName)
    End Function
    ''' <summary>
    ''' Returns a DataSet for a single project number. Nothing in this class reads or changes the
    ''' result.
    ''' </summary>
    Public Function UseBudgetLock(ByVal ProjNo As Integer) As DataSet
        Dim obj As New SearchDL
        Return obj.UseBudgetLock(ProjNo)
    End Function
    ''' <summary>
    ''' Takes a page index but no page size. The GUID, ids, status and page index go to SearchDL in
    ''' declared order.
    ''' </summary>
    Public Function ExpRpt_LabRateMast(ByVal GUID As Integer, ByVal intLRM_Id As Integer, ByVal intDetail_Status As Integer, ByVal intLabour_Id As Integer, ByVal intContractor_Id As Integer, ByVal PageIndex As Integer) As DataSet
        Dim obj As New SearchDL
        Return obj.ExpRpt_LabRateMast(GUID, intLRM_Id, intDetail_Status, intLabour_Id, intContractor_Id, PageIndex)
    End Function
End Class
