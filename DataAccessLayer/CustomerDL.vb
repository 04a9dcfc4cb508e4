' Reads and writes customer master data and address lookups through stored procedures, each method
' building a new SQLHelper and a parameter dictionary keyed by procedure parameter names. State
' and city lookups form a two-step chain: a state id chosen from the state list feeds the city
' query. The customer list is fetched whole and then cut to one page in memory. The insert-update
' and delete methods pass the customer id as the key that ties a record across these calls.
Imports System.Data.SqlClient
Imports HEntityFramework
Imports System.Data


Public Class CustomerDL

#Region "Address Master Module 18-04-15"

    ''' <summary>
    ''' An empty dictionary is passed because the state procedure is called with no parameters.
    ''' </summary>
    Public Function Get_State() As DataTable
        Dim dictParam As New Dictionary(Of String, Object)
        Dim objSqlHelper As New SQLHelper
        Return objSqlHelper.GetSingleTableResultSet("SP_Web_Get_State", dictParam, Nothing)
    End Function

    Public Function Get_City(ByVal StateId As Integer) As DataTable
        Dim dictParam As New Dictionary(Of String, Object)
        Dim objSqlHelper As New SQLHelper
        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@State_Id", StateId)
        Return objSqlHelper.GetSingleTableResultSet("SP_Web_Get_City", dictParam, Nothing)
    End Function

#End Region

    ''' <summary>
    ''' The GUID argument is forwarded to the procedure together with the name filter, so both
    ''' narrow the rows returned.
    ''' </summary>
    Public Function GetCustomerList(ByVal CustName As String, ByVal GUID As Integer, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim dictParam As New Dictionary(Of String, Object)
        Dim objSqlHelper As New SQLHelper
        Dim dtCustDetails As New DataTable
        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@Cust_Name", CustName)
        dictParam.Add("@GUID", GUID)
        dtCustDetails = objSqlHelper.GetSingleTableResultSet("SP_Web_GetCustomerList", dictParam, Nothing)
        ' Paging happens here, after the full filtered table has already been loaded, so page
        ' index and size do not limit what the procedure returns.
        Return objSqlHelper.FilterDataPageWise(dtCustDetails, intCurrentPageIndex, intPageSize)
    End Function
    Public Function GetCustomerDetails(ByVal CustNo As Integer) As DataTable
        Dim dictParam As New Dictionary(Of String, Object)
        Dim objSqlHelper As New SQLHelper
        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@Cust_id", CustNo)
        Return objSqlHelper.GetSingleTableResultSet("SP_Web_GetCustomerDetails", dictParam, Nothing)
    End Function
    ''' <summary>
    ''' Reads arrList by fixed position, 0 through 21, so callers must fill it in exactly this
    ''' order; a list shorter than 22 items makes the ArrayList indexer throw before any procedure
    ''' runs.
    ''' </summary>
    Public Function CustomerInsertUpdate(ByVal arrList As ArrayList) As Integer
        Dim dictParam As New Dictionary(Of String, Object)
        Dim objSqlHelper As New SQLHelper
        Dim lstoutputparameter As List(Of String)
        dictParam = New Dictionary(Of String, Object)
        dictParam.Add("@Cust_id", arrList(0))
        dictParam.Add("@Cust_Name", arrList(1))
        dictParam.Add("@Cust_Address", arrList(2))
        dictParam.Add("@Cust_City", arrList(3))
        dictParam.Add("@Cust_State", arrList(4))
        dictParam.Add("@Cust_Type1", arrList(5))
        dictParam.Add("@Cust_Type2", arrList(6))
        dictParam.Add("@PAN_No", arrList(7))
        dictParam.Add("@CST_NO", arrList(8))
        dictParam.Add("@VAT_NO", arrList(9))
        dictParam.Add("@TIN_NO", arrList(10))
        dictParam.Add("@ST_NO", arrList(11))
        dictParam.Add("@TAN_NO", arrList(12))
        dictParam.Add("@Excise_No", arrList(13))
        dictParam.Add("@LBT_No", arrList(14))
        dictParam.Add("@Cust_Status", arrList(15))
        dictParam.Add("@Contact_Person", arrList(16))
        dictParam.Add("@Contact_no", arrList(17))
        dictParam.Add("@Credit_Limit", arrList(18))
        dictParam.Add("@Created_By", arrList(19))
        dictParam.Add("@Created_Date", arrList(20))
        dictParam.Add("@GUID", arrList(21))


        lstoutputparameter = New List(Of String)
        ' Marks @Cust_id as an output parameter, so the same key serves as both the id sent in and
        ' the id read back.
        lstoutputparameter.Add("@Cust_id")
        objSqlHelper.ExecuteStoredProcedure("SP_CustomerMaster_InsertUpdate", dictParam, lstoutputparameter)
        ' Reads the result from the dictionary entry rather than from the helper's return value,
        ' and converts its string form to the Integer return type.
        Return dictParam.Item("@Cust_id").ToString
    End Function
    Public Function DeleteCustomer(ByVal intCustNo As Integer) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim strSPName As String = "SP_CustomerMaster_Delete"
        Dim dictParam As New Dictionary(Of String, Object)
        dictParam.Add("@Cust_id", intCustNo)
        Return objSqlHelper.ExecuteStoredProcedure(strSPName, dictParam, Nothing)
    End Function

End Class
