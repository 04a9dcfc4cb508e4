' Stands in for CrystalDecisions.CrystalReports.Engine.ReportDocument. It reads no report file and queries no
' database: it keeps what the code hands it (the report file name, parameter values, formula fields, the record
' selection formula and the data source tables) and writes exactly that out as a simple HTML listing, in the
' viewer and in exports. An export "to PDF" writes that same HTML listing to the named file.
Imports System.IO
Imports System.Text
Imports System.Web
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable

        Private ReadOnly _parameterValues As New List(Of KeyValuePair(Of String, Object))
        Private _dataSource As New DataSet

        Public ReadOnly Property FileName As String
        Public Property RecordSelectionFormula As String = ""
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ExportOptions As New ExportOptions

        Public ReadOnly Property HasRecords As Boolean
            Get
                Return _dataSource.Tables.Cast(Of DataTable)().Any(Function(t) t.Rows.Count > 0)
            End Get
        End Property

        Public Sub Load(ByVal filename As String)
            _FileName = filename
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            _dataSource = dataSet
            Database.Tables.Clear()
            For Each table As DataTable In dataSet.Tables
                Database.Tables.Add(New Table(table.TableName))
            Next
        End Sub

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            Dim ds As New DataSet
            ds.Tables.Add(dataTable.Copy())
            SetDataSource(ds)
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            _parameterValues.Add(New KeyValuePair(Of String, Object)(name, val))
        End Sub

        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            File.WriteAllText(fileName, "<html><body>" & ToHtml(Nothing) & "</body></html>")
        End Sub

        ' Exports to the DiskFileDestinationOptions file that ExportOptions names.
        Public Sub Export()
            ExportToDisk(ExportOptions.ExportFormatType, DirectCast(ExportOptions.DestinationOptions, DiskFileDestinationOptions).DiskFileName)
        End Sub

        ' Nothing is cached or held open, so these have nothing to do.
        Public Sub Refresh()
        End Sub

        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' The listing: file name, parameters (those set here, then the viewer's), formula fields, the selection
        ' formula and the rows of each data source table, all HTML-encoded.
        Friend Function ToHtml(ByVal viewerParameters As ParameterFields) As String
            Dim sb As New StringBuilder
            sb.Append("<div class=""report""><p>Report: ").Append(HttpUtility.HtmlEncode(Path.GetFileName(If(FileName, "")))).Append("</p>")
            Dim lines As New List(Of String)
            For Each p As KeyValuePair(Of String, Object) In _parameterValues
                lines.Add(p.Key & " = " & Convert.ToString(p.Value))
            Next
            If viewerParameters IsNot Nothing Then
                For Each field As ParameterField In viewerParameters
                    lines.Add(field.ParameterFieldName & " = " & String.Join(", ", field.CurrentValues.Select(Function(v) Convert.ToString(v.Value))))
                Next
            End If
            For Each formula As FormulaFieldDefinition In DataDefinition.FormulaFields
                lines.Add(formula.Name & " = " & formula.Text)
            Next
            If Not String.IsNullOrEmpty(RecordSelectionFormula) Then lines.Add("Selection: " & RecordSelectionFormula)
            For Each line As String In lines
                sb.Append("<p>").Append(HttpUtility.HtmlEncode(line)).Append("</p>")
            Next
            For Each table As DataTable In _dataSource.Tables
                sb.Append("<table border=""1""><caption>").Append(HttpUtility.HtmlEncode(table.TableName)).Append("</caption><tr>")
                For Each column As DataColumn In table.Columns
                    sb.Append("<th>").Append(HttpUtility.HtmlEncode(column.ColumnName)).Append("</th>")
                Next
                sb.Append("</tr>")
                For Each row As DataRow In table.Rows
                    sb.Append("<tr>")
                    For Each value As Object In row.ItemArray
                        sb.Append("<td>").Append(HttpUtility.HtmlEncode(Convert.ToString(value))).Append("</td>")
                    Next
                    sb.Append("</tr>")
                Next
                sb.Append("</table>")
            Next
            Return sb.Append("</div>").ToString()
        End Function
    End Class

End Namespace
