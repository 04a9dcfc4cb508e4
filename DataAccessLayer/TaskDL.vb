' Wraps stored procedures in the engineering catalog that read a project's task list and, per
' task, its labour, material, equipment, QC, dependency, requisition and work-order rows. Each
' method follows one pattern: create a fresh SQLHelper, load its arguments into a dictionary keyed
' by the procedure's parameter names, run the procedure through GetMultipleResultSets and return
' only the first result table. No state is kept between calls, so the methods can be called in any
' order.
Imports System.Data.SqlClient
Public Class TaskDL

    Public Function GetTaskListFromTaskTbl(ByVal intProjectNo As Integer, Optional ByVal intParentTaskNo As Integer = 0) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@projectNo", intProjectNo)
        CommandParameter.Add("@parentTaskNo", intParentTaskNo)
        ' Prefixing Catalog.Engineering and ".." gives SQL Server's database..object form with the
        ' default schema, so the procedure resolves in that catalog whatever database the
        ' connection opened. Only Tables(0) is returned and later result sets are dropped; if the
        ' helper returns Nothing or a DataSet with no tables, this index throws instead of
        ' yielding an empty table.
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetTaskListFromTaskTbl", CommandParameter)
        Return ds.Tables(0)
    End Function

    Public Function GetLabourRequirementForTaskAndLibrary(ByVal intTaskNo As Integer, ByVal intLibraryNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@TaskNo", intTaskNo)
        CommandParameter.Add("@LibNo", intLibraryNo)
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetLabourRequirementForTaskAndLibrary", CommandParameter)
        Return ds.Tables(0)
    End Function
    Public Function GetMaterialRequirementForTaskAndLibrary(ByVal intTaskNo As Integer, ByVal intLibraryNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@TaskNo", intTaskNo)
        CommandParameter.Add("@LibNo", intLibraryNo)
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetMaterialRequirementForTaskAndLibrary", CommandParameter)
        Return ds.Tables(0)
    End Function
    ''' <summary>
    ''' Takes only a task number; there is no library or project filter, so any scoping of the
    ''' dependency rows is done by the procedure.
    ''' </summary>
    Public Function GetDependencies(ByVal intTaskNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@TaskNo", intTaskNo)

        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetDependencies", CommandParameter)
        Return ds.Tables(0)
    End Function
    Public Function GetEquipmentRequirementForTaskAndLibrary(ByVal intTaskNo As Integer, ByVal intLibraryNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@TaskNo", intTaskNo)
        CommandParameter.Add("@LibNo", intLibraryNo)

        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetEquipmentRequirementForTaskAndLibrary", CommandParameter)
        Return ds.Tables(0)
    End Function
    Public Function GetQCRequirementForTask(ByVal intTaskNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@TaskNo", intTaskNo)

        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetQCRequirementForTask", CommandParameter)
        Return ds.Tables(0)
    End Function
    Public Function GetRequisitionsForTaskAndMaterial(ByVal intTaskNo As Integer, ByVal intMaterialNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@TaskNo", intTaskNo)
        CommandParameter.Add("@MaterialNo", intMaterialNo)

        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetRequisitionsForTaskAndMaterial", CommandParameter)
        Return ds.Tables(0)
    End Function
    Public Function GetWorkOrdersForTaskAndLabour(ByVal intTaskNo As Integer, ByVal intLabourNo As Integer) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@TaskNo", intTaskNo)
        CommandParameter.Add("@LabourNo", intLabourNo)
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetWorkOrdersForTaskAndLabour", CommandParameter)
        Return ds.Tables(0)
    End Function
    Public Function GetLibraryNoForProject(ByVal intProjectNo As Object, ByVal GUID As Object) As DataTable
        Dim objSQLhelper As New SQLHelper
        Dim CommandParameter As New Dictionary(Of String, Object)
        CommandParameter.Add("@Projno", intProjectNo)
        CommandParameter.Add("@GUID", GUID)
        Dim ds As DataSet = objSQLhelper.GetMultipleResultSets(Catalog.Engineering & "..SP_Web_GetLibraryNoForProject", CommandParameter)

        Return ds.Tables(0)
    End Function
End Class
