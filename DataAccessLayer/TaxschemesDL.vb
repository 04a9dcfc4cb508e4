' Stores and reads organization types, the service-tax schemes under them, and each company's
' tax-account links by passing named parameters to stored procedures. Every method builds its own
' SQLHelper and a dictionary keyed by the procedure's parameter names. It then returns either the
' first table of the result sets or the Integer from ExecuteStoredProcedure. No state is kept
' between calls, so the methods can run in any order. The link save and GetAccountlinkdata meet
' through the same company, scheme and type values, while the Accounts lookups supply the company
' and account lists.
Imports System.Data.SqlClient

''' <summary>
''' Calls without a catalog prefix resolve in the connection's own database; only the Accounts calls
''' name their database.
''' </summary>
Public Class TaxschemesDL

    Public Function GetOrganizationTypeNodeListFromOrganizationType(Optional ByVal intParentNodeNo As Integer = 0, Optional ByVal GUID As Integer = 0) As DataTable
        ' A new SQLHelper is created on every call, so no helper instance, or anything held on it,
        ' is shared between methods or calls.
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        ' Whatever is passed as intParentNodeNo reaches the procedure as the organization type ID;
        ' omitting both optional arguments sends 0 for the type and 0 for the GUID.
        CommandParameter.Add("@Organization_Type_ID", intParentNodeNo)
        CommandParameter.Add("@GUID", GUID)
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets("SP_Web_GetOrganizationTypes", CommandParameter)
        ' Only the first result set is returned, and any further sets the procedure produces are
        ' dropped; a call that yields no result set at all makes Tables(0) throw.
        Return ds.Tables(0)
    End Function
    ''' <summary>
    ''' Omitted IDs arrive at the procedure as 0, not null, so the procedure alone decides what 0
    ''' selects.
    ''' </summary>
    Public Function GetTaxSchemesNodeListFromServiceTax(Optional ByVal intParentNodeNo As Integer = 0, Optional ByVal intChildNodeNo As Integer = 0, Optional ByVal GUID As Integer = 0) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        ' intParentNodeNo becomes the organization type ID and intChildNodeNo the scheme ID; for
        ' example, arguments (3, 7) send type 3 and scheme 7 unchanged.
        CommandParameter.Add("@Organization_Type_ID", intParentNodeNo)
        CommandParameter.Add("@ServiceTax_Scheme_ID", intChildNodeNo)
        CommandParameter.Add("@GUID", GUID)
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets("SP_Web_GetServiceTax_Schemes", CommandParameter)
        Return ds.Tables(0)
    End Function
    ''' <summary>
    ''' Insert and update share one procedure; the ID is passed through and the choice between them
    ''' is left to the procedure.
    ''' </summary>
    Public Function InsertUpdateOrganizationType(ByVal OrganizationTypeID As Integer, ByVal OrganizationType As String, ByVal Remark As String, ByVal UserName As String, ByVal HostName As String, ByVal GUID As Integer) As Integer
        ' The lower-case objsqlhelper in the write methods is the same SQLHelper type as
        ' objSQLhelper in the reads; VB names are not case-sensitive.
        Dim objsqlhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("Organization_Type_ID", OrganizationTypeID)
        CommandParameter.Add("@Organization_Type", OrganizationType)
        CommandParameter.Add("@Remark", Remark)
        CommandParameter.Add("@User_Name", UserName)
        CommandParameter.Add("@Host_Name", HostName)
        CommandParameter.Add("@GUID", GUID)

        ' The procedure's Integer comes straight back from ExecuteStoredProcedure, and nothing
        ' here checks or maps it before the caller sees it.
        Return objsqlhelper.ExecuteStoredProcedure("SP_Organization_InsertUpdate", CommandParameter)
    End Function
    ''' <summary>
    ''' Provider and Receiver are Integer, so the two contribution values reach the procedure as
    ''' whole numbers only.
    ''' </summary>
    Public Function InsertUpdateServiceTaxSchemes(ByVal ServiceTaxSchemeID As Integer, ByVal OrganizationTypeID As Integer, ByVal ServiceTaxScheme As String, ByVal Provider As Integer, ByVal Receiver As Integer, ByVal Remark As String, ByVal UserName As String, ByVal HostName As String, ByVal GUID As Integer) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@ServiceTax_Scheme_ID", ServiceTaxSchemeID)
        CommandParameter.Add("@Organization_Type_ID", OrganizationTypeID)
        CommandParameter.Add("@ServiceTax_Scheme", ServiceTaxScheme)
        CommandParameter.Add("@ServiceProvider_Contribution", Provider)
        CommandParameter.Add("@ServiceReceiver_Contribution", Receiver)
        CommandParameter.Add("@Remark", Remark)
        CommandParameter.Add("@User_Name", UserName)
        CommandParameter.Add("@Host_Name", HostName)
        CommandParameter.Add("@GUID", GUID)

        Return objsqlhelper.ExecuteStoredProcedure("SP_STScheme_InsertUpdate", CommandParameter)
    End Function
    Public Function DeleteOrganizationType(ByVal OrganizationTypeID As Integer, ByVal UserName As String) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@Organization_Type_ID", OrganizationTypeID)
        ' This procedure takes @UserName with no underscore, while the insert procedures take
        ' @User_Name, so parameter keys cannot be copied from one method to another.
        CommandParameter.Add("@UserName", UserName)

        Return objsqlhelper.ExecuteStoredProcedure("SP_Organisation_Delete", CommandParameter)
    End Function
    Public Function DeleteTaxScheme(ByVal ServiceTaxSchemeID As Integer, ByVal UserName As String) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@ServiceTax_Scheme_ID", ServiceTaxSchemeID)
        CommandParameter.Add("@UserName", UserName)

        Return objsqlhelper.ExecuteStoredProcedure("SP_STScheme_Delete", CommandParameter)
    End Function

    Public Function InvalidateTaxScheme(ByVal ServiceTaxSchemeID As Integer, ByVal Mode As Integer, ByVal UserName As String) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@ServiceTax_Scheme_ID", ServiceTaxSchemeID)
        CommandParameter.Add("@Mode", Mode)
        CommandParameter.Add("@UserName", UserName)

        ' The only difference from DeleteTaxScheme is the extra @Mode, so any difference between
        ' deleting and invalidating depends on how SP_STScheme_Delete treats @Mode.
        Return objsqlhelper.ExecuteStoredProcedure("SP_STScheme_Delete", CommandParameter)
    End Function

    Public Function GetCompanyName(ByVal GUID As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@GUID", GUID)

        ' The Accounts database is named explicitly so company names come from Accounts regardless
        ' of the connection's database.
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets("Accounts..SP_Web_Acc_CompanyNames", CommandParameter)
        Return ds.Tables(0)
    End Function
    Public Function GetAccountName(ByVal CompanyNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        CommandParameter.Add("@CompanyNo", CompanyNo)
        ' Like GetCompanyName, this names the Accounts database, and it returns the first table of
        ' that procedure's results for the given company number.
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets("Accounts..SP_Web_GetAccountList", CommandParameter)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' All twenty arguments are positional and most are Integer, so two account numbers passed in
    ''' the wrong order still compile but link the wrong accounts.
    ''' </summary>
    Public Function InsertUpdateServiceTaxSchemesAccLink(ByVal Company_no As Integer, ByVal ServiceTaxAcc_Provider As Integer, ByVal ServiceTaxAcc_Receiver As Integer, ByVal ServiceTaxAcc_Provision As Integer, ByVal User_name As String, ByVal Host_Name As String, ByVal ServiceTaxScheme_id As Integer, ByVal CessTaxAcc_Provider As Integer, ByVal HCessTaxAcc_Provider As Integer, ByVal CessTaxAcc_Receiver As Integer, ByVal HCessTaxAcc_Receiver As Integer, ByVal CessTaxAcc_Provision As Integer, ByVal HCessTaxAcc_Provision As Integer, ByVal Type As Integer, ByVal SBCTaxAcc_Provider As Integer, ByVal SBCTaxAcc_Receiver As Integer, ByVal SBCTaxAcc_Provision As Integer, ByVal KKCTaxAcc_Provider As Integer, ByVal KKCTaxAcc_Receiver As Integer, ByVal KKCTaxAcc_Provision As Integer) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)

        ' Each key must match the procedure's declared parameter name exactly; the helper passes
        ' the keys as they are.
        CommandParameter.Add("@Company_no", Company_no)
        CommandParameter.Add("@ServiceTaxAcc_Provider", ServiceTaxAcc_Provider)
        CommandParameter.Add("@ServiceTaxAcc_Receiver", ServiceTaxAcc_Receiver)
        CommandParameter.Add("@ServiceTaxAcc_Provision", ServiceTaxAcc_Provision)
        CommandParameter.Add("@User_name", User_name)
        CommandParameter.Add("@Host_Name", Host_Name)
        CommandParameter.Add("@ServiceTaxScheme_id", ServiceTaxScheme_id)
        CommandParameter.Add("@CessTaxAcc_Provider", CessTaxAcc_Provider)
        CommandParameter.Add("@HCessTaxAcc_Provider", HCessTaxAcc_Provider)
        CommandParameter.Add("@CessTaxAcc_Receiver", CessTaxAcc_Receiver)
        CommandParameter.Add("@HCessTaxAcc_Receiver", HCessTaxAcc_Receiver)
        CommandParameter.Add("@CessTaxAcc_Provision", CessTaxAcc_Provision)
        CommandParameter.Add("@HCessTaxAcc_Provision", HCessTaxAcc_Provision)
        ' GetAccountlinkdata reads these links back with this same value sent as @BillType.
        CommandParameter.Add("@Type", Type)
        ' The SBC and KKC accounts follow the same provider, receiver and provision pattern as the
        ' service-tax, cess and higher-cess accounts. That gives five such triples plus company,
        ' user, host, scheme and type.
        CommandParameter.Add("@SBCTaxAcc_Provider", SBCTaxAcc_Provider)
        CommandParameter.Add("@SBCTaxAcc_Receiver", SBCTaxAcc_Receiver)
        CommandParameter.Add("@SBCTaxAcc_Provision", SBCTaxAcc_Provision)
        CommandParameter.Add("@KKCTaxAcc_Provider", KKCTaxAcc_Provider)
        CommandParameter.Add("@KKCTaxAcc_Receiver", KKCTaxAcc_Receiver)
        CommandParameter.Add("@KKCTaxAcc_Provision", KKCTaxAcc_Provision)

        Return objsqlhelper.ExecuteStoredProcedure("SP_Company_AccLink_InsertUpdate", CommandParameter)
    End Function

    Public Function GetAccountlinkdata(ByVal Company_no As Integer, ByVal ServiceTax_Scheme_Id As Integer, ByVal Type As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        ' The company number is sent as @Company_Id here but as @Company_no in the save, so each
        ' key must follow its own procedure's parameter name.
        CommandParameter.Add("@Company_Id", Company_no)
        CommandParameter.Add("@ServiceTax_Scheme_Id", ServiceTax_Scheme_Id)
        CommandParameter.Add("@BillType", Type)
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets("SP_WEB_GetCompany_AccLink", CommandParameter)
        Return ds.Tables(0)
    End Function
End Class
