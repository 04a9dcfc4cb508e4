' Wraps stored procedures for libraries, projects, materials, store types and labour lead times.
' Every method builds its own SQLHelper and a parameter dictionary keyed by procedure parameter
' names, makes one call, and hands back a table, data set, string or integer, so no state is
' shared between calls. Reads fetch lists and counts by library, project list and GUID. Writes
' save a lead-time record, and add or remove report rows tagged with a user name and computer
' name.
Imports HEntityFramework

''' <summary>
''' Data access for labour lead times per project. Names built as Catalog.Purchase &amp; "..Name"
''' are three-part names. The procedure resolves in that database under its default schema.
''' </summary>
Public Class LabourControlDL
    ''' <summary>
    ''' There is no empty-table fallback here. The first result set is returned as it comes.
    ''' </summary>
    Public Function GetMaterialListLibraryWise(ByVal intLibraryNo As Integer, ByVal intTypeNo As Integer) As DataTable
        Dim SQLObj As New SQLHelper
        Dim strSP As String = "SP_Web_GetMaterialList_Library_Wise"
        Dim Params As New Dictionary(Of String, Object)
        ' The library and type numbers are passed unchanged. The procedure name here has no
        ' catalog prefix, unlike the ones built from Catalog.Purchase.
        Params.Add("@Lib_No", intLibraryNo)
        Params.Add("@Type_No", intTypeNo)
        Dim ds As DataSet = SQLObj.GetMultipleResultSets(strSP, Params, Nothing)
        Return ds.Tables(0)
    End Function

    Public Function GetLabourControl(ByVal intMaterialNo As Integer, ByVal strProjectList As String, ByVal intpageindex As Integer, ByVal intpagesize As Integer, ByVal GUID As Integer) As DataSet
        Dim SQLObj As New SQLHelper, dt As DataTable
        Dim strSP As String = "SP_Web_GetLabourControl"
        Dim Params As New Dictionary(Of String, Object)
        ' The argument named for a material number is what fills @Labour_No.
        Params.Add("@Labour_No", intMaterialNo)
        Params.Add("@ProjNoList", strProjectList)
        Params.Add("@GUID", GUID)
        ' The whole result set is fetched first. Paging is then applied to that table in memory,
        ' so each page request runs the full procedure again.
        dt = SQLObj.GetSingleTableResultSet(strSP, Params, Nothing)
        ' FilterDataPageWise gets the full table plus the caller's page index and size, and its
        ' DataSet is returned as is.
        Return SQLObj.FilterDataPageWise(dt, intpageindex, intpagesize)
    End Function
    ''' <summary>
    ''' All fields go to one procedure. Edit_Date is taken from the caller, not set here.
    ''' </summary>
    Public Function InsertUpdate_LabourControl(ByVal LabourControl As LabourControl) As Integer
        Dim strsp As String = "SP_Web_LabourControl_InsertUpdate"
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)

        ' The field names differ from the parameter names (LabourNo to @Labour_No, User_Name to
        ' @UserName, Comp_Name to @CompName), so a renamed property or parameter must be matched
        ' by hand on both sides.
        Params.Add("@Labour_No", LabourControl.LabourNo)
        Params.Add("@Proj_No", LabourControl.ProjNo)
        Params.Add("@Mode", LabourControl.Mode)
        Params.Add("@Lead_Time", LabourControl.Lead_Time)
        Params.Add("@WO_LeadTime", LabourControl.WO_LeadTime)
        Params.Add("@UserName", LabourControl.User_Name)
        Params.Add("@CompName", LabourControl.Comp_Name)
        Params.Add("@Edit_Date", LabourControl.Edit_Date)
        Params.Add("@Rate", LabourControl.Rate)
        ' The caller gets whatever integer ExecuteStoredProcedure gives back.
        Return SQLObj.ExecuteStoredProcedure(strsp, Params, Nothing)
    End Function
    Public Function GetStoreType() As DataSet
        Dim SQLObj As New SQLHelper
        Dim strsp As String = "sp_web_get_storetype"
        ' Nothing is passed for the parameters, and every result set the procedure returns is
        ' handed back, not just the first.
        Return SQLObj.GetMultipleResultSets(strsp, Nothing, Nothing)
    End Function
    Public Function GetProjectNameFromProjectNo(ByVal ProjectNo As Integer, ByVal GUID As Integer) As String
        Dim SQLObj As New SQLHelper
        Dim strSP As String = "..SP_Web_GetProjectNameFromNo"
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@ProjectNo", ProjectNo)
        ' The name becomes Catalog.Purchase followed by "..SP_Web_GetProjectNameFromNo". The
        ' single value returned is then converted with CStr.
        Dim result As String = CStr(SQLObj.GetSingleResult(CStr(Catalog.Purchase & strSP), Params, Nothing))

        Return result
    End Function
    Public Function GetLibraryList(ByVal GUID As Integer) As DataTable
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Params.Add("@GUID", GUID)
        ' Only the first table of the result is kept, at the return below.
        Dim ds As DataSet = SQLObj.GetMultipleResultSets(CStr(Catalog.Purchase & "..SP_Web_GetLibraryList"), Params, Nothing)

        Return ds.Tables(0)
    End Function
    Public Function GetProjectistLibraryWise(ByVal RoleId As String, ByVal intLibNo As Integer, ByVal GUID As Integer, ByVal UserId As String) As DataTable
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Params.Add("@lib_no", intLibNo)
        ' @Role_ID is always sent as an empty string, whatever RoleId holds.
        Params.Add("@Role_ID", "")
        Params.Add("@GUID", GUID)
        Params.Add("@UserId", UserId)
        ' The parameters match those in GetProjectistLibraryWiseCount, so a count and its list are
        ' worked out from the same inputs.
        Dim ds As DataSet = SQLObj.GetMultipleResultSets(CStr(Catalog.Purchase & "..SP_Web_GetProjectList_LibraryWise"), Params, Nothing)


        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Same procedure and parameters as GetLabourControl, but the whole table is returned without
    ''' paging.
    ''' </summary>
    Public Function GetRPTLabourControl(ByVal intMaterialNo As Integer, ByVal strProjectList As String, ByVal GUID As Integer) As DataTable
        Dim SQLObj As New SQLHelper, dt As DataTable
        Dim strSP As String = "SP_Web_GetLabourControl"
        Dim Params As New Dictionary(Of String, Object)
        Params.Add("@Labour_No", intMaterialNo)
        Params.Add("@ProjNoList", strProjectList)
        Params.Add("@GUID", GUID)
        dt = SQLObj.GetSingleTableResultSet(strSP, Params, Nothing)
        Return dt
    End Function
    Public Function DeleteRPTLabourControl(ByVal User_Name As String, ByVal Comp_Name As String) As Integer
        Dim strsp As String = "SP_Web_Delete_Labour"
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@User_Name", User_Name)
        Params.Add("@Comp_Name", Comp_Name)
        Return SQLObj.ExecuteStoredProcedure(strsp, Params, Nothing)
    End Function

    ''' <summary>
    ''' Each call adds one report row, with the project and labour names passed next to their
    ''' numbers.
    ''' </summary>
    Public Function InsertRPTLabourControl(ByVal projNo As Integer, ByVal ProjNm As String, ByVal Labour_NO As Integer, ByVal Labour_Name As String, ByVal LEADTIME As Integer, ByVal POLeadTime As Integer, ByVal GetUsrName As String, ByVal GetCompName As String, ByVal GUID As Integer) As Integer
        Dim strsp As String = "SP_Web_Insert_RptLabourDetails"
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)

        Params.Add("@projNo", projNo)
        Params.Add("@ProjNm", ProjNm)
        Params.Add("@Labour_NO", Labour_NO)
        Params.Add("@Labour_Name", Labour_Name)
        Params.Add("@LEADTIME", LEADTIME)
        Params.Add("@POLeadTime", POLeadTime)
        Params.Add("@GetUsrName", GetUsrName)
        Params.Add("@GetCompName", GetCompName)
        Params.Add("@GUID", GUID)
        Return SQLObj.ExecuteStoredProcedure(strsp, Params, Nothing)
    End Function

    ''' <summary>
    ''' The count is read from the first cell of the first row of the first table and converted with
    ''' Convert.ToInt32.
    ''' </summary>
    Public Function GetProjectistLibraryWiseCount(ByVal RoleId As String, ByVal intLibNo As Integer, ByVal GUID As Integer, ByVal UserId As String) As Integer
        Dim SQLObj As New SQLHelper
        Dim Params As New Dictionary(Of String, Object)
        Params.Add("@lib_no", intLibNo)
        ' The parameter set must stay the same as in GetProjectistLibraryWise, or the count will
        ' stop matching the list.
        Params.Add("@Role_ID", "")
        Params.Add("@GUID", GUID)
        Params.Add("@UserId", UserId)
        Dim dt As DataTable = SQLObj.GetMultipleResultSets(CStr(Catalog.Purchase & "..SP_Web_GetProjectList_LibraryWiseCount"), Params, Nothing).Tables(0)
        ' An empty first table makes Rows(0) throw, and a DBNull first cell makes Convert.ToInt32
        ' throw. So a library with no projects gives a count only if the procedure returns a row
        ' holding 0.
        Return Convert.ToInt32(dt.Rows(0)(0))
    End Function

End Class
