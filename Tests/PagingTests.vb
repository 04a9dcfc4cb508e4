' Checks FilterDataPageWise, which returns a DataSet of two tables: one page of rows, and a
' RecordCount counted over the whole source.
Imports Xunit

' SQLHelper.FilterDataPageWise: the in-memory paging every FDP browse (db.md §2) rests on.
Public Class PagingTests

    ''' <summary>
    ''' Builds a one-column table with Ids 1 to count in order, so each Id tells its row's position.
    ''' </summary>
    Private Shared Function Numbers(count As Integer) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Id", GetType(Integer))
        For i As Integer = 1 To count
            dt.Rows.Add(i)
        Next
        Return dt
    End Function

    <Fact>
    Public Sub PageIsZeroBasedAndCountsTheWholeSource()
        ' Page numbers count from zero, so page 2 of size 10 skips 2 x 10 = 20 rows and leaves Ids
        ' 21 to 25.
        Dim ds = New DataAccessLayer.SQLHelper().FilterDataPageWise(Numbers(25), 2, 10)
        Assert.Equal({21, 22, 23, 24, 25}, ds.Tables(0).AsEnumerable().Select(Function(r) r.Field(Of Integer)("Id")).ToArray())
        Assert.Equal(25, CInt(ds.Tables(1).Rows(0)("RecordCount")))
    End Sub

    <Fact>
    Public Sub PagePastTheEndGivesTheWholeSource()
        ' Page 3 of size 10 would start at row 30 of only 5, yet the whole source comes back
        ' instead of an empty page.
        Dim ds = New DataAccessLayer.SQLHelper().FilterDataPageWise(Numbers(5), 3, 10)
        Assert.Equal(5, ds.Tables(0).Rows.Count)
        Assert.Equal(5, CInt(ds.Tables(1).Rows(0)("RecordCount")))
    End Sub

End Class
