' Runs stored procedures for labour rate master headers and details, libraries, units, states and
' tax schemes, and hands the results back to callers. Each method copies its arguments into a
' name-to-value dictionary and passes it to SQLHelper. Read methods return the first result table,
' one paged DataSet or a single count. Write methods return the helper's integer result. The two
' tax methods also pass a list of output parameter names and then read the computed values back
' from the same dictionary. Every method makes its own SQLHelper, so no state is shared between
' calls and no call order is needed.
Imports HEntityFramework

''' <summary>
''' Holds no fields, so nothing carries over between method calls and an instance can be reused for
''' any sequence of calls.
''' </summary>
Public Class RateMasterDL


    ''' <summary>
    ''' Qualifies the procedure with Catalog.Purchase and "..", which SQL Server reads as database,
    ''' default schema, procedure. Tables(0) is taken without a count check, so an empty DataSet
    ''' throws here instead of returning Nothing.
    ''' </summary>
    Public Function GetLibraryList(ByVal GUID As Integer) As DataTable
        Dim sqlH As New SQLHelper
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@GUID", GUID)
        dtResults = sqlH.GetMultipleResultSets(Catalog.Purchase & ".." & "SP_Web_GetLibraryList", ht, Nothing).Tables(0)

        Return dtResults
    End Function
    ''' <summary>
    ''' Passes Nothing for both parameters and outputs because the procedure takes no arguments. Its
    ''' database is a literal string rather than a Catalog member.
    ''' </summary>
    Public Function GetState() As DataTable
        Dim sqlH As New SQLHelper
        Dim dtResults As New DataTable
        dtResults = sqlH.GetMultipleResultSets("Accounts" & ".." & "SP_Web_Get_State", Nothing, Nothing).Tables(0)
        Return dtResults
    End Function

    Public Function LRMDetailInsertUpdate(ByVal arrList As ArrayList) As Integer
        Dim sqlH As New SQLHelper
        Dim intId As Integer = 0

        Try
            Dim ht As New Dictionary(Of String, Object)


            ht.Add("@LRM_Id", arrList(0))
            ht.Add("@Labour_Id", arrList(1))
            ht.Add("@Contractor_Id", arrList(2))
            ht.Add("@Net_Rate", arrList(3))
            ht.Add("@Discount", arrList(4))
            ht.Add("@Credit", arrList(5))
            ht.Add("@Detail_Status", arrList(6))
            ht.Add("@Control_Type", arrList(7))
            ht.Add("@Detail_Id", arrList(8))
            ht.Add("@QuotationDetail_Id", arrList(9))
            ht.Add("@UserName", arrList(10))
            ht.Add("@Conversion_Factor", arrList(11))
            ht.Add("@Unit_Commercial", arrList(12))
            ht.Add("@LRM_Remark", arrList(13))
            ht.Add("@Mat_Rate", arrList(14))
            ht.Add("@Tax_Scheme_id", arrList(15))

            ' Has no database prefix, unlike the Catalog-qualified calls, so the name resolves in
            ' the database the helper's connection is using.
            intId = sqlH.ExecuteStoredProcedure("Sp_LRM_Detail_InsertUpdate", ht, Nothing)

        Catch ex As Exception
            intId = 0
        End Try
        Return intId
    End Function

    ''' <summary>
    ''' Uses arrList positions 0 to 5 in the order of the Add calls below. The page index and size
    ''' are not sent to the procedure; they are used only after the full first table comes back.
    ''' </summary>
    Public Function GetLabourRateListIdWise(ByVal arrList As ArrayList, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim sqlH As New SQLHelper
        Dim dsResults As New DataSet
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@LRM_Id", arrList(0))
        ht.Add("@ShowAll", arrList(1))
        ht.Add("@Detail_Status", arrList(2))
        ht.Add("@contractor_Id", arrList(3))
        ht.Add("@Labour_Id", arrList(4))
        ht.Add("@LCat", arrList(5))
        dtResults = sqlH.GetMultipleResultSets("SP_Web_GetLabourRateList_IdWise", ht, Nothing).Tables(0)

        ' Hands the complete first result table to FilterDataPageWise with the page arguments, and
        ' returns whatever DataSet it produces instead of a DataTable.
        Return sqlH.FilterDataPageWise(dtResults, intCurrentPageIndex, intPageSize)

    End Function

    ''' <summary>
    ''' Checks Tables.Count before indexing, so an empty result returns Nothing instead of throwing,
    ''' and callers must test for Nothing.
    ''' </summary>
    Public Function GetUnitDetailsLabourwise(ByVal Labour_No As Integer) As DataTable
        Dim sqlH As New SQLHelper
        Dim dsResults As New DataSet
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@Labour_No", Labour_No)

        dsResults = sqlH.GetMultipleResultSets("SP_Web_GetUnitDetails_Labourwise", ht, Nothing)
        If dsResults.Tables.Count > 0 Then
            Return dsResults.Tables(0)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Follows the same guarded pattern, but the procedure is qualified with Catalog.Engineering
    ''' instead of Catalog.Purchase.
    ''' </summary>
    Public Function GetUnitLibrary(ByVal Lib_No As Integer) As DataTable
        Dim sqlH As New SQLHelper
        Dim dsResults As New DataSet
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@Lib_No", Lib_No)

        dsResults = sqlH.GetMultipleResultSets(Catalog.Engineering & ".." & "SP_Web_GetUnitLibrary", ht, Nothing)
        If dsResults.Tables.Count > 0 Then
            Return dsResults.Tables(0)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns the whole first table rather than a number, so callers read the maximum value out of
    ''' the row themselves.
    ''' </summary>
    Public Function GetMaxLRMDetailNo() As DataTable
        Dim sqlH As New SQLHelper
        Dim dtResults As New DataTable
        dtResults = sqlH.GetMultipleResultSets("SP_Web_GetMaxLRM_DetailNo", Nothing, Nothing).Tables(0)

        Return dtResults
    End Function

    ''' <summary>
    ''' Sends both ids unchanged and returns Nothing when the procedure yields no result set.
    ''' </summary>
    Public Function GetLabourRateList(ByVal Library_Id As Integer, ByVal parent_id As Integer) As DataTable
        Dim sqlH As New SQLHelper
        Dim dsResults As New DataSet
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@Library_Id", Library_Id)
        ht.Add("@parent_id", parent_id)

        dsResults = sqlH.GetMultipleResultSets("SP_Web_GetLabourRateList", ht, Nothing)
        If dsResults.Tables.Count > 0 Then
            Return dsResults.Tables(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Reads positions 0 to 5 of arrList and takes UserName as a separate argument. There is no Try
    ''' block, so unlike LRMDetailInsertUpdate, errors reach the caller instead of becoming 0.
    ''' </summary>
    Public Function LRMHeaderInsertUpdate(ByVal arrList As ArrayList, UserName As String) As Integer
        Dim sqlH As New SQLHelper
        Dim intId As Integer

        Dim ht As New Dictionary(Of String, Object)

        ht.Add("@LRM_Id", arrList(0))
        ht.Add("@LRM_Name", arrList(1))
        ht.Add("@Creation_Date", arrList(2))
        ht.Add("@LRM_Status", arrList(3))
        ht.Add("@Library_Id", arrList(4))
        ht.Add("@Parent_ID", arrList(5))
        ht.Add("@UserName", UserName)

        intId = sqlH.ExecuteStoredProcedure("SP_LRM_Header_InsertUpdate", ht, Nothing)

        Return intId
    End Function

    ''' <summary>
    ''' Like GetMaxLRMDetailNo, returns the raw first table, and throws if no result set comes back.
    ''' </summary>
    Public Function GetMaxLRMHeaderNo() As DataTable
        Dim sqlH As New SQLHelper
        Dim dtResults As New DataTable
        dtResults = sqlH.GetMultipleResultSets("SP_Web_GetMaxLRMHeaderNo", Nothing, Nothing).Tables(0)

        Return dtResults
    End Function

    ''' <summary>
    ''' Returns the helper's integer result without interpreting it, and lets exceptions propagate.
    ''' </summary>
    Public Function LRMDetailStatusUpdate(ByVal LRMDetail_Id As Integer, LRMDetail_Status As Integer, UserName As String) As Integer
        Dim sqlH As New SQLHelper
        Dim intId As Integer

        Dim ht As New Dictionary(Of String, Object)

        ht.Add("@LRMDetail_Id", LRMDetail_Id)
        ht.Add("@LRMDetail_Status", LRMDetail_Status)
        ht.Add("@UserName", UserName)

        intId = sqlH.ExecuteStoredProcedure("Sp_LRMDetailStatus_Update", ht, Nothing)

        Return intId
    End Function

    ''' <summary>
    ''' Uses a literal database prefix, and indexes Tables(0) without a count check.
    ''' </summary>
    Public Function GetTaxScheme(ByVal GUID As Integer) As DataTable
        Dim sqlH As New SQLHelper
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@GUID", GUID)
        dtResults = sqlH.GetMultipleResultSets("HighrisePurchase" & ".." & "SP_Web_GetTaxScheme", ht, Nothing).Tables(0)

        Return dtResults
    End Function

    Public Function GetTaxCalculations(ByVal taxSchemeid As Integer, ByVal BasAmt0 As Double) As Array
        ' Never assigned, so every output slot below starts at the Double default of 0.0. It only
        ' gives those entries a numeric type.
        Dim dblOutput As Double
        Dim sqlH As New SQLHelper

        Dim Results As Array


        Dim ht As New Dictionary(Of String, Object)
        Dim htOutputParameters As New List(Of String)
        ht.Add("@Tax_Scheme_Id", taxSchemeid)
        ht.Add("@BasicAmt0", BasAmt0)
        ' Only @BasicAmt0 carries a caller value; @BasicAmt1 to @BasicAmt8 are always sent as 0.0.
        ht.Add("@BasicAmt1", 0.0)
        ht.Add("@BasicAmt2", 0.0)
        ht.Add("@BasicAmt3", 0.0)
        ht.Add("@BasicAmt4", 0.0)
        ht.Add("@BasicAmt5", 0.0)
        ht.Add("@BasicAmt6", 0.0)
        ht.Add("@BasicAmt7", 0.0)
        ht.Add("@BasicAmt8", 0.0)

        ht.Add("@Tax1", dblOutput)
        ht.Add("@Tax2", dblOutput)
        ht.Add("@Tax3", dblOutput)
        ht.Add("@Tax4", dblOutput)
        ht.Add("@Tax5", dblOutput)
        ht.Add("@Tax6", dblOutput)
        ht.Add("@Tax7", dblOutput)
        ht.Add("@Tax8", dblOutput)

        ht.Add("@Tax1_Pro", dblOutput)
        ht.Add("@Tax2_Pro", dblOutput)
        ht.Add("@Tax3_Pro", dblOutput)
        ht.Add("@Tax4_Pro", dblOutput)
        ht.Add("@Tax5_Pro", dblOutput)
        ht.Add("@Tax6_Pro", dblOutput)
        ht.Add("@Tax7_Pro", dblOutput)
        ht.Add("@Tax8_Pro", dblOutput)

        ht.Add("@Tax1_Rec", dblOutput)
        ht.Add("@Tax2_Rec", dblOutput)
        ht.Add("@Tax3_Rec", dblOutput)
        ht.Add("@Tax4_Rec", dblOutput)
        ht.Add("@Tax5_Rec", dblOutput)
        ht.Add("@Tax6_Rec", dblOutput)
        ht.Add("@Tax7_Rec", dblOutput)
        ht.Add("@Tax8_Rec", dblOutput)

        ht.Add("@Tax1Basis", dblOutput)
        ht.Add("@Tax2Basis", dblOutput)
        ht.Add("@Tax3Basis", dblOutput)
        ht.Add("@Tax4Basis", dblOutput)
        ht.Add("@Tax5Basis", dblOutput)
        ht.Add("@Tax6Basis", dblOutput)
        ht.Add("@Tax7Basis", dblOutput)
        ht.Add("@Tax8Basis", dblOutput)


        ' These 32 names mark which dictionary entries are outputs. Each one must match a key
        ' added above, or there is no slot to read back.
        htOutputParameters.Add("@Tax1")
        htOutputParameters.Add("@Tax2")
        htOutputParameters.Add("@Tax3")
        htOutputParameters.Add("@Tax4")
        htOutputParameters.Add("@Tax5")
        htOutputParameters.Add("@Tax6")
        htOutputParameters.Add("@Tax7")
        htOutputParameters.Add("@Tax8")

        htOutputParameters.Add("@Tax1_Pro")
        htOutputParameters.Add("@Tax2_Pro")
        htOutputParameters.Add("@Tax3_Pro")
        htOutputParameters.Add("@Tax4_Pro")
        htOutputParameters.Add("@Tax5_Pro")
        htOutputParameters.Add("@Tax6_Pro")
        htOutputParameters.Add("@Tax7_Pro")
        htOutputParameters.Add("@Tax8_Pro")

        htOutputParameters.Add("@Tax1_Rec")
        htOutputParameters.Add("@Tax2_Rec")
        htOutputParameters.Add("@Tax3_Rec")
        htOutputParameters.Add("@Tax4_Rec")
        htOutputParameters.Add("@Tax5_Rec")
        htOutputParameters.Add("@Tax6_Rec")
        htOutputParameters.Add("@Tax7_Rec")
        htOutputParameters.Add("@Tax8_Rec")
        htOutputParameters.Add("@Tax1Basis")
        htOutputParameters.Add("@Tax2Basis")
        htOutputParameters.Add("@Tax3Basis")
        htOutputParameters.Add("@Tax4Basis")
        htOutputParameters.Add("@Tax5Basis")
        htOutputParameters.Add("@Tax6Basis")
        htOutputParameters.Add("@Tax7Basis")
        htOutputParameters.Add("@Tax8Basis")



        ' The integer result is discarded. The outputs are read from ht afterwards, so this relies
        ' on the helper writing the returned values into the same dictionary.
        sqlH.ExecuteStoredProcedure("HighrisePurchase" & ".." & "SP_CalculateTaxProvRec", ht, htOutputParameters)


        ' The Pro, Rec and Basis outputs are requested but dropped here. Each Object value is
        ' implicitly converted to Double, so a DBNull output makes this line throw.
        Dim TaxHead_Array As Double() = {ht.Item("@Tax1"), ht.Item("@Tax2"), ht.Item("@Tax3"), ht.Item("@Tax4"), ht.Item("@Tax5"), ht.Item("@Tax6"), ht.Item("@Tax7"), ht.Item("@Tax8")}
        Results = TaxHead_Array

        Return Results

    End Function

    ''' <summary>
    ''' Returns the first table of the scheme lookup, and throws if the DataSet has no tables.
    ''' </summary>
    Public Function GetTaxSchemeIdWise(ByVal TaxSchemeId As Integer) As DataTable
        Dim sqlH As New SQLHelper
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@TaxSchemeId", TaxSchemeId)
        dtResults = sqlH.GetMultipleResultSets("HighrisePurchase" & ".." & "SP_Web_GetTaxSchemeIdWise", ht, Nothing).Tables(0)

        Return dtResults
    End Function

    ''' <summary>
    ''' Reads the first cell of the first row. No rows raises IndexOutOfRangeException, and a DBNull
    ''' cell makes Convert.ToInt32 throw InvalidCastException.
    ''' </summary>
    Public Function GetTaxSchemeCount(ByVal GUID As Integer) As Integer
        Dim sqlH As New SQLHelper
        Dim dtResults As New DataTable

        Dim ht As New Dictionary(Of String, Object)
        ht.Add("@GUID", GUID)
        dtResults = sqlH.GetMultipleResultSets("HighrisePurchase" & ".." & "SP_Web_GetTaxSchemeCount", ht, Nothing).Tables(0)
        Return Convert.ToInt32(dtResults.Rows(0)(0))
    End Function

    Public Function GetTaxCalculationsDetails(ByVal taxSchemeid As Integer, ByVal BasAmt0 As Double) As List(Of Ratemaster)
        Dim dblOutput As Double
        Dim sqlH As New SQLHelper

        Dim Results As List(Of Ratemaster)

        Dim ht As New Dictionary(Of String, Object)
        Dim htOutputParameters1 As List(Of String) = New List(Of String)()
        Dim htOutputParameters2 As List(Of Integer) = New List(Of Integer)()

        ht.Add("@Tax_Scheme_Id", taxSchemeid)
        ht.Add("@BasicAmt0", BasAmt0)
        ht.Add("@BasicAmt1", 0.0)
        ht.Add("@BasicAmt2", 0.0)
        ht.Add("@BasicAmt3", 0.0)
        ht.Add("@BasicAmt4", 0.0)
        ht.Add("@BasicAmt5", 0.0)
        ht.Add("@BasicAmt6", 0.0)
        ht.Add("@BasicAmt7", 0.0)
        ht.Add("@BasicAmt8", 0.0)

        ht.Add("@Tax1", dblOutput)
        ht.Add("@Tax2", dblOutput)
        ht.Add("@Tax3", dblOutput)
        ht.Add("@Tax4", dblOutput)
        ht.Add("@Tax5", dblOutput)
        ht.Add("@Tax6", dblOutput)
        ht.Add("@Tax7", dblOutput)
        ht.Add("@Tax8", dblOutput)

        ht.Add("@Tax1_Pro", dblOutput)
        ht.Add("@Tax2_Pro", dblOutput)
        ht.Add("@Tax3_Pro", dblOutput)
        ht.Add("@Tax4_Pro", dblOutput)
        ht.Add("@Tax5_Pro", dblOutput)
        ht.Add("@Tax6_Pro", dblOutput)
        ht.Add("@Tax7_Pro", dblOutput)
        ht.Add("@Tax8_Pro", dblOutput)

        ht.Add("@Tax1_Rec", dblOutput)
        ht.Add("@Tax2_Rec", dblOutput)
        ht.Add("@Tax3_Rec", dblOutput)
        ht.Add("@Tax4_Rec", dblOutput)
        ht.Add("@Tax5_Rec", dblOutput)
        ht.Add("@Tax6_Rec", dblOutput)
        ht.Add("@Tax7_Rec", dblOutput)
        ht.Add("@Tax8_Rec", dblOutput)

        ' These are seeded with String values rather than dblOutput, so these slots carry a string
        ' type instead of Double.
        ht.Add("@TaxHead_1", "")
        ht.Add("@TaxHead_2", "")
        ht.Add("@TaxHead_3", "")
        ht.Add("@TaxHead_4", "")
        ht.Add("@TaxHead_5", "")
        ht.Add("@TaxHead_6", "")
        ht.Add("@TaxHead_7", "")
        ht.Add("@TaxHead_8", "")

        ht.Add("@Tax1Basis", dblOutput)
        ht.Add("@Tax2Basis", dblOutput)
        ht.Add("@Tax3Basis", dblOutput)
        ht.Add("@Tax4Basis", dblOutput)
        ht.Add("@Tax5Basis", dblOutput)
        ht.Add("@Tax6Basis", dblOutput)
        ht.Add("@Tax7Basis", dblOutput)
        ht.Add("@Tax8Basis", dblOutput)


        ' Forty names in five groups of eight: Tax, Tax_Pro, Tax_Rec, TaxHead and Basis.
        htOutputParameters1.Add("@Tax1")
        htOutputParameters1.Add("@Tax2")
        htOutputParameters1.Add("@Tax3")
        htOutputParameters1.Add("@Tax4")
        htOutputParameters1.Add("@Tax5")
        htOutputParameters1.Add("@Tax6")
        htOutputParameters1.Add("@Tax7")
        htOutputParameters1.Add("@Tax8")

        htOutputParameters1.Add("@Tax1_Pro")
        htOutputParameters1.Add("@Tax2_Pro")
        htOutputParameters1.Add("@Tax3_Pro")
        htOutputParameters1.Add("@Tax4_Pro")
        htOutputParameters1.Add("@Tax5_Pro")
        htOutputParameters1.Add("@Tax6_Pro")
        htOutputParameters1.Add("@Tax7_Pro")
        htOutputParameters1.Add("@Tax8_Pro")

        htOutputParameters1.Add("@Tax1_Rec")
        htOutputParameters1.Add("@Tax2_Rec")
        htOutputParameters1.Add("@Tax3_Rec")
        htOutputParameters1.Add("@Tax4_Rec")
        htOutputParameters1.Add("@Tax5_Rec")
        htOutputParameters1.Add("@Tax6_Rec")
        htOutputParameters1.Add("@Tax7_Rec")
        htOutputParameters1.Add("@Tax8_Rec")

        htOutputParameters1.Add("@TaxHead_1")
        htOutputParameters1.Add("@TaxHead_2")
        htOutputParameters1.Add("@TaxHead_3")
        htOutputParameters1.Add("@TaxHead_4")
        htOutputParameters1.Add("@TaxHead_5")
        htOutputParameters1.Add("@TaxHead_6")
        htOutputParameters1.Add("@TaxHead_7")
        htOutputParameters1.Add("@TaxHead_8")

        htOutputParameters1.Add("@Tax1Basis")
        htOutputParameters1.Add("@Tax2Basis")
        htOutputParameters1.Add("@Tax3Basis")
        htOutputParameters1.Add("@Tax4Basis")
        htOutputParameters1.Add("@Tax5Basis")
        htOutputParameters1.Add("@Tax6Basis")
        htOutputParameters1.Add("@Tax7Basis")
        htOutputParameters1.Add("@Tax8Basis")

        ' Passed alongside the name list: 24 entries of 5000 followed by 8 entries of 50, giving
        ' 32 values against 40 names. Keep both lists in step when reordering or adding outputs.
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(5000)
        htOutputParameters2.Add(50)
        htOutputParameters2.Add(50)
        htOutputParameters2.Add(50)
        htOutputParameters2.Add(50)
        htOutputParameters2.Add(50)
        htOutputParameters2.Add(50)
        htOutputParameters2.Add(50)
        htOutputParameters2.Add(50)


        ' Uses the four-argument overload so the integer list travels with the names. As above,
        ' its return value is ignored.
        sqlH.ExecuteStoredProcedure("HighrisePurchase" & ".." & "SP_CalculateTaxProvRec", ht, htOutputParameters1, htOutputParameters2)

        ' The list always holds exactly one element, so callers index item 0.
        Results = New List(Of Ratemaster)
        Dim obj As Ratemaster = New Ratemaster()
        ' Each CType converts the value read back from ht. A DBNull output would throw here, and a
        ' missing key throws KeyNotFoundException.
        obj.Tax_1 = CType(ht.Item("@Tax1"), Double)
        obj.Tax_2 = CType(ht.Item("@Tax2"), Double)
        obj.Tax_3 = CType(ht.Item("@Tax3"), Double)
        obj.Tax_4 = CType(ht.Item("@Tax4"), Double)
        obj.Tax_5 = CType(ht.Item("@Tax5"), Double)
        obj.Tax_6 = CType(ht.Item("@Tax6"), Double)
        obj.Tax_7 = CType(ht.Item("@Tax7"), Double)
        obj.Tax_8 = CType(ht.Item("@Tax8"), Double)
        obj.Tax1_Pro = CType(ht.Item("@Tax1_Pro"), Double)
        obj.Tax2_Pro = CType(ht.Item("@Tax2_Pro"), Double)
        obj.Tax3_Pro = CType(ht.Item("@Tax3_Pro"), Double)
        obj.Tax4_Pro = CType(ht.Item("@Tax4_Pro"), Double)
        obj.Tax5_Pro = CType(ht.Item("@Tax5_Pro"), Double)
        obj.Tax6_Pro = CType(ht.Item("@Tax6_Pro"), Double)
        obj.Tax7_Pro = CType(ht.Item("@Tax7_Pro"), Double)
        obj.Tax8_Pro = CType(ht.Item("@Tax8_Pro"), Double)
        obj.Tax1_Rec = CType(ht.Item("@Tax1_Rec"), Double)
        obj.Tax2_Rec = CType(ht.Item("@Tax2_Rec"), Double)
        obj.Tax3_Rec = CType(ht.Item("@Tax3_Rec"), Double)
        obj.Tax4_Rec = CType(ht.Item("@Tax4_Rec"), Double)
        obj.Tax5_Rec = CType(ht.Item("@Tax5_Rec"), Double)
        obj.Tax6_Rec = CType(ht.Item("@Tax6_Rec"), Double)
        obj.Tax7_Rec = CType(ht.Item("@Tax7_Rec"), Double)
        obj.Tax8_Rec = CType(ht.Item("@Tax8_Rec"), Double)
        obj.TaxHead_1 = CType(ht.Item("@TaxHead_1"), String)
        obj.TaxHead_2 = CType(ht.Item("@TaxHead_2"), String)
        obj.TaxHead_3 = CType(ht.Item("@TaxHead_3"), String)
        obj.TaxHead_4 = CType(ht.Item("@TaxHead_4"), String)
        obj.TaxHead_5 = CType(ht.Item("@TaxHead_5"), String)
        obj.TaxHead_6 = CType(ht.Item("@TaxHead_6"), String)
        obj.TaxHead_7 = CType(ht.Item("@TaxHead_7"), String)
        obj.TaxHead_8 = CType(ht.Item("@TaxHead_8"), String)
        obj.Tax1Basis = CType(ht.Item("@Tax1Basis"), Double)
        obj.Tax2Basis = CType(ht.Item("@Tax2Basis"), Double)
        obj.Tax3Basis = CType(ht.Item("@Tax3Basis"), Double)
        obj.Tax4Basis = CType(ht.Item("@Tax4Basis"), Double)
        obj.Tax5Basis = CType(ht.Item("@Tax5Basis"), Double)
        obj.Tax6Basis = CType(ht.Item("@Tax6Basis"), Double)
        obj.Tax7Basis = CType(ht.Item("@Tax7Basis"), Double)
        obj.Tax8Basis = CType(ht.Item("@Tax8Basis"), Double)

        Results.Add(obj)

        Return Results

    End Function

End Class
