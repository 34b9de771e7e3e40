Public Class NavControlXTests

    Private Class Dictionary
        Inherits DictionaryBase
    End Class

    Private Class Items
        Inherits CollectionBase
    End Class

    Private Shared Function Bound(ByVal Source As Object, Optional ByVal ZeroBased As Boolean = True) As NavControlX
        Dim Nav As New NavControlX
        Nav.AssignNavX(Source, 1, 15, ZeroBased)
        Return Nav
    End Function

    Private Shared Function Records(ByVal Count As Integer) As String()
        Return Enumerable.Range(1, Count).Select(Function(N) CStr(N)).ToArray()
    End Function

    <Fact>
    Public Sub AssignNavXShowsFirstOfTotal()
        Dim Nav As New NavControlX
        Nav.AssignNavX(New String() {"a", "b", "c"}, 1, 1)
        Assert.Equal("1  of   3", Nav.RecordPointerTextBox.Text)
    End Sub

    <Fact>
    Public Sub AssignNavXCountsEachSourceTypeAndRefusesOthers()
        Dim Data As New DataSet
        Dim Table As DataTable = Data.Tables.Add("A")
        Data.Tables.Add("B")
        Table.Columns.Add("X")
        Table.Columns.Add("Y")
        Table.Columns.Add("Z")
        For Row As Integer = 1 To 4
            Table.Rows.Add(Row, Row, Row)
        Next
        Dim Words As New Collection
        Words.Add("a")
        Dim Dictionary As New Dictionary
        DirectCast(Dictionary, IDictionary).Add("a", 1)
        DirectCast(Dictionary, IDictionary).Add("b", 2)
        Dim Items As New Items
        For Item As Integer = 1 To 7
            DirectCast(Items, IList).Add(Item)
        Next
        Assert.Equal(2, Bound(Data).TotalRecords)
        Assert.Equal(4, Bound(Table).TotalRecords)
        Assert.Equal(3, Bound(Table.Rows(0)).TotalRecords)
        Assert.Equal(1, Bound(Words).TotalRecords)
        Assert.Equal(5, Bound(New List(Of String)(Records(5))).TotalRecords)
        Assert.Equal("1  of   3", Bound(New Integer() {4, 5, 6}).RecordPointerTextBox.Text)
        Assert.Equal(2, Bound(Dictionary).TotalRecords)
        Assert.Equal(7, Bound(Items).TotalRecords)
        Assert.Throws(Of ArgumentException)(Sub() Bound(Nothing))
        Assert.Throws(Of ArgumentException)(Sub() Bound(New Hashtable From {{"a", 1}}))
    End Sub

End Class
