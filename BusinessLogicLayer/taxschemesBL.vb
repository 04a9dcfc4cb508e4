''' <summary>
''' A thin pass-through to TaxschemesDL. Each method creates a new data-layer instance into the
''' shared field, so no state carries from one call to the next.
''' </summary>
Public Class TaxschemesBL


    Private objTaxSchemesDL As DataAccessLayer.TaxschemesDL

    ''' <summary>
    ''' Function to Fetch the  List of Organization type from Organization type Table 
    ''' </summary>
    ''' <returns>DataTable</returns>
    ''' <remarks></remarks>

    Public Function GetOrganizationTypeNodeList(Optional ByVal intParentNodeNo As Int32 = 0, Optional ByVal GUID As Int32 = 0) As DataTable


        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL

        Dim dtOrganizationType = New DataTable

        ' The DataTable created above is discarded and replaced by whatever the data layer
        ' returns.
        dtOrganizationType = objTaxSchemesDL.GetOrganizationTypeNodeListFromOrganizationType(intParentNodeNo, GUID)

        Return dtOrganizationType

    End Function


    ''' <summary>
    ''' Function to Fetch the  List of Tax Schemes from Tax Schemes Table  
    ''' </summary>
    ''' <returns>DataTable</returns>

    Public Function GetServiceTaxSchemesNodeList(Optional ByVal intParentNodeNo As Int32 = 0, Optional ByVal intChildNodeNo As Int32 = 0, Optional ByVal GUID As Int32 = 0) As DataTable

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL

        Dim dtServiceTaxSchemeType = New DataTable

        dtServiceTaxSchemeType = objTaxSchemesDL.GetTaxSchemesNodeListFromServiceTax(intParentNodeNo, intChildNodeNo, GUID)

        Return dtServiceTaxSchemeType

    End Function


    ''' <summary>
    ''' Inserts or Updates the Organization 
    ''' </summary>
    ''' <returns>Integer value, 1 - Sucess , 0 for failure</returns>


    Public Function InsertUpdateOrganization(ByVal OrganizationTypeID As Int32, ByVal OrganizationType As String, ByVal Remark As String, ByVal UserName As String, ByVal HostName As String, ByVal GUID As Int32) As Int32

        Dim objSQLHelper As DataAccessLayer.SQLHelper = New DataAccessLayer.SQLHelper()

        Dim intReturnValue As Int32

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL()

        ' The data layer's result is returned unchanged, so the 1/0 meaning is set there.
        intReturnValue = objTaxSchemesDL.InsertUpdateOrganizationType(OrganizationTypeID, OrganizationType, Remark, UserName, HostName, GUID)


        Return intReturnValue

    End Function

    ''' <summary>
    ''' Inserts or Updates the Service Tax Schemes
    ''' </summary>
    ''' <returns>Integer value, 1 - Sucess , 0 for failure</returns>

    Public Function InsertUpdateScheme(ByVal ServiceTaxSchemeID As Int32, ByVal OrganizationTypeID As Int32, ByVal ServiceTaxScheme As String, ByVal Provider As Int32, ByVal Receiver As Int32, ByVal Remark As String, ByVal UserName As String, ByVal HostName As String, ByVal GUID As Int32) As Int32

        Dim objSQLHelper As DataAccessLayer.SQLHelper = New DataAccessLayer.SQLHelper()

        Dim intReturnValue As Int32

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL()

        intReturnValue = objTaxSchemesDL.InsertUpdateServiceTaxSchemes(ServiceTaxSchemeID, OrganizationTypeID, ServiceTaxScheme, Provider, Receiver, Remark, UserName, HostName, GUID)

        Return intReturnValue

    End Function

    ''' <summary>
    ''' Deletes a Organization from Database
    ''' </summary>
    ''' <returns>Integer value, 1 - Sucess , 0 for failure</returns>

    Public Function DeleteOrganization(ByVal OrganizationTypeID As Int32, ByVal UserName As String) As Int32

        Dim intReturnValue As Int32

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL
        ' UserName goes to the data layer with the identifier. No check is made here that the
        ' organization type exists or is unused.
        intReturnValue = objTaxSchemesDL.DeleteOrganizationType(OrganizationTypeID, UserName)

        Return intReturnValue

    End Function

    ''' <summary>
    ''' Deletes a Tax Scheme from Database
    ''' </summary>
    ''' <returns>Integer value, 1 - Sucess , 0 for failure</returns>

    Public Function DeleteTaxScheme(ByVal ServiceTaxSchemeID As Int32, ByVal UserName As String) As Int32

        Dim intReturnValue As Int32

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL
        intReturnValue = objTaxSchemesDL.DeleteTaxScheme(ServiceTaxSchemeID, UserName)

        Return intReturnValue

    End Function

    ''' <summary>
    ''' Single function  used to Invalidate and revalidate a tax scheme details 
    ''' </summary>
    ''' <returns>Integer value determining the result of Invalidation, -1 or 0 for failure and 1 for success </returns>

    Public Function InvalidateTaxScheme(ByVal ServiceTaxSchemeID As Int32, ByVal Mode As Int32, ByVal UserName As String) As Int32

        Dim intReturnValue As Int32

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL

        ' Mode is passed through unchanged; which value invalidates and which revalidates is
        ' decided by the data layer. Callers should test for 1, because both -1 and 0 mean
        ' failure.
        intReturnValue = objTaxSchemesDL.InvalidateTaxScheme(ServiceTaxSchemeID, Mode, UserName)

        Return intReturnValue

    End Function


    ''' <summary>
    ''' Function to Fetch a list of Companies
    ''' </summary>
    ''' <returns>DataTable</returns>

    Public Function GetCompany(ByVal GUID As Int32) As DataTable


        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL

        ' Companies are looked up by GUID. Their numbers feed GetAccount and the account-link
        ' methods below.
        Return objTaxSchemesDL.GetCompanyName(GUID)

    End Function

    ''' <summary>
    ''' Function to Fetch a list of Accounts
    ''' </summary>
    ''' <returns>DataTable</returns>

    Public Function GetAccount(ByVal CompanyNo As Integer) As DataTable


        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL

        Return objTaxSchemesDL.GetAccountName(CompanyNo)

    End Function

    ''' <summary>
    ''' Inserts or Updates the Service Tax Scheme Account
    ''' </summary>
    ''' <returns>Integer value, 1 - Sucess , 0 for failure</returns>

    Public Function InsertUpdateServiceTaxSchemesAcc(ByVal Company_no As Integer, ByVal ServiceTaxAcc_Provider As Integer, ByVal ServiceTaxAcc_Receiver As Integer, ByVal ServiceTaxAcc_Provision As Integer, ByVal User_name As String, ByVal Host_Name As String, ByVal ServiceTaxScheme_id As Int32, ByVal CessTaxAcc_Provider As Int32, ByVal HCessTaxAcc_Provider As Int32, ByVal CessTaxAcc_Receiver As Int32, ByVal HCessTaxAcc_Receiver As Int32, ByVal CessTaxAcc_Provision As Int32, ByVal HCessTaxAcc_Provision As Int32, ByVal Type As Int32, ByVal SBCTaxAcc_Provider As Int32, ByVal SBCTaxAcc_Receiver As Int32, ByVal SBCTaxAcc_Provision As Int32, ByVal KKCTaxAcc_Provider As Int32, ByVal KKCTaxAcc_Receiver As Int32, ByVal KKCTaxAcc_Provision As Int32) As Int32


        Dim objSQLHelper As DataAccessLayer.SQLHelper = New DataAccessLayer.SQLHelper()

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL()

        ' The arguments are positional and most are Int32 account numbers, so swapping two still
        ' compiles. The order must match the data-layer signature exactly.
        Return objTaxSchemesDL.InsertUpdateServiceTaxSchemesAccLink(Company_no, ServiceTaxAcc_Provider, ServiceTaxAcc_Receiver, ServiceTaxAcc_Provision, User_name, Host_Name, ServiceTaxScheme_id, CessTaxAcc_Provider, HCessTaxAcc_Provider, CessTaxAcc_Receiver, HCessTaxAcc_Receiver, CessTaxAcc_Provision, HCessTaxAcc_Provision, Type, SBCTaxAcc_Provider, SBCTaxAcc_Receiver, SBCTaxAcc_Provision, KKCTaxAcc_Provider, KKCTaxAcc_Receiver, KKCTaxAcc_Provision)

    End Function

    ''' <summary>
    ''' Function to Fetch the  Service TaxLink details record from  SERVICETAXSCHEMES_ACCLink Table 
    ''' </summary>
    ''' <returns>DataTable</returns>
    Public Function GetAccountlinkdata(ByVal Company_no As Integer, ByVal ServiceTax_Scheme_Id As Int32, ByVal Type As Int32) As DataTable

        objTaxSchemesDL = New DataAccessLayer.TaxschemesDL

        ' Type is part of the lookup key, so it must match the Type used when the link was saved.
        Return objTaxSchemesDL.GetAccountlinkdata(Company_no, ServiceTax_Scheme_Id, Type)

    End Function


End Class
