Public Class NavControlXTests

    <Fact>
    Public Sub AssignNavXShowsFirstOfTotal()
        Dim Nav As New NavControlX
        Nav.AssignNavX(New String() {"a", "b", "c"}, 1, 1)
        Assert.Equal("1  of   3", Nav.RecordPointerTextBox.Text)
    End Sub

End Class
