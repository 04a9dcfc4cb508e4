' Enums the pages use that the first commit does not hold. The search-type numbers are the
' UserControls_SearchPopup / Constants.SearchType numbers (1 project, 3 contractor, 27 work order
' from work-order detail, ...); the process ids are Constants.PROCESS_LIST's.

''' <summary>
''' Search types of UserControls_SearchModalPopup's GetSearchResult, numbered as
''' Constants.SearchType.
''' </summary>
Public Enum enumSearchType
    Project_List = 1
    Material_List = 2
    Contractor_List = 3
    User_List = 4
    Vahicle_List = 6
    Issuing_Store_List = 7
    Receving_Store_List = 8
    Issuing_Project_List = 9
    MaterialListCategoryWise = 12
    PurchaseOrderList = 13
    WorkOrderList = 14
    Challan_List = 15
    Labour_List = 17
    Task_List = 20
    All_Labour_List = 21
    SubTaskListAllocated = 22
    Material_List_Assigned_To_Supplier_Proj = 23
    Material_List_Assigned_To_Supplier_PR = 24
    Supplier_List_Assigned_To_Material_PR = 25
    Supplier_List_ProjectWise = 26
    WorkOrderListFromWODetail = 27
    Equipment_List = 28
    TaskList_Library = 29
    WBS_Task_List = 30
    RateList = 31
    EquipmentRequisitionList = 32
    MaterialRequisationList = 33
    Store_List = 34
    Labour_List_Category_and_Project_Wsie = 35
    Bill_No_List = 36
    ContractorList_Labourwise = 37
    Labour_List_In_Task = 38
    LabourList_Category_And_Project_Wise_From_Library = 39
    WorkorderlistByProjidandLabourconid = 40
    ContractorListProjectWise = 41
    LabourListCategoryAndProjectWise = 42
    workorderListByProjectidAndContractor = 43
    Customer_List = 44
    Workorderlist_Projwise_Contractorwise = 46
End Enum

''' <summary>
''' Search types the labour summary report gives its search controls: Project 1 and WorkOrder 27 as
''' the other report pages set them, ContractorSearch 3; the rest follow in order.
''' </summary>
Public Enum SearchTypeConstant
    Project = 1
    InvoiceSearch
    ContractorSearch = 3
    POSearch
    RABillSearch
    WOMachineSearch
    MachineSearch
    CustomerSearch
    EmployeeSearch
    SPEmployeeSearch
    MaterialCode
    IndividualMaterialIssue
    BulkMaterialIssue
    InventoryAllWOs
    SiteNameSearch
    ActivitySearch
    MachineByRABill
    LabourSearch
    WorkOrder = 27
    TaskAssignedTo
    SearchFinPeriod
    TransporterSearch
    PODetailsReset
    DOSearch
    EmployeeSalaryReport
End Enum

Public Class Enumerations

    ''' <summary>Search types of the RA bill report's search controls (as RABillSummeryReport sets them).</summary>
    Public Enum SearchType
        Project = 1
        ContractorName = 3
        WORKORDER = 27
    End Enum

    ''' <summary>UserControls_SearchPopup.SetControlState states; 1 enables the control and clears it.</summary>
    Public Enum SearchControlState
        Enabled = 1
    End Enum

End Class

Public Class clsGSTRegistrationCommon

    ''' <summary>UserControls_GSTRegistration.SearchRef_Type, as Constants.GSTRegister_RefType.</summary>
    Public Enum GSTRegistrationEnum
        Contractor = 2
    End Enum

End Class

Namespace NAV

    Public Class ProcessConstants

        ''' <summary>Approval rights checked by Services.GetProcessListByUserId, as Constants.PROCESS_LIST.</summary>
        Public Enum ProcessConstantEnum
            AppCAdv = 214
            AppAdvPay = 216
            AppCDN = 281
            AppCCN = 282
            AppCAdvRec = 283
            AppCRelRet = 284
            APPMC = 285
            APPMD = 286
            APPMRR = 287
            APPMADV = 288
            APPMADR = 289
            APPCRI = 290
        End Enum

    End Class

End Namespace
