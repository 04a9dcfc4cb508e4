' Stands in for the web-service client proxy ReportExportService.ReportExportService of the suite's
' report server (not shipped). It cannot render the .rpt: it writes the report request it is handed
' (report, record selection, step, GUID, module) as text to the given path.
Imports System.IO

Namespace ReportExportService

    Public Class ReportExportService

        ''' <summary>"Success", or the error's message.</summary>
        Public Function ExportReportToPDF(ByVal FilePath As String, ByVal ReportName As String, ByVal SelectionFormula As String, ByVal StepName As String, ByVal GUID As Integer, ByVal ModuleId As Integer) As String
            Try
                File.WriteAllLines(FilePath, {"Report: " & ReportName, "RecordSelectionFormula: " & SelectionFormula, "Step: " & StepName, "GUID: " & GUID, "Module: " & ModuleId})
                Return "Success"
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Public Function ExportReportToPDFWithService(ByVal FilePath As String, ByVal ReportName As String, ByVal SelectionFormula As String, ByVal StepName As String, ByVal GUID As Integer, ByVal ModuleId As Integer) As String
            Return ExportReportToPDF(FilePath, ReportName, SelectionFormula, StepName, GUID, ModuleId)
        End Function

    End Class

End Namespace
