' Shared helpers for web pages: splitting pipe-delimited strings, cutting a DataTable down to one
' page with a separate total-count table, and filling a DropDownList from a DataTable with a
' placeholder first item.
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls

Public Class Common

    Public Shared Function Split(ByVal str As String) As String()
        Return str.Split(New Char() {"|"c})
    End Function

    Public Shared Function FilterDataPageWise(ByVal dt As DataTable, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim dtTable As DataTable = New DataTable()
        Dim dsDataset As DataSet = New DataSet()

        ' Page index is zero-based, so index 2 with page size 10 skips 20 rows and takes rows 20
        ' to 29.
        Dim PagedDataRows = From row In dt.AsEnumerable().Skip(intCurrentPageIndex * intPageSize).Take(intPageSize).ToArray() Select row

        ' An empty page, from an index past the end or an empty source, returns a copy of the
        ' whole source table instead, because CopyToDataTable throws on an empty sequence.
        If PagedDataRows.Count() > 0 Then
            dsDataset.Tables.Add(PagedDataRows.CopyToDataTable())

            ' The second table holds one row with the source's total row count, not the page's row
            ' count, so callers can size a pager.
            dtTable.Columns.Add("RecordCount", GetType(Integer))
            dtTable.Rows.Add(dt.Rows.Count)

            dsDataset.Tables.Add(dtTable)
            dsDataset.AcceptChanges()
            Return dsDataset
        Else
            Dim dtTableNew As New DataTable

            dtTableNew = dt.Copy()
            dsDataset.Tables.Add(dtTableNew)

            dtTable.Columns.Add("RecordCount", GetType(Integer))
            dtTable.Rows.Add(dt.Rows.Count)

            dsDataset.Tables.Add(dtTable)
            dsDataset.AcceptChanges()
            Return dsDataset
        End If
    End Function
    Public Shared Sub BindDropDown(ByRef ddl As DropDownList, ByVal DTDatasource As DataTable, ByVal DataTextField As String, ByVal DataValueField As String, Optional ByVal SelectedValue As Integer = 0, Optional ByVal DefaultValue As Integer = 0)

        ' A null or empty source binds nothing and leaves the list's existing items untouched.
        If DTDatasource IsNot Nothing AndAlso DTDatasource.Rows.Count > 0 Then
            ddl.DataSource = DTDatasource
            ddl.DataTextField = DTDatasource.Columns(DataTextField).ToString.Trim()
            ddl.DataValueField = DTDatasource.Columns(DataValueField).ToString.Trim()
            ddl.DataBind()
            Dim li As New ListItem()
            li.Value = CStr(DefaultValue)
            li.Text = "--Select--"
            ' The placeholder is inserted after DataBind so binding does not wipe it out; with
            ' both optional values left at 0, it ends up selected.
            ddl.Items.Insert(0, li)
            ddl.SelectedValue = CStr(SelectedValue)
        End If
    End Sub

End Class
