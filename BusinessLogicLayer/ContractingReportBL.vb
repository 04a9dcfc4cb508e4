' Forwards report-page lookups to a fresh ContractingReportDL per call: groups for a module and
' organization, then the reports inside one group.
Imports DataAccessLayer

''' <summary>
''' Report groups and report lists of the reports page.
''' </summary>
Public Class ContractingReportBL

    ''' <summary>
    ''' OrganizationById is taken and passed as a String, while Module_Id stays an Integer.
    ''' </summary>
    Public Function ReportGroup_Get(ByVal Module_Id As Integer, ByVal OrganizationById As String) As DataTable
        Dim objContractingReportDL As New ContractingReportDL
        Return objContractingReportDL.ReportGroup_Get(Module_Id, OrganizationById)
    End Function

    Public Function Report_Master_Get(ByVal Group_Id As Integer) As DataTable
        Dim objContractingReportDL As New ContractingReportDL
        Return objContractingReportDL.Report_Master_Get(Group_Id)
    End Function

End Class
