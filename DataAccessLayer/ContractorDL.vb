' Runs the stored procedures behind contractor maintenance and returns their results to callers.
' It covers contractors, contractor groups and categories, account and TDS links, statewise GST
' registrations, remarks, insurance policies, registered suppliers, page-control lists and export
' reports. Each method copies its arguments into a dictionary keyed by procedure parameter name
' and hands it to a fresh SQLHelper. Lookups come back as a DataTable or DataSet. Writes return
' the helper's integer result, or read an output parameter back from the same dictionary. The
' class keeps no state, so the order of calls does not matter here.
Imports HEntityFramework

''' <summary>
''' Declares no fields. Each method creates its own SQLHelper and parameter dictionary, so one
''' instance can serve any sequence of calls without one call affecting the next.
''' </summary>
Public Class ContractorDL

    ''' <summary>
    ''' Fetches every contractor for the GUID, then passes the whole table to FilterDataPageWise,
    ''' which returns the requested page as a DataSet. Paging happens in memory after all rows
    ''' arrive, so the cost grows with the total number of contractors, not with intPageSize.
    ''' </summary>
    Public Function GetContractorList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim dt As New DataTable
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        dt = objSQLHelper.GetSingleTableResultSet("SP_Web_GetAllContractors", objParams, Nothing)
        Return objSQLHelper.FilterDataPageWise(dt, intCurrentPageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' Uses the same procedure and parameter as the paged overload but returns every row without
    ''' filtering.
    ''' </summary>
    Public Function GetContractorList(ByVal guid As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim dt As New DataTable
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", guid)
        dt = objSQLHelper.GetSingleTableResultSet("SP_Web_GetAllContractors", objParams, Nothing)
        Return dt
    End Function
    Public Function GetCategoryList(ByVal LibNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Lib_No", LibNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetLibrarywiseCategory", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Returns the categories linked to one contractor within one library. It pairs with
    ''' DeleteContractorCategory and InsertContractorCategory, which use the same two numbers.
    ''' </summary>
    Public Function GetContractorCategory(ByVal LibNo As Integer, ByVal ContractorNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@LibNo", LibNo)
        objParams.Add("@ContractorNo", ContractorNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetContractorCategory", objParams, Nothing)
    End Function

    Public Function GetContractorGroup(ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetContractorGroup", objParams, Nothing)
    End Function

    ''' <summary>
    ''' The answer comes back as a DataTable, not a Boolean, so the caller reads it from the rows.
    ''' DeleteContractorGroup does not make this check itself.
    ''' </summary>
    Public Function CheckContractorGroupIsInUse(ByVal GroupId As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GroupId", GroupId)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_CheckContractorGroupIsInUse", objParams, Nothing)
    End Function

    Public Function InsertUpdateContractorGroup(ByVal GroupId As Integer, ByVal GroupName As String, ByVal GUID As Integer, ByVal UserName As String) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Cont_GroupId", GroupId)
        objParams.Add("@Cont_GroupName", GroupName)
        objParams.Add("@GUID", GUID)
        objParams.Add("@UserName", UserName)
        ' The output list carries only names. The value is read from objParams afterwards, so each
        ' name listed must also be a key added above.
        Dim OutParam As New List(Of String)
        OutParam.Add("@Cont_GroupId")
        objSQLHelper.ExecuteStoredProcedure("SP_ContractorGroup_InsertUpdate", objParams, OutParam)
        ' CInt turns a Nothing left in the entry into 0, and throws InvalidCastException on
        ' DBNull.
        Return CInt(objParams("@Cont_GroupId"))
    End Function

    ''' <summary>
    ''' Copies the first row of the details procedure onto a Contractors object, one column at a
    ''' time. If no row comes back, an unfilled Contractors is returned rather than Nothing, so "not
    ''' found" shows only as default field values.
    ''' </summary>
    Public Function GetContractorDetails(ByVal intContractorID As Integer, ByVal GUID As Integer) As Contractors
        Dim objContractor As New Contractors
        Dim objSQLHelper As New SQLHelper
        Dim dt As New DataTable
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@ContractorId", intContractorID)
        objParams.Add("@GUID", GUID)
        dt = objSQLHelper.GetSingleTableResultSet("SP_Web_GetContractorDetails", objParams, Nothing)
        ' Only row 0 is read, and any further rows are ignored.
        If dt.Rows.Count > 0 Then
            ' Integer and double columns go through ToString and then Convert. A DBNull becomes ""
            ' and Convert then throws FormatException. contno, category_1, category_2,
            ' creditcapacity, Group_Id, Status and Organization_Type_ID must therefore hold
            ' values.
            objContractor.ContractorNo = Convert.ToInt32(dt.Rows(0)("contno").ToString())
            objContractor.ContractorName = dt.Rows(0)("contnm").ToString()
            objContractor.OfficePhNo = dt.Rows(0)("phoneoff").ToString()
            objContractor.FaxNo = dt.Rows(0)("faxno").ToString()
            objContractor.OfficeAddress = dt.Rows(0)("addressoff").ToString()
            objContractor.ResiAddress = dt.Rows(0)("addressresi").ToString()
            objContractor.ResiPhNo = dt.Rows(0)("phoneresi").ToString()
            objContractor.MobileNo = dt.Rows(0)("mobile").ToString()
            objContractor.Website = dt.Rows(0)("Website").ToString()
            objContractor.CSTNo = dt.Rows(0)("cstno").ToString()
            objContractor.LSTNo = dt.Rows(0)("lstno").ToString()
            objContractor.Category1 = Convert.ToInt32(dt.Rows(0)("category_1").ToString())
            objContractor.Category2 = Convert.ToInt32(dt.Rows(0)("category_2").ToString())
            objContractor.CreditCapacity = Convert.ToDouble(dt.Rows(0)("creditcapacity").ToString())
            objContractor.Grading = dt.Rows(0)("grading").ToString()
            ' The PAN is read from column PANNo, but InsertUpdateContractor sends it as @itno.
            ' Renaming one side does not rename the other.
            objContractor.PANNo = dt.Rows(0)("PANNo").ToString()
            ' An empty regidate is replaced with the current time. A contractor with no
            ' registration date loads as registered at the moment of loading, and that time goes
            ' out as @regidate if the object is saved through InsertUpdateContractor.
            If dt.Rows(0)("regidate").ToString <> "" Then
                objContractor.RegDate = CDate(dt.Rows(0)("regidate").ToString())
            Else
                objContractor.RegDate = DateTime.Now
            End If
            ' Column names are matched exactly by the DataRow indexer, which throws
            ' ArgumentException for a name the result set lacks. Any column renamed in the
            ' procedure must be renamed here as well.
            objContractor.ContactPerson1 = dt.Rows(0)("Contact_Person1").ToString()
            objContractor.Email = dt.Rows(0)("email").ToString()
            objContractor.GroupID = Convert.ToInt32(dt.Rows(0)("Group_Id").ToString())
            objContractor.WCTNo = dt.Rows(0)("WCT_No").ToString()
            objContractor.ShopActNo = dt.Rows(0)("Shopact_No").ToString()
            ' Unlike RegDate, an empty ShopactExp_Date leaves ShopActExpDate unassigned, keeping
            ' the value the new Contractors object started with.
            If dt.Rows(0)("ShopactExp_Date").ToString <> "" Then
                objContractor.ShopActExpDate = CDate(dt.Rows(0)("ShopactExp_Date").ToString())
            End If
            objContractor.Status = Convert.ToInt32(dt.Rows(0)("Status").ToString())
            objContractor.ContactPerson2 = dt.Rows(0)("Contact_Person2").ToString()
            objContractor.PhoneNo1 = dt.Rows(0)("Phone_No1").ToString()
            objContractor.PhoneNo2 = dt.Rows(0)("Phone_No2").ToString()
            objContractor.ExciseCommisionRate = dt.Rows(0)("ExciseCommisionarate").ToString()
            objContractor.ServiceTaxNature = dt.Rows(0)("ServiceTaxNature").ToString()
            objContractor.ServiceTaxType = dt.Rows(0)("ServiceTaxType").ToString()
            objContractor.ECCNo = dt.Rows(0)("ECCNo").ToString()
            objContractor.OrganizationType = Convert.ToInt32(dt.Rows(0)("Organization_Type_ID").ToString())
            objContractor.LBTNO = dt.Rows(0)("LBT_No").ToString()
            objContractor.TANNO = dt.Rows(0)("TAN_No").ToString()
            ' STExmp_Availed and Firm_Type (below) map an empty value to 0 instead of throwing,
            ' unlike the other integer columns.
            If dt.Rows(0)("STExmp_Availed").ToString = "" Then
                objContractor.STExempAvail = 0
            Else
                objContractor.STExempAvail = Convert.ToInt32(dt.Rows(0)("STExmp_Availed").ToString())
            End If
            objContractor.STNotification = dt.Rows(0)("ST_NotificationNo").ToString()
            objContractor.ServiceTaxAssesse = dt.Rows(0)("ServiceTaxAssesse").ToString()
            objContractor.PFCode = dt.Rows(0)("PF_code_Reg_No").ToString()
            objContractor.ESIC = dt.Rows(0)("ESIC_No").ToString()
            ' LWN is filled from LWF_No, and InsertUpdateContractor sends it back as @LWF_No.
            objContractor.LWN = dt.Rows(0)("LWF_No").ToString()
            objContractor.PTRC = dt.Rows(0)("PTRC_No").ToString()
            objContractor.PTEC = dt.Rows(0)("PTEC_No").ToString()
            If dt.Rows(0)("Firm_Type").ToString = "" Then
                objContractor.firmtype = 0
            Else
                objContractor.firmtype = Convert.ToInt32(dt.Rows(0)("Firm_Type").ToString())
            End If
            objContractor.CLlicence = dt.Rows(0)("ContLab_LicNo").ToString()
            objContractor.BOCW = dt.Rows(0)("BOCW_RegNo").ToString()
            objContractor.Status_Remarks = dt.Rows(0)("Status_Remarks").ToString()
        End If
        Return objContractor
    End Function

    Public Function GetOrganizationType(ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetOrganizationType", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Nothing is passed for the parameters because this procedure is called without any.
    ''' </summary>
    Public Function GetContractorStatus() As DataTable
        Dim objSQLHelper As New SQLHelper
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetContractorStatus", Nothing, Nothing)
    End Function
    ''' <summary>
    ''' The schema-qualified name runs the procedure in the connection's default database. It is a
    ''' different procedure from SP_Web_GetAllContractors used by GetContractorList.
    ''' </summary>
    Public Function GetContractorGuidWise(ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("dbo.SP_Web_GetContractors", objParams, Nothing)
    End Function
    ''' <summary>
    ''' The "database..procedure" form resolves the procedure in the HighrisePurchase database under
    ''' the default schema. The writer in InsertUpdateGSTReg names its procedure without a database,
    ''' so it runs in the connection's database.
    ''' </summary>
    Public Function GetDataGSTRegister(ByVal Ref_Id As Integer, ByVal Ref_Type As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Ref_Id", Ref_Id)
        objParams.Add("@Ref_Type", Ref_Type)
        Return objSQLHelper.GetSingleTableResultSet("HighrisePurchase..Sp_Get_Statewise_RegNos", objParams, Nothing)
    End Function
    ''' <summary>
    ''' Takes the contractor, an organization type id and the GUID, and returns the procedure's rows
    ''' for the caller to interpret.
    ''' </summary>
    Public Function CheckContractorOrgType(ByVal ContractorID As Integer, ByVal OrgTypeID As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@ContractorID", ContractorID)
        objParams.Add("@OrgTypeId", OrgTypeID)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_CheckContractorOrganizationType", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Writes each statewise registration in GST.lstGstDtl with its own procedure call. An empty
    ''' list makes no call. A Nothing list throws NullReferenceException at the For Each. The calls
    ''' are not grouped here, so a failure partway leaves the earlier rows written.
    ''' </summary>
    Public Function InsertUpdateGSTReg(ByVal GST As ContractorGST) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        ' All twelve keys are added once, as Nothing, before the loop, because Dictionary.Add
        ' throws on a duplicate key. Inside the loop the indexer overwrites them, so every call
        ' sends the same twelve parameters.
        objParams.Add("@Ref_Id", Nothing)
        objParams.Add("@Ref_Type", Nothing)
        objParams.Add("@State_Id", Nothing)
        objParams.Add("@Registered", Nothing)
        objParams.Add("@Composit", Nothing)
        objParams.Add("@Reg_No", Nothing)
        objParams.Add("@Reg_date", Nothing)
        objParams.Add("@Remark", Nothing)
        objParams.Add("@Status", Nothing)
        objParams.Add("@Entry_Date", Nothing)
        objParams.Add("@User_Name", Nothing)
        objParams.Add("@Address", Nothing)
        For Each GstDtl As ContractorMasterGstDtl In GST.lstGstDtl
            With GstDtl
                ' Ref_Id and User_Name come from the parent GST object and are the same on every
                ' row. Ref_Type and the other fields come from each detail.
                objParams("@Ref_Id") = GST.Ref_Id
                objParams("@Ref_Type") = .Ref_Type
                objParams("@State_Id") = .State_Id
                objParams("@Registered") = .Registered
                objParams("@Composit") = .Composit
                objParams("@Reg_No") = .Reg_No
                ' The date is sent as a string in the custom pattern: four-digit year, zero-padded
                ' month and day, and a 24-hour clock. HH keeps afternoon times distinct without an
                ' AM/PM marker. The server converts the string back to a date.
                objParams("@Reg_date") = Format(.Reg_date, "yyyy/MM/dd HH:mm:ss")
                objParams("@Remark") = .Remark
                objParams("@Status") = .Status
                ' Date.Now is read once per row, so rows written in one call can carry entry times
                ' a few seconds apart.
                objParams("@Entry_Date") = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                objParams("@User_Name") = GST.User_Name
                objParams("@Address") = .Address
            End With
            objSQLHelper.ExecuteStoredProcedure("Sp_Statewise_RegNos_InsertUpdate", objParams, Nothing)
        Next
        ' Returns 0 however many rows were written, including none.
        Return 0
    End Function

    ''' <summary>
    ''' Passes the helper's integer result straight back. The ids involved are not read back.
    ''' </summary>
    Public Function UpdateContractorServiceTax(ByVal ContractorID As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@ContractorID", ContractorID)
        Return objSQLHelper.ExecuteStoredProcedure("SP_Web_UpdateContractorServiceTax", objParams, Nothing)
    End Function

    Public Function InsertUpdateContractor(ByVal entContractor As Contractors, ByVal GUID As Integer, ByVal UserName As String) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@contno", entContractor.ContractorNo)
        objParams.Add("@contnm", entContractor.ContractorName)
        objParams.Add("@phoneoff", entContractor.OfficePhNo)
        objParams.Add("@faxno", entContractor.FaxNo)
        objParams.Add("@addressoff", entContractor.OfficeAddress)
        objParams.Add("@addressresi", entContractor.ResiAddress)
        objParams.Add("@phoneresi", entContractor.ResiPhNo)
        objParams.Add("@mobile", entContractor.MobileNo)
        objParams.Add("@Email", entContractor.Email)
        objParams.Add("@cstno", entContractor.CSTNo)
        objParams.Add("@lstno", entContractor.LSTNo)
        objParams.Add("@category_1", entContractor.Category1)
        objParams.Add("@category_2", entContractor.Category2)
        objParams.Add("@creditcapacity", entContractor.CreditCapacity)
        objParams.Add("@grading", entContractor.Grading)
        objParams.Add("@itno", entContractor.PANNo)
        ' RegDate is passed as a Date value, unlike the preformatted date strings in
        ' InsertUpdateGSTReg.
        objParams.Add("@regidate", entContractor.RegDate)
        objParams.Add("@Contact_Person1", entContractor.ContactPerson1)
        objParams.Add("@website", entContractor.Website)
        objParams.Add("@WCTno", entContractor.WCTNo)
        objParams.Add("@Shopactno", entContractor.ShopActNo)
        objParams.Add("@Shopactexpdate", entContractor.ShopActExpDate)
        objParams.Add("@group_id", entContractor.GroupID)
        objParams.Add("@Contact_Person2", entContractor.ContactPerson2)
        objParams.Add("@Phone_No1", entContractor.PhoneNo1)
        objParams.Add("@phone_no2", entContractor.PhoneNo2)
        objParams.Add("@ExciseCommisionarate", entContractor.ExciseCommisionRate)
        objParams.Add("@ServiceTaxNature", entContractor.ServiceTaxNature)
        objParams.Add("@ServiceTaxType", entContractor.ServiceTaxType)
        objParams.Add("@ServiceTaxAssesse", entContractor.ServiceTaxAssesse)
        objParams.Add("@ECCNo", entContractor.ECCNo)
        objParams.Add("@OrganisationType_id", entContractor.OrganizationType)
        objParams.Add("@Status", entContractor.Status)
        objParams.Add("@PF_Code_reg_No", entContractor.PFCode)
        objParams.Add("@ESIC_No", entContractor.ESIC)
        objParams.Add("@LBT_No", entContractor.LBTNO)
        objParams.Add("@TAN_No", entContractor.TANNO)
        objParams.Add("@LWF_No", entContractor.LWN)
        objParams.Add("@PTRC_No", entContractor.PTRC)
        objParams.Add("@PTEC_No", entContractor.PTEC)
        objParams.Add("@Firm_Type", entContractor.firmtype)
        objParams.Add("@STExmp_Availed", entContractor.STExempAvail)
        objParams.Add("@ST_NotificationNo", entContractor.STNotification)
        objParams.Add("@ContLab_LicNo", entContractor.CLlicence)
        objParams.Add("@BOCW_RegNo", entContractor.BOCW)
        objParams.Add("@GUID", GUID)
        objParams.Add("@User_Name", UserName)
        ' Web is not filled by GetContractorDetails. An object loaded there and saved here sends
        ' whatever Web the new Contractors started with.
        objParams.Add("@Web", entContractor.Web)
        objParams.Add("@Status_Remarks", entContractor.Status_Remarks)
        Dim OutParam As New List(Of String)
        OutParam.Add("@contno")
        objSQLHelper.ExecuteStoredProcedure("SP_Contractor_InsertUpdate", objParams, OutParam)
        Return CInt(objParams("@contno"))
    End Function

    ''' <summary>
    ''' Looks up a contractor by name within the GUID. The rows returned tell the caller whether the
    ''' name is already in use.
    ''' </summary>
    Public Function CheckContractorIsExist(ByVal ContractorName As String, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@ContractorName", ContractorName)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_CheckContractorIsExists", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Deletes by contractor number, passing the user name through, and returns the helper's
    ''' result.
    ''' </summary>
    Public Function DeleteContractor(ByVal ContractorNo As Integer, ByVal UserName As String) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Cont_no", ContractorNo)
        objParams.Add("@UserName", UserName)
        Return objSQLHelper.ExecuteStoredProcedure("SP_Contractor_Delete", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Takes only the group id. A check for groups still in use is a separate call,
    ''' CheckContractorGroupIsInUse.
    ''' </summary>
    Public Function DeleteContractorGroup(ByVal ContractorGroupNo As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Group_Id", ContractorGroupNo)
        Return objSQLHelper.ExecuteStoredProcedure("SP_ContractorGroup_Delete", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Removes a contractor's category links for one library as a whole. A full replacement can be
    ''' one call here followed by one InsertContractorCategory per category.
    ''' </summary>
    Public Function DeleteContractorCategory(ByVal ContractorNo As Integer, ByVal LibNo As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@ContNo", ContractorNo)
        objParams.Add("@LibNo", LibNo)
        Return objSQLHelper.ExecuteStoredProcedure("SP_Web_DeleteContractorCategory", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Adds a single category link per call, with the GUID and user name.
    ''' </summary>
    Public Function InsertContractorCategory(ByVal ContractorNo As Integer, ByVal CategoryNo As Integer, ByVal GUID As Integer, ByVal UserName As String) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@contno", ContractorNo)
        objParams.Add("@Category_Code", CategoryNo)
        objParams.Add("@GUID", GUID)
        objParams.Add("@UserName", UserName)
        Return objSQLHelper.ExecuteStoredProcedure("SP_ContractorCategory_Insert", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Calls the company procedure in the connection's database with no parameters. The
    ''' three-argument overload further down instead names Catalog.Contracting and lets the
    ''' procedure do the paging.
    ''' </summary>
    Public Function GetCompany() As DataTable
        Dim objSQLHelper As New SQLHelper
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetCompany", Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Reads the contractor's account details for one company through SP_Web_GetContAccDetails.
    ''' </summary>
    Public Function GetCompanyList(ByVal ContractorNo As Integer, ByVal CompNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Cont_No", ContractorNo)
        objParams.Add("@Comp_No", CompNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetContAccDetails", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Runs in the Accounts database and returns the account groups under a fixed group for one
    ''' company.
    ''' </summary>
    Public Function GetAccountsGroup(ByVal FixedGroupNo As Integer, ByVal CompNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Fixed_Group_No", FixedGroupNo)
        objParams.Add("@Company_No", CompNo)
        Return objSQLHelper.GetSingleTableResultSet("Accounts..SP_WEB_GetAccGroups", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Returns the accounts in one group. The parameter keys are the procedure's names, so their
    ''' order in the dictionary does not matter.
    ''' </summary>
    Public Function GetAccounts(ByVal GroupNo As Integer, ByVal FixedGroupNo As Integer, ByVal CompNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Company_No", CompNo)
        objParams.Add("@Fixed_Group_No", FixedGroupNo)
        objParams.Add("@Group_No", GroupNo)
        Return objSQLHelper.GetSingleTableResultSet("Accounts..SP_WEB_GetAccounts", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Sends the same procedure and parameters as GetAccountsGroup, so both return the same table
    ''' for the same arguments.
    ''' </summary>
    Public Function GetAccounts(ByVal FixedGroupNo As Integer, ByVal CompNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Fixed_Group_No", FixedGroupNo)
        objParams.Add("@Company_No", CompNo)
        Return objSQLHelper.GetSingleTableResultSet("Accounts..SP_WEB_GetAccGroups", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Looks up the account linked to a reference for one company.
    ''' </summary>
    Public Function GetContractorAccount(ByVal Reference As Integer, ByVal CompanyNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Reference", Reference)
        objParams.Add("@CompanyNo", CompanyNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetContractorAccount", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Returns TDS account names for one company.
    ''' </summary>
    Public Function GetTDS(ByVal CompanyNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@CompanyNo", CompanyNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetTDSAccountNames", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Catalog.Purchase supplies the database name in front of "..". Only the first table of the
    ''' returned DataSet is kept, and Tables(0) throws if the procedure returns no result set.
    ''' </summary>
    Public Function GetAccountGroupCompanyWise(ByVal intCompanyNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@company_no", intCompanyNo)
        Return objSQLHelper.GetMultipleResultSets(Catalog.Purchase & "..SP_Web_GetAccountGroup_CompanyWise", objParams, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Calls the same Accounts procedure as GetAccountsGroup but goes through GetMultipleResultSets
    ''' and keeps the first table.
    ''' </summary>
    Public Function GetAccountGroupCompanyWise(ByVal intCompanyNo As Integer, ByVal intFixedGroupNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Company_No", intCompanyNo)
        objParams.Add("@Fixed_Group_No", intFixedGroupNo)
        Return objSQLHelper.GetMultipleResultSets("Accounts..SP_WEB_GetAccGroups", objParams, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Returns the first table from the Purchase-database procedure for one group and GUID.
    ''' </summary>
    Public Function GetFixedAccountGroupWise(ByVal intGroupNo As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Group_no", intGroupNo)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetMultipleResultSets(Catalog.Purchase & "..SP_Web_GetFixedAccount_GroupWise", objParams, Nothing).Tables(0)
    End Function

    ''' <summary>
    ''' Same two parameters as GetContractorAccount, but asks the TDS accounts procedure.
    ''' </summary>
    Public Function GetTDSAccount(ByVal Reference As Integer, ByVal CompanyNo As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Reference", Reference)
        objParams.Add("@CompanyNo", CompanyNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetTDSAccounts", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Returns the whole DataSet, so callers pick tables by the position in which the procedure
    ''' emits them.
    ''' </summary>
    Public Function GetAccountDetails(ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetMultipleResultSets(Catalog.Purchase & "..SP_Web_GetCreateAccountDetails", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Reads eleven positional values from arrList, in the order of the keys below. Any exception
    ''' is caught and its message returned, whether from a list with fewer than eleven items
    ''' (ArgumentOutOfRangeException) or from the helper. An empty string means success, so callers
    ''' must test the text rather than catch.
    ''' </summary>
    Public Function AccountLinkInsert(ByVal arrList As ArrayList) As String
        Try
            Dim objSQLHelper As New SQLHelper
            Dim objParams As New Dictionary(Of String, Object)
            objParams.Add("@Acc_no", arrList(0))
            objParams.Add("@Type", arrList(1))
            objParams.Add("@Contractor_No", arrList(2))
            objParams.Add("@Company_No", arrList(3))
            objParams.Add("@Ac_Name", arrList(4))
            objParams.Add("@Group_ID", arrList(5))
            objParams.Add("@usrname", arrList(6))
            objParams.Add("@Hostname", arrList(7))
            objParams.Add("@Ret_Acc_No", arrList(8))
            objParams.Add("@Ret_Group_ID", arrList(9))
            objParams.Add("@TDS_AcNo", arrList(10))
            objSQLHelper.ExecuteStoredProcedure("SP_Web_AccountLink", objParams, Nothing)
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Reads three positional values: company, contractor, account. Unlike AccountLinkInsert there
    ''' is no Try, so a short list or a helper failure propagates to the caller.
    ''' </summary>
    Public Function TDSAccountInsert(ByVal arrList As ArrayList) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Company_No", arrList(0))
        objParams.Add("@Contractor_No", arrList(1))
        objParams.Add("@Account_No", arrList(2))
        Return objSQLHelper.ExecuteStoredProcedure("SP_TDSAccount_Update", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Assigns a contractor to a group. Creating or renaming the group itself is
    ''' InsertUpdateContractorGroup.
    ''' </summary>
    Public Function InsertUpdateGroup(ByVal ContractorNo As Integer, ByVal GroupId As Integer, ByVal UserName As String) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Cont_No", ContractorNo)
        objParams.Add("@Group_id", GroupId)
        objParams.Add("@UserName", UserName)
        Return objSQLHelper.ExecuteStoredProcedure("SP_Contractor_GroupInsertUpdate", objParams, Nothing)
    End Function

    ''' <summary>
    ''' The page index and size are sent to the procedure, so paging happens on the server rather
    ''' than through FilterDataPageWise.
    ''' </summary>
    Public Function GetCompany(ByVal GUID As Integer, ByVal PI As Integer, ByVal PS As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        objParams.Add("@PageIndex", PI)
        objParams.Add("@PageSize", PS)
        Return objSQLHelper.GetSingleTableResultSet(Catalog.Contracting & "..SP_Web_GetCompany", objParams, Nothing)
    End Function
    Public Function GetContractorAccount(ByVal Reference As Integer, ByVal CompanyNo As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Reference", Reference)
        objParams.Add("@CompanyNo", CompanyNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetContractorAccount", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Writes one remark detail with its header, date, type, reference and status. No output is
    ''' requested, so the caller gets only the helper's integer result, not generated ids.
    ''' </summary>
    Public Function InsertUpdateRemark(ByVal headerid As Integer, ByVal detid As Integer, ByVal Desc As String, ByVal dat As Date, ByVal refid As Integer, ByVal Status As Integer, ByVal UserName As String, ByVal GUID As Integer, ByVal Type As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Header_ID", headerid)
        objParams.Add("@Detail_ID", detid)
        objParams.Add("@Description", Desc)
        objParams.Add("@date", dat)
        objParams.Add("@Type", Type)
        objParams.Add("@Ref_ID", refid)
        objParams.Add("@Status", Status)
        objParams.Add("@UserName", UserName)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.ExecuteStoredProcedure("SP_Remark_Detail_InsertUpdate", objParams, Nothing)
    End Function

    Public Function GetRemarkdetails(ByVal Remarktype As Integer, ByVal reftype As Integer, ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@RemarkType", Remarktype)
        objParams.Add("@ReferenceId", reftype)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetMultipleResultSets("SP_Web_GetRemarkDetails", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Returns the remark master rows for one remark type within the GUID.
    ''' </summary>
    Public Function GetRemarkMaster(ByVal Remarktype As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Type", Remarktype)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetRemarkMaster", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Returns every table the procedure produces for the contractor's registered suppliers.
    ''' </summary>
    Public Function GetContRegisteredSuppliers(ByVal ContNo As Integer, ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Cont_No", ContNo)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetMultipleResultSets("SP_Web_GetContRegisteredSuppliers", objParams, Nothing)
    End Function

    Public Function InsertUpdateContRegisterdSuppliers(ByVal Cont_No As Integer, ByVal Supp_No As Integer, ByVal Status As Integer, ByVal UserName As String, ByVal Entry_Date As Date) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Cont_No", Cont_No)
        objParams.Add("@Supp_No", Supp_No)
        objParams.Add("@Status", Status)
        objParams.Add("@Remark", "")
        objParams.Add("@Entry_Date", Entry_Date)
        objParams.Add("@User_Name", UserName)
        Return objSQLHelper.ExecuteStoredProcedure("SP_ContRegisterdSuppliers_InsertUpdate", objParams, Nothing)
    End Function

    Public Function Insurance_Details_InsertUpdate(ByVal Doc_Id As Integer, ByVal Cont_no As Integer, ByVal Proj_no As Integer, ByVal policy_no As String, ByVal Policy_Start As Date, ByVal Policy_End As Date, ByVal Persons As Integer, ByVal Location As String, ByVal Work_Status As Integer, ByVal Remark As String, ByVal PolicyType_Id As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Doc_Id", Doc_Id)
        objParams.Add("@Cont_no", Cont_no)
        objParams.Add("@Proj_no", Proj_no)
        objParams.Add("@policy_no", policy_no)
        objParams.Add("@Policy_Start", Policy_Start)
        objParams.Add("@Policy_End", Policy_End)
        objParams.Add("@Persons", Persons)
        objParams.Add("@Location", Location)
        objParams.Add("@Work_Status", Work_Status)
        objParams.Add("@Remark", Remark)
        objParams.Add("@PolicyType_Id", PolicyType_Id)
        Dim OutParam As New List(Of String)
        OutParam.Add("@Doc_Id")
        objSQLHelper.ExecuteStoredProcedure("SP_Insurance_Details_InsertUpdate", objParams, OutParam)
        Return CInt(objParams("@Doc_Id"))
    End Function

    ''' <summary>
    ''' Filters policies by contractor, project, policy type and document, and returns all result
    ''' tables.
    ''' </summary>
    Public Function GetPolicyNo_ContProjWise(ByVal ContNo As Integer, ByVal ProjNo As Integer, ByVal PolicyType_id As Integer, ByVal Doc_Id As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@ContNo", ContNo)
        objParams.Add("@ProjNo", ProjNo)
        objParams.Add("@PolicyType_id", PolicyType_id)
        objParams.Add("@Doc_Id", Doc_Id)
        Return objSQLHelper.GetMultipleResultSets("SP_WEB_GetPolicyNo_ContProjWise", objParams, Nothing)
    End Function

    Public Function GetPolicyTypes(ByVal RefType As Integer, ByVal GUID As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@RefType", RefType)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetMultipleResultSets("SP_WEB_GetPolicyTypes", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Deletes one remark detail. The caller supplies the user and host names, which are passed
    ''' through unchanged.
    ''' </summary>
    Public Function RemarkDetail_Delete(ByVal detid As Integer, ByVal UserName As String, ByVal Hostname As String) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Detail_ID", detid)
        objParams.Add("@User_Name", UserName)
        objParams.Add("@Host_name", Hostname)
        Return objSQLHelper.ExecuteStoredProcedure("SP_RemarkDetail_Delete", objParams, Nothing)
    End Function

    ''' <summary>
    ''' ContractorNo is a String here and is passed as is. Turning it into the procedure's type is
    ''' left to the helper and the server.
    ''' </summary>
    Public Function GetContPAN(ByVal PAN As String, ByVal ContractorNo As String) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@PAN", PAN)
        objParams.Add("@Cont_No", ContractorNo)
        Return objSQLHelper.GetSingleTableResultSet("SP_Web_GetContPAN", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Runs in the AdminTool database and lists the pages of one module.
    ''' </summary>
    Public Function GetPageList(ByVal MODULE_ID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@ModuleId", MODULE_ID)
        Return objSQLHelper.GetSingleTableResultSet("AdminTool..SP_Web_GetPageList", objParams, Nothing)
    End Function

    Public Function GetControlsList(ByVal pageNo As Double, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@PageId", pageNo)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.GetSingleTableResultSet("AdminTool..SP_Web_GetControlsList", objParams, Nothing)
    End Function

    Public Function SaveControls(ByVal dt As DataTable, ByVal GUID As Integer) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@dt", dt)
        objParams.Add("@GUID", GUID)
        Return objSQLHelper.ExecuteStoredProcedure("AdminTool..SP_Web_SaveControls", objParams, Nothing)
    End Function
    ''' <summary>
    ''' Catalog.HighriseReports names the reports database, and PageIndex goes to the procedure,
    ''' which returns the page's tables.
    ''' </summary>
    Public Function ExpRpt_ContractorsList(ByVal GUID As Integer, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        objParams.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_ContList", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Same as ExpRpt_ContractorsList, with Category_Code passed as a string filter.
    ''' </summary>
    Public Function ExpRpt_ContractorsListCategory(ByVal GUID As Integer, ByVal Category_Code As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@GUID", GUID)
        objParams.Add("@Category_Code", Category_Code)
        objParams.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_ContListCat", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Work order and project numbers are sent as strings, with the page index.
    ''' </summary>
    Public Function ExpRpt_LabSummary(ByVal WO_No As String, ByVal ProjNo As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@WO_No", WO_No)
        objParams.Add("@ProjNo", ProjNo)
        objParams.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_LabSummary", objParams, Nothing)
    End Function

    ''' <summary>
    ''' Sends the numeric filters together with the rpt* strings. The procedure receives the display
    ''' text as well as the ids.
    ''' </summary>
    Public Function ExpRpt_InsuranceDetails(ByVal Cont_no As Integer, ByVal Proj_no As Integer, ByVal PolicyType_Id As Integer, ByVal From_Date As DateTime, ByVal To_Date As DateTime, ByVal Work_Status As Integer, ByVal Policy_Status As Integer, ByVal Guid As Integer, ByVal rptContractor As String, ByVal rptProject As String, ByVal rptPolicyStatus As String, ByVal rptWorkStatus As String, ByVal PageIndex As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim objParams As New Dictionary(Of String, Object)
        objParams.Add("@Cont_no", Cont_no)
        objParams.Add("@Proj_no", Proj_no)
        objParams.Add("@PolicyType_Id", PolicyType_Id)
        objParams.Add("@From_Date", From_Date)
        objParams.Add("@To_Date", To_Date)
        objParams.Add("@Work_Status", Work_Status)
        objParams.Add("@Policy_Status", Policy_Status)
        objParams.Add("@Guid", Guid)
        objParams.Add("@rptContractor", rptContractor)
        objParams.Add("@rptProject", rptProject)
        objParams.Add("@rptPolicyStatus", rptPolicyStatus)
        objParams.Add("@rptWorkStatus", rptWorkStatus)
        objParams.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_InsuPolicyDet", objParams, Nothing)
    End Function
End Class
