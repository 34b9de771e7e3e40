''' <summary>
''' The example host: one form with a NavControlX bound to a small table, and a label that
''' shows the current row as the user navigates.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private WithEvents Navigator As New NavControlX
    Private RecordLabel As New Label
    Private Table As New DataTable

    Public Sub New()
        Text = "NavControlX example"
        ClientSize = New Size(390, 90)
        Table.Columns.Add("Id", GetType(Integer))
        Table.Columns.Add("Name", GetType(String))
        Table.Columns.Add("Square", GetType(Integer))
        For Row As Integer = 1 To 30
            Table.Rows.Add(Row, "Record " & Row, Row * Row)
        Next
        Navigator.Location = New Point(10, 10)
        RecordLabel.Location = New Point(10, 60)
        RecordLabel.AutoSize = True
        Controls.Add(Navigator)
        Controls.Add(RecordLabel)
        Navigator.AssignNavX(Table, 2, 5)
    End Sub

    Private Sub ShowRecord() Handles Navigator.TextBoxChange
        RecordLabel.Text = String.Join("   ", Table.Rows(Navigator.CurrentIndex).ItemArray)
    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New ExampleForm)
    End Sub

End Class
