' Reads and writes sales orders through stored procedures by way of SQLHelper, and each method
' creates its own helper and parameter dictionary, so no state is shared between calls. Insert and
' update methods take a positional ArrayList and map each index to a named procedure parameter,
' then read the new id back from the same dictionary entry they registered as output. The
' parameters chain the saves: SO_Insert_Update yields a header id, SODetails_Insert_Update takes
' an @SO_ID and yields a line id, and SOTax_Insert_Update takes an @SODetail_Id. A whole order is
' therefore saved header first, then lines, then taxes.
Imports System.Data.SqlClient

Public Class SalesOrderDL
    Public Function SO_Insert_Update(ByVal arrList As ArrayList) As Integer
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim ParamList As New Dictionary(Of String, Object)

        ParamList.Add("@Cust_Id", arrList(0))
        ParamList.Add("@OrdDate", arrList(1))
        ParamList.Add("@OrdNo", arrList(2))
        ParamList.Add("@Status", arrList(3))
        ParamList.Add("@So_Type", arrList(4))
        ParamList.Add("@User_Name", arrList(5))
        ParamList.Add("@EntryDate", arrList(6))
        ParamList.Add("@Remark", arrList(7))
        ParamList.Add("@Del_Address", arrList(8))
        ParamList.Add("@Mrkt_Exec", arrList(9))
        ParamList.Add("@Projno", arrList(10))
        ParamList.Add("@SO_Id", arrList(11))
        ParamList.Add("@GUID", arrList(12))

        ' Only @SO_Id is registered as output, so it is the only value read back after the
        ' procedure runs.
        arrList_OUT.Add("@SO_Id")
        sqlHelper.ExecuteStoredProcedure("Sp_SaleOrderHeader_InsertUpdate", ParamList, arrList_OUT)

        ' The header id is read from the dictionary after the call and passed through Val and
        ' CInt. For example, "42" becomes 42 and 42.6 rounds to 43. If nothing was written back,
        ' the result is the value that came in at index 11.
        Return CInt(Val(ParamList("@SO_Id")))

    End Function

    ''' <summary>
    ''' The ArrayList is positional, with the parent order id at index 0 and the line id at index 7.
    ''' </summary>
    Public Function SODetails_Insert_Update(ByVal arrList As ArrayList) As Integer
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim ParamList As New Dictionary(Of String, Object)

        ParamList.Add("@SO_ID", arrList(0))
        ParamList.Add("@Mat_no", arrList(1))
        ParamList.Add("@Unit_no", arrList(2))
        ParamList.Add("@Qty", arrList(3))
        ParamList.Add("@ReqDate", arrList(4))
        ParamList.Add("@Rate", arrList(5))
        ParamList.Add("@TaxSchemeId", arrList(6))
        ' The comparison is late-bound against an Object. When the parent id is 0, the line id is
        ' forced to 0 whatever index 7 holds, so arrList(0)=0 with arrList(7)=15 still sends 0.
        ' When the parent id is non-zero, index 7 is used as given.
        If (arrList(0) = 0) Then
            ParamList.Add("@SODetail_id", 0)
        Else
            ParamList.Add("@SODetail_id", arrList(7))
        End If
        arrList_OUT.Add("@SODetail_id")
        sqlHelper.ExecuteStoredProcedure("Sp_SaleOrderDetail_InsertUpdate", ParamList, arrList_OUT)

        ' The result is read back through Val and CInt, like the header id, so a numeric string or
        ' decimal becomes the returned line id.
        Return CInt(Val(ParamList("@SODetail_id")))

    End Function

    ''' <summary>
    ''' This method needs 51 positional values, indices 0 to 50. They fall into a tax-row id and a
    ''' line id, followed by six groups of eight per-slot fields, one slot for each tax number 1
    ''' through 8.
    ''' </summary>
    Public Function SOTax_Insert_Update(ByVal arrList As ArrayList) As Integer
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@SO_TaxId", arrList(0))
        ParamList.Add("@SODetail_Id", arrList(1))
        ParamList.Add("@Tax_Scheme_Id", arrList(2))
        ParamList.Add("@Tax_Type1", arrList(3))
        ParamList.Add("@Tax_Type2", arrList(4))
        ParamList.Add("@Tax_Type3", arrList(5))
        ParamList.Add("@Tax_Type4", arrList(6))
        ParamList.Add("@Tax_Type5", arrList(7))
        ParamList.Add("@Tax_Type6", arrList(8))
        ParamList.Add("@Tax_Type7", arrList(9))
        ParamList.Add("@Tax_Type8", arrList(10))
        ParamList.Add("@Composite_Tax1", arrList(11))
        ParamList.Add("@Composite_Tax2", arrList(12))
        ParamList.Add("@Composite_Tax3", arrList(13))
        ParamList.Add("@Composite_Tax4", arrList(14))
        ParamList.Add("@Composite_Tax5", arrList(15))
        ParamList.Add("@Composite_Tax6", arrList(16))
        ParamList.Add("@Composite_Tax7", arrList(17))
        ParamList.Add("@Composite_Tax8", arrList(18))
        ParamList.Add("@Tax1", arrList(19))
        ParamList.Add("@Tax2", arrList(20))
        ParamList.Add("@Tax3", arrList(21))
        ParamList.Add("@Tax4", arrList(22))
        ParamList.Add("@Tax5", arrList(23))
        ParamList.Add("@Tax6", arrList(24))
        ParamList.Add("@Tax7", arrList(25))
        ParamList.Add("@Tax8", arrList(26))
        ParamList.Add("@Apply1", arrList(27))
        ParamList.Add("@Apply2", arrList(28))
        ParamList.Add("@Apply3", arrList(29))
        ParamList.Add("@Apply4", arrList(30))
        ParamList.Add("@Apply5", arrList(31))
        ParamList.Add("@Apply6", arrList(32))
        ParamList.Add("@Apply7", arrList(33))
        ParamList.Add("@Apply8", arrList(34))
        ParamList.Add("@T1_Name", arrList(35))
        ParamList.Add("@T2_Name", arrList(36))
        ParamList.Add("@T3_Name", arrList(37))
        ParamList.Add("@T4_Name", arrList(38))
        ParamList.Add("@T5_Name", arrList(39))
        ParamList.Add("@T6_Name", arrList(40))
        ParamList.Add("@T7_Name", arrList(41))
        ParamList.Add("@T8_Name", arrList(42))
        ParamList.Add("@T1Amt", arrList(43))
        ParamList.Add("@T2Amt", arrList(44))
        ParamList.Add("@T3Amt", arrList(45))
        ParamList.Add("@T4Amt", arrList(46))
        ParamList.Add("@T5Amt", arrList(47))
        ParamList.Add("@T6Amt", arrList(48))
        ParamList.Add("@T7Amt", arrList(49))
        ParamList.Add("@T8Amt", arrList(50))

        ' No output names are registered here, so the method returns whatever integer
        ' ExecuteStoredProcedure reports rather than a new id.
        Return sqlHelper.ExecuteStoredProcedure("Sp_SaleOrderTax_InsertUpdate", ParamList, arrList_OUT)
    End Function

    ''' <summary>
    ''' pageIndex and intPageSize never reach the procedure. It is always asked for status 2,
    ''' material 0, the last 30 days up to the current moment, and page 0 of size 5000.
    ''' FilterDataPageWise then pages the first returned table in memory. Rows the procedure leaves
    ''' out of that single batch cannot appear on any page.
    ''' </summary>
    Public Function Get_SODetails(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal arrList As ArrayList) As DataSet
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim strSP As String
        strSP = "SP_Web_GetSODetails"
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@ProjNo", arrList(0))
        ParamList.Add("@Cust_id", arrList(1))
        ParamList.Add("@SO_Id", arrList(2))
        ParamList.Add("@SODetail_status", 2)
        ParamList.Add("@Mat_No", 0)
        ' The date window is computed from the local clock at the moment of the call, so two calls
        ' a second apart can return slightly different sets.
        ParamList.Add("@FromDate", Now.AddDays(-30))
        ParamList.Add("@ToDate", Now)
        ParamList.Add("@PageIndex", 0)
        ParamList.Add("@PageSize", 5000)

        Dim dsTemp As New DataSet
        dsTemp = sqlHelper.GetMultipleResultSets(strSP, ParamList, Nothing)
        ' Only Tables(0) is paged. Any further result sets the procedure returns are discarded.
        Return sqlHelper.FilterDataPageWise(dsTemp.Tables(0), pageIndex, intPageSize)
    End Function

    ''' <summary>
    ''' Returns the single table the list procedure produces for one customer and project pair.
    ''' </summary>
    Public Function Get_SO(ByVal CustId As Integer, ByVal ProjNo As Integer) As DataTable
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim strSP As String
        strSP = "SP_Web_GetSOList"
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@Cust_id", CustId)
        ParamList.Add("@ProjNo", ProjNo)
        Return sqlHelper.GetSingleTableResultSet(strSP, ParamList, Nothing)
    End Function

    Public Function Get_Materials(ByVal Proj_No As Integer) As DataTable
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim strSP As String
        strSP = "Sp_Web_Get_Material"
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@Proj_No", Proj_No)
        Return sqlHelper.GetSingleTableResultSet(strSP, ParamList, Nothing)
    End Function
    ''' <summary>
    ''' The order number and project number are passed as strings, unlike the integer project
    ''' parameters used by the other lookups.
    ''' </summary>
    Public Function GetSO_id(ByVal SoNo As String, ByVal ProjNo As String) As DataTable
        Dim objsql As New SQLHelper
        Dim arrlstOut As New List(Of String)
        Dim strSp As String = "Sp_Web_Get_SOID"
        Dim dccparam As New Dictionary(Of String, Object)
        dccparam.Add("@SONO", SoNo)
        dccparam.Add("@ProjNo", ProjNo)
        Return objsql.GetSingleTableResultSet(strSp, dccparam, Nothing)
    End Function

    Public Function Get_Units(ByVal Proj_No As Integer) As DataTable
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim strSP As String
        strSP = "Sp_Web_Get_Unit"
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@Proj_No", Proj_No)
        Return sqlHelper.GetSingleTableResultSet(strSP, ParamList, Nothing)
    End Function
    ''' <summary>
    ''' Unlike Get_Materials and Get_Units, this returns every result set the procedure produces as
    ''' one DataSet, leaving the caller to pick the tables.
    ''' </summary>
    Public Function Get_Materials_Unit(ByVal Proj_No As Integer) As DataSet
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim strSP As String
        strSP = "Sp_Web_Get_Material_Unit"
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@Proj_No", Proj_No)
        Dim dsTemp As New DataSet
        dsTemp = sqlHelper.GetMultipleResultSets(strSP, ParamList, Nothing)
        Return dsTemp

    End Function
    Public Function Get_TaxSchemes(ByVal GUID As Integer) As DataTable
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim strSP As String
        strSP = "Sp_Web_Get_TaxSchemes"
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@GUID", GUID)
        Return sqlHelper.GetSingleTableResultSet(strSP, ParamList, Nothing)
    End Function

    ''' <summary>
    ''' Returns all result sets for one tax scheme, so callers can read the scheme together with its
    ''' tax names.
    ''' </summary>
    Public Function GetTaxScemeWithTaxName(ByVal taxSchemeid As Integer, ByVal Guid As Integer) As DataSet
        Dim objSql As New SQLHelper
        Dim dccParam As New Dictionary(Of String, Object)
        dccParam.Add("@Tax_Scheme_Id", taxSchemeid)
        dccParam.Add("@GUID", Guid)
        Return objSql.GetMultipleResultSets("Sp_Web_Get_TaxSchemesWithTaxNames", dccParam, Nothing)
    End Function
    ''' <summary>
    ''' Returns the units that the procedure lists for one material id.
    ''' </summary>
    Public Function Get_UnitAsPerMat(ByVal Mat_ID As Integer) As DataTable
        Dim sqlHelper As New SQLHelper
        Dim arrList_OUT As New List(Of String)
        Dim strSP As String
        strSP = "Sp_Web_Get_UnitAsPerMat"
        Dim ParamList As New Dictionary(Of String, Object)
        ParamList.Add("@Mat_ID", Mat_ID)
        Return sqlHelper.GetSingleTableResultSet(strSP, ParamList, Nothing)
    End Function

    ''' <summary>
    ''' The procedure computes eight tax amounts for a basic amount under one scheme and returns
    ''' them through output parameters. The result list maps Tax1 through Tax8 to indices 0 through
    ''' 7.
    ''' </summary>
    Public Function CalculatePOTax(ByVal intTaxSchemeId As Integer, ByVal decBasic As Decimal) As List(Of String)

        Dim sqlHelper As New SQLHelper
        Dim lstStringsOut As New List(Of String)
        Dim dccParam As New Dictionary(Of String, Object)
        Dim arrlist_out As New List(Of String)
        Dim strArrintOutLenght As New List(Of Integer)

        dccParam.Add("@Tax_Scheme_id", intTaxSchemeId)
        dccParam.Add("@basic", decBasic)
        ' Each amount starts at 0 so the output parameters have an initial value before the
        ' procedure overwrites them.
        dccParam.Add("@Tax1_Amt", 0)
        dccParam.Add("@Tax2_Amt", 0)
        dccParam.Add("@Tax3_Amt", 0)
        dccParam.Add("@Tax4_Amt", 0)
        dccParam.Add("@Tax5_Amt", 0)
        dccParam.Add("@Tax6_Amt", 0)
        dccParam.Add("@Tax7_Amt", 0)
        dccParam.Add("@Tax8_Amt", 0)

        arrlist_out.Add("@Tax1_Amt")
        strArrintOutLenght.Add(8)
        arrlist_out.Add("@Tax2_Amt")
        strArrintOutLenght.Add(8)
        arrlist_out.Add("@Tax3_Amt")
        strArrintOutLenght.Add(8)
        arrlist_out.Add("@Tax4_Amt")
        strArrintOutLenght.Add(8)
        arrlist_out.Add("@Tax5_Amt")
        strArrintOutLenght.Add(8)
        arrlist_out.Add("@Tax6_Amt")
        strArrintOutLenght.Add(8)
        arrlist_out.Add("@Tax7_Amt")
        strArrintOutLenght.Add(8)
        arrlist_out.Add("@Tax8_Amt")
        strArrintOutLenght.Add(8)

        ' The procedure name is a three-part name that points into another database on the same
        ' server.
        sqlHelper.ExecuteStoredProcedureDecimal("HighrisePurchase..Sp_Web_CalculatePOTax", dccParam, arrlist_out)
        ' Each Insert uses the index equal to the current count, so it behaves like Add. Each
        ' value is converted to Decimal and then to a string, which keeps the decimal digits.
        ' Convert.ToDecimal throws if a value cannot be converted.
        lstStringsOut.Insert(0, CStr(Convert.ToDecimal(dccParam("@Tax1_Amt"))))
        lstStringsOut.Insert(1, CStr(Convert.ToDecimal(dccParam("@Tax2_Amt"))))
        lstStringsOut.Insert(2, CStr(Convert.ToDecimal(dccParam("@Tax3_Amt"))))
        lstStringsOut.Insert(3, CStr(Convert.ToDecimal(dccParam("@Tax4_Amt"))))
        lstStringsOut.Insert(4, CStr(Convert.ToDecimal(dccParam("@Tax5_Amt"))))
        lstStringsOut.Insert(5, CStr(Convert.ToDecimal(dccParam("@Tax6_Amt"))))
        lstStringsOut.Insert(6, CStr(Convert.ToDecimal(dccParam("@Tax7_Amt"))))
        lstStringsOut.Insert(7, CStr(Convert.ToDecimal(dccParam("@Tax8_Amt"))))

        Return lstStringsOut
    End Function

    ''' <summary>
    ''' No output list is passed, so the returned integer is only what ExecuteStoredProcedure
    ''' reports for the delete.
    ''' </summary>
    Public Function SalesOrder_MaterialDelete(ByVal Material As Integer) As Integer
        Dim objSql As New SQLHelper
        Dim lstOutString As New List(Of String)
        Dim dccParam As New Dictionary(Of String, Object)
        Dim output As Integer
        dccParam.Add("@Material_Id", Material)
        output = objSql.ExecuteStoredProcedure("SP_Material_Delete", dccParam, Nothing)
        Return output
    End Function

#Region "SODetailStatusUpdate"
    Public Function SOStatusUpdate(ByVal intSODetailsId As Integer, ByVal intStatus As Integer) As String
        Dim objSql As New SQLHelper
        Dim strResult As String
        Dim strSPName As String
        Dim dccParam As New Dictionary(Of String, Object)
        Dim lstStr As New List(Of String)
        Dim lstInt As New List(Of Integer)
        strSPName = "sp_SO_Status_Update"
        dccParam.Add("@SODetail_Id", intSODetailsId)
        dccParam.Add("@Status", intStatus)
        ' This calls the four-argument overload with both trailing arguments Nothing. The integer
        ' it returns is turned into a string, so, for example, 1 comes back as "1".
        strResult = CStr(objSql.ExecuteStoredProcedure(strSPName, dccParam, Nothing, Nothing))
        Return strResult
    End Function
#End Region

End Class
