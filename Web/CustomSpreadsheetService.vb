Imports System.IO
Imports OfficeOpenXml

''' <summary>
''' Writes one page of an Excel export to Temp/&lt;strFileName&gt;.xlsx under the site, with EPPlus. The
''' DataSet has the shape of the SP_Cont_ExpRpt_* procedures: Tables(0) row 0 holds Total_Pages,
''' ReportFileName and LogoFilePath, Tables(1) the report's heading lines and Tables(2) the rows. The
''' sheet shows the logo (when that file exists), then each heading line, then the rows under
''' their column names. The ArrayList returned holds True or False at 0, the file name inside Temp/
''' at 1 and the error text at 2.
''' </summary>
Public Class CustomSpreadsheetService

    Public Shared Function CreateExcelDocument(ByVal dsExport As DataSet, ByVal strFileName As String, ByVal strLogoFilePath As String) As ArrayList
        Dim arrResult As New ArrayList From {False, String.Empty, String.Empty}
        Try
            Dim strName As String = strFileName & ".xlsx"
            Dim strFolder As String = HttpContext.Current.Server.MapPath("~/Temp")
            Directory.CreateDirectory(strFolder)
            Using objPackage As New ExcelPackage(New FileInfo(Path.Combine(strFolder, strName)))
                Dim objSheet As ExcelWorksheet = objPackage.Workbook.Worksheets.Add("Sheet1")
                Dim intRow As Integer = 1
                If Not String.IsNullOrEmpty(strLogoFilePath) AndAlso File.Exists(strLogoFilePath) Then
                    objSheet.Drawings.AddPicture("Logo", New FileInfo(strLogoFilePath))
                    intRow = 6
                End If
                For Each objHeading As DataRow In dsExport.Tables(1).Rows
                    For intCol As Integer = 0 To objHeading.ItemArray.Length - 1
                        objSheet.Cells(intRow, intCol + 1).Value = objHeading(intCol)
                    Next
                    intRow += 1
                Next
                Dim dtRows As DataTable = dsExport.Tables(2)
                objSheet.Cells(intRow, 1).LoadFromDataTable(dtRows, True)
                For Each objColumn As DataColumn In dtRows.Columns
                    If objColumn.DataType Is GetType(DateTime) Then
                        objSheet.Column(objColumn.Ordinal + 1).Style.Numberformat.Format = "dd/MM/yyyy"
                    End If
                Next
                objPackage.Save()
            End Using
            arrResult(0) = True
            arrResult(1) = strName
        Catch ex As Exception
            arrResult(2) = ex.Message
        End Try
        Return arrResult
    End Function

End Class
