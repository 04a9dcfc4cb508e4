' Fetches report menu data for the contracting screens. ReportGroup_Get lists report groups for a
' module and organization, and Report_Master_Get lists the reports in one group. Each makes a
' single stored-procedure call and returns one table.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Public Class ContractingReportDL
    ''' <summary>
    ''' OrganizationById is sent as a string and Module_Id as an integer; both are passed to the
    ''' procedure unchanged.
    ''' </summary>
    Public Function ReportGroup_Get(ByVal Module_Id As Integer, ByVal OrganizationById As String) As DataTable
        Dim strProcName As String = "Sp_Web_ReportGroup_Get"
        Dim objDataTable As New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@Module_Id ", Module_Id)
        prams.Add("@OrganizationById ", OrganizationById)
        objDataTable = objSqlHelper.GetSingleTableResultSet(strProcName, prams, Nothing)
        Return objDataTable
    End Function

    Public Function Report_Master_Get(ByVal Group_Id As Integer) As DataTable
        Dim strProcName As String = "Sp_Web_Report_Master_Get"
        Dim objDataTable As New DataTable
        Dim objSqlHelper As New SQLHelper
        Dim prams As New Dictionary(Of String, Object)
        prams.Add("@Group_Id ", Group_Id)
        objDataTable = objSqlHelper.GetSingleTableResultSet(strProcName, prams, Nothing)
        Return objDataTable
    End Function
End Class
