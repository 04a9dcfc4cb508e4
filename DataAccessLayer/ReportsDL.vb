' Runs reporting and RA bill summary stored procedures and returns their results with no further
' processing, apart from paging in GetRABillSummery. Each method creates its own SQLHelper and a
' dictionary keyed by the procedure's parameter names, then makes a single helper call, so no
' state carries over between calls and they can be made in any order. A name prefixed with a
' Catalog member has the form database..procedure, which SQL Server resolves in that database
' under the default schema. A bare name resolves in whatever database the helper's connection is
' using.
Imports System.Web
Public Class ReportsDL

    ''' <summary>
    ''' Runs in the Engineering catalog rather than the connection's default database, so the
    ''' procedure must exist there.
    ''' </summary>
    Public Function GetCategoryListLibWise(ByVal LibNo As Integer) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@Lib_no", LibNo)
        Return sqlH.GetSingleTableResultSet(Catalog.Engineering & "..SP_Web_GetCategoryList_LibraryWise", arrParams)
    End Function
    Public Function GetWORevisionValue(ByVal WONo As Integer) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@WONo", WONo)
        Return sqlH.GetSingleTableResultSet("SP_Web_GetWORevisionValue", arrParams)
    End Function
    Public Function GetWOOriginalValue(ByVal WONo As Integer) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@WONo", WONo)
        Return sqlH.GetSingleTableResultSet("SP_Web_GetWOOriginalValue", arrParams)
    End Function
    Public Function GetMWCBills(ByVal WONo As Integer) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@WONO", WONo)
        Return sqlH.GetSingleTableResultSet("SP_web_GetMWCBills", arrParams)
    End Function
    ''' <summary>
    ''' Sends an empty parameter dictionary, so the procedure is called with no arguments.
    ''' </summary>
    Public Function GetAllSuppliers() As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()

        Return sqlH.GetSingleTableResultSet(Catalog.Purchase & "..SP_Web_GetAllSuppliers", arrParams)
    End Function
    Public Function GetVoucherAmount(ByVal SuppNo As integer) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@SuppId", SuppNo)
        Return sqlH.GetSingleTableResultSet("SP_Web_GetVoucherAmount", arrParams)
    End Function

    ''' <summary>
    ''' No return type is declared, so the result of ExecuteStoredProcedure comes back as Object,
    ''' and callers must cast it to whatever they expect.
    ''' </summary>
    Public Function WPCReport(ByVal Projno As Integer, ByVal WO_NO As Integer, ByVal raBill_Id As Integer, ByVal UserName As String, ByVal CompName As String)

        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@Projno", Projno)
        arrParams.Add("@WO_NO", WO_NO)
        arrParams.Add("@raBill_Id", raBill_Id)
        arrParams.Add("@UserName", UserName)
        arrParams.Add("@CompName", CompName)

        Return sqlH.ExecuteStoredProcedure("Sp_RptWPCReport", arrParams)

    End Function
    Public Function GetAllContractors(ByVal GUID As Integer) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@GUID", GUID)

        Return sqlH.GetSingleTableResultSet("SP_Web_GetContractors", arrParams)
    End Function
    ''' <summary>
    ''' RoleId and UserId are strings, while GUID is an integer. All three go to the Purchase
    ''' catalog's project list procedure.
    ''' </summary>
    Public Function GetProjectList(ByVal RoleId As String, ByVal GUID As Integer, ByVal UserId As String) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        arrParams.Add("@RoleId", RoleId)
        arrParams.Add("@GUID", GUID)
        arrParams.Add("@UserId", UserId)
        Return sqlH.GetSingleTableResultSet(Catalog.Purchase & "..SP_Web_GetProjectList", arrParams)
    End Function
    ''' <summary>
    ''' arrList is read by position, so callers must fill all ten slots in exactly the order
    ''' FromDate, ToDate, ContractorNo, ProjectNo, ExecuteBy, Status, WO_No, RABillNo, SummId,
    ''' BrowseType. A list with fewer than ten items throws ArgumentOutOfRangeException before
    ''' anything is sent to the database.
    ''' </summary>
    Public Function GetRABillSummery(arrList As ArrayList, intCurrentPageIndex As Integer, intPageSize As Integer) As DataSet
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()
        arrParams.Add("@FromDate", arrList(0))
        arrParams.Add("@ToDate", arrList(1))
        arrParams.Add("@ContractorNo", arrList(2))
        arrParams.Add("@ProjectNo", arrList(3))
        arrParams.Add("@ExecuteBy", arrList(4))
        arrParams.Add("@Status", arrList(5))
        arrParams.Add("@WO_No", arrList(6))
        arrParams.Add("@RABillNo", arrList(7))
        arrParams.Add("@SummId", arrList(8))
        arrParams.Add("@BrowseType", arrList(9))

        ' Only the first result set is kept. If the procedure returns no tables, Tables(0) throws
        ' IndexOutOfRangeException.
        dt = sqlH.GetMultipleResultSets("SP_Web_GetRABillSummery", arrParams).Tables(0)
        ' Paging happens in memory on the full table the procedure returned, using the caller's
        ' page index and page size.
        Return sqlH.FilterDataPageWise(dt, intCurrentPageIndex, intPageSize)
    End Function
    ''' <summary>
    ''' The date range is the only filter; both DateTime values are passed as they are, including
    ''' any time part.
    ''' </summary>
    Public Function GetSummeryId(ByVal FromDate As Date, ByVal ToDate As Date) As DataTable
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()

        arrParams.Add("@FromDate", FromDate)
        arrParams.Add("@ToDate", ToDate)
        Return sqlH.GetSingleTableResultSet("SP_Web_GetSummId", arrParams)
    End Function
    Public Function GetMaxSummId() As Integer
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()

        arrParams.Add("@Summ_Id", 0)

        Dim outValues As New List(Of String)()
        outValues.Add("@Summ_Id")


        sqlH.ExecuteStoredProcedure("SP_ra_Bill_Summary_GetId", arrParams, outValues)
        ' The value is read back from the same dictionary entry after the call. If nothing was
        ' written back, the seeded 0 is returned, and a non-integer value is converted implicitly
        ' to the Integer return type.
        Return arrParams("@Summ_Id")
    End Function
    ''' <summary>
    ''' Saves one bill under a summary id. The Integer returned is whatever ExecuteStoredProcedure
    ''' yields for the insert procedure.
    ''' </summary>
    Public Function SaveRABillSummery(Summ_Id As Integer, Bill_id As Integer, Summ_Date As Date, UserName As String, CompName As String, Remark As String, Status As Integer) As Integer
        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()
        arrParams.Add("@Summ_Id", Summ_Id)
        arrParams.Add("@Bill_id", Bill_id)
        arrParams.Add("@Summ_Date", Summ_Date)
        arrParams.Add("@UserName", UserName)
        arrParams.Add("@CompName", CompName)
        arrParams.Add("@Remark", Remark)
        arrParams.Add("@Status", Status)
        Return sqlH.ExecuteStoredProcedure("Sp_ra_Bill_Summary_Insert", arrParams)
    End Function

    ''' <summary>
    ''' Uses the HighriseReports catalog. WO_No, ProjNo and Revision are passed as strings, so any
    ''' conversion is left to the procedure. PageIndex is sent so the procedure can page on the
    ''' server, and every result set comes back in the DataSet.
    ''' </summary>
    Public Function ExpRpt_LabSummWOwise(ByVal WO_No As String, ByVal ProjNo As String, ByVal Revision As String, ByVal PageIndex As Integer) As Dataset


        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()

        arrParams.Add("@WO_No", WO_No)
        arrParams.Add("@ProjNo", ProjNo)
        arrParams.Add("@Revision", Revision)
        arrParams.Add("@PageIndex", PageIndex)

        Return sqlH.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_LabSummWOwise", arrParams)

    End Function
    ''' <summary>
    ''' A single RA bill number plus a page index; the whole DataSet from the HighriseReports
    ''' procedure is returned to the caller.
    ''' </summary>
    Public Function ExpRpt_LabSummRABillwise(ByVal RA_billNo As String, ByVal PageIndex As Integer) As Dataset


        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()

        arrParams.Add("@RA_billNo", RA_billNo)
        arrParams.Add("@PageIndex", PageIndex)

        Return sqlH.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_LabSummRABillwise", arrParams)

    End Function
    Public Function ExpRpt_RABillPaySumm(ByVal FromDate As String, ByVal ToDate As String, ByVal contno As String, ByVal ProjNo As String, ByVal PageIndex As Integer) As Dataset

        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()

        arrParams.Add("@ProjNos", ProjNo)
        arrParams.Add("@ContNo", contno)
        arrParams.Add("@FromDate", Convert.ToDateTime(FromDate))
        arrParams.Add("@ToDate", Convert.ToDateTime(ToDate))
        arrParams.Add("@PageIndex", PageIndex)

        Return sqlH.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillPaySumm", arrParams)

    End Function
    ''' <summary>
    ''' Takes the same inputs and conversions as ExpRpt_RABillPaySumm; only the target procedure
    ''' differs.
    ''' </summary>
    Public Function ExpRpt_RABillPayDet(ByVal FromDate As String, ByVal ToDate As String, ByVal contno As String, ByVal ProjNo As String, ByVal PageIndex As Integer) As Dataset

        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()

        arrParams.Add("@ProjNos", ProjNo)
        arrParams.Add("@ContNo", contno)
        arrParams.Add("@FromDate", Convert.ToDateTime(FromDate))
        arrParams.Add("@ToDate", Convert.ToDateTime(ToDate))
        arrParams.Add("@PageIndex", PageIndex)

        Return sqlH.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillPayDet", arrParams)

    End Function
    ''' <summary>
    ''' Same parameter set and date parsing as the two payment reports above, sent to the
    ''' date-tracking procedure.
    ''' </summary>
    Public Function ExpRpt_RABillDateTracking(ByVal FromDate As String, ByVal ToDate As String, ByVal contno As String, ByVal ProjNo As String, ByVal PageIndex As Integer) As Dataset

        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()

        arrParams.Add("@ProjNos", ProjNo)
        arrParams.Add("@ContNo", contno)
        arrParams.Add("@FromDate", Convert.ToDateTime(FromDate))
        arrParams.Add("@ToDate", Convert.ToDateTime(ToDate))
        arrParams.Add("@PageIndex", PageIndex)

        Return sqlH.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillDateTracking", arrParams)

    End Function

    Public Function ExpRpt_RABillPayAgingDetails(ByVal FromDate As String, ByVal ToDate As String, ByVal contno As String, ByVal ProjNo As String, ByVal PageIndex As Integer) As Dataset

        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()

        arrParams.Add("@ProjNos", ProjNo)
        arrParams.Add("@ContNo", contno)
        arrParams.Add("@FromDate", Convert.ToDateTime(FromDate))
        arrParams.Add("@ToDate", Convert.ToDateTime(ToDate))
        arrParams.Add("@P1", 30)
        arrParams.Add("@P2", 60)
        arrParams.Add("@P3", 90)
        arrParams.Add("@PageIndex", PageIndex)

        Return sqlH.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillPayAgeDet", arrParams)

    End Function

    Public Function ExpRpt_RABillPayAgingSummery(ByVal FromDate As String, ByVal ToDate As String, ByVal contno As String, ByVal ProjNo As String, ByVal PageIndex As Integer) As Dataset

        Dim sqlH As New SQLHelper()
        Dim arrParams As New Dictionary(Of String, Object)()
        Dim ds As New DataSet()
        Dim dt As New DataTable()

        arrParams.Add("@ProjNos", ProjNo)
        arrParams.Add("@ContNo", contno)
        arrParams.Add("@FromDate", Convert.ToDateTime(FromDate))
        arrParams.Add("@ToDate", Convert.ToDateTime(ToDate))
        arrParams.Add("@P1", 30)
        arrParams.Add("@P2", 60)
        arrParams.Add("@P3", 90)
        arrParams.Add("@PageIndex", PageIndex)

        Return sqlH.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_RABillPayAgeSumm", arrParams)

    End Function
End Class
