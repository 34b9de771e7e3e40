''' <summary>
''' Tests NavControlX by binding sources through AssignNavX, driving its child buttons with
''' simulated mouse input, and checking RecordPointerTextBox text, index properties and raised
''' events. Press and Hold call the protected OnMouseDown and OnMouseUp handlers by reflection. Both
''' depend on the press handler pumping messages until a release arrives, so the release must be
''' queued or timed before the press. MessageShown wraps actions that may report through
''' MessageControl.ErrMsgX and captures the box text. The last test runs the example form end to
''' end.
''' </summary>
Public Class NavControlXTests

    ''' <summary>
    ''' An empty DictionaryBase subclass lets AssignNavX see that source type; it has no public Add,
    ''' so the test fills it through IDictionary.
    ''' </summary>
    Private Class KeyedRecords
        Inherits DictionaryBase
    End Class

    ''' <summary>
    ''' The same for CollectionBase, whose items go in through IList.
    ''' </summary>
    Private Class ListedRecords
        Inherits CollectionBase
    End Class

    ''' <summary>
    ''' The 15 is the step the fast buttons take, as EachButtonMovesOneStep shows (2 to 17);
    ''' ZeroBased defaults to True, so indices run from 0 to TotalRecords - 1.
    ''' </summary>
    Private Shared Function Bound(ByVal Source As Object, Optional ByVal ZeroBased As Boolean = True) As NavControlX
        Dim Nav As New NavControlX
        Nav.AssignNavX(Source, 1, 15, ZeroBased)
        Return Nav
    End Function

    ''' <summary>
    ''' Builds the strings "1" to Count, e.g. Records(3) gives {"1", "2", "3"}, so a source of any
    ''' size is one call.
    ''' </summary>
    Private Shared Function Records(ByVal Count As Integer) As String()
        Return Enumerable.Range(1, Count).Select(Function(N) CStr(N)).ToArray()
    End Function

    Private Shared Sub Raise(ByVal Target As Control, ByVal Method As String)
        ' Control's protected mouse handlers are reached by reflection with a single left-button
        ' event, so the button's own logic runs as if clicked, without real input.
        GetType(Control).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>
    ''' A quick click: the release is already queued when the press's first DoEvents runs.
    ''' </summary>
    Private Shared Sub Press(ByVal Nav As Control, ByVal ButtonName As String)
        Dim Button As Control = Nav.Controls(ButtonName)
        ' Reading Handle creates the window handle, which BeginInvoke needs before it can post to
        ' the button.
        Dim Created As IntPtr = Button.Handle
        ' The posted release only runs when messages are pumped, that is, inside the press handler
        ' below.
        Button.BeginInvoke(New Action(Sub() Raise(Button, "OnMouseUp")))
        Raise(Button, "OnMouseDown")
    End Sub

    ''' <summary>
    ''' Hold returns only after the release, because the Forms timer ticks on this thread and fires
    ''' only while the press handler pumps messages.
    ''' </summary>
    Private Shared Sub Hold(ByVal Nav As Control, ByVal ButtonName As String, ByVal Milliseconds As Integer)
        Dim Button As Control = Nav.Controls(ButtonName)
        Dim Release As New Timer With {.Interval = Milliseconds}
        AddHandler Release.Tick, Sub()
                                     ' Stopping first makes the timer fire once, so a single
                                     ' release is raised.
                                     Release.Stop()
                                     Raise(Button, "OnMouseUp")
                                 End Sub
        Release.Start()
        Raise(Button, "OnMouseDown")
    End Sub

    ''' <summary>
    ''' Runs Action, closes the message box it shows and returns the box's text (read from
    ''' Mono's MessageBoxForm), or Nothing when no box was shown.
    ''' </summary>
    Private Shared Function MessageShown(ByVal Action As Action) As String
        Dim Shown As String = Nothing
        ' MessageBox.Show runs a modal loop that still dispatches this timer, so the closer runs
        ' every 20 ms while the box is open.
        Dim Closer As New Timer With {.Interval = 20}
        AddHandler Closer.Tick, Sub()
                                    ' ToList copies OpenForms, because closing a box changes that
                                    ' collection during the loop.
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        ' The caption matches the one ErrMsgX passes, so only this
                                        ' control's boxes are read and closed.
                                        If Box.Text = "NavControlX" Then
                                            ' The text comes from a private field of the
                                            ' platform's message box form, read by reflection.
                                            Shown = CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                                            Box.Close()
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        Action()
        ' Stopping after Action keeps the closer from acting on later boxes.
        Closer.Stop()
        Return Shown
    End Function

    <Fact>
    Public Sub AssignNavXShowsFirstOfTotal()
        Dim Nav As New NavControlX
        Nav.AssignNavX(New String() {"a", "b", "c"}, 1, 1)
        ' Zero-based index 0 shows as 1; the number, two spaces, "of", three spaces, then the
        ' total.
        Assert.Equal("1  of   3", Nav.RecordPointerTextBox.Text)
    End Sub

    ''' <summary>
    ''' Each source type has its own count: a DataSet counts tables (2), a DataTable rows (4), a
    ''' DataRow columns (3), the rest their items. Nothing and a Hashtable throw ArgumentException
    ''' rather than showing a message.
    ''' </summary>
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
        Dim Keyed As New KeyedRecords
        DirectCast(Keyed, IDictionary).Add("a", 1)
        DirectCast(Keyed, IDictionary).Add("b", 2)
        Dim Listed As New ListedRecords
        For Item As Integer = 1 To 7
            DirectCast(Listed, IList).Add(Item)
        Next
        Assert.Equal(2, Bound(Data).TotalRecords)
        Assert.Equal(4, Bound(Table).TotalRecords)
        Assert.Equal(3, Bound(Table.Rows(0)).TotalRecords)
        Assert.Equal(1, Bound(Words).TotalRecords)
        Assert.Equal(5, Bound(New List(Of String)(Records(5))).TotalRecords)
        Assert.Equal("1  of   3", Bound(New Integer() {4, 5, 6}).RecordPointerTextBox.Text)
        Assert.Equal(2, Bound(Keyed).TotalRecords)
        Assert.Equal(7, Bound(Listed).TotalRecords)
        Assert.Throws(Of ArgumentException)(Sub() Bound(Nothing))
        Assert.Throws(Of ArgumentException)(Sub() Bound(New Hashtable From {{"a", 1}}))
    End Sub

    ''' <summary>
    ''' An empty array or list shows the message, and TotalRecords keeps its old value: 0 at first,
    ''' then 3.
    ''' </summary>
    <Fact>
    Public Sub EmptySourceIsReportedAndTheCountStays()
        Dim Nav As New NavControlX
        Assert.Equal("Total number of records must be > 0 and <= Int32.Max", MessageShown(Sub() Nav.AssignNavX(New String() {}, 1, 1)))
        Assert.Equal(0, Nav.TotalRecords)
        Nav.AssignNavX(Records(3), 1, 1)
        Assert.NotNull(MessageShown(Sub() Nav.AssignNavX(New List(Of String), 1, 1)))
        Assert.Equal(3, Nav.TotalRecords)
    End Sub

    ''' <summary>
    ''' Trace from index 0: Next 1, FastForward 16, FastReverse 1, Previous 0, Last 39, First 0; one
    ''' TextBoxChange per press, six in all.
    ''' </summary>
    <Fact>
    Public Sub EachButtonMovesOneStep()
        Dim Nav As NavControlX = Bound(Records(40))
        Dim Changes As Integer
        AddHandler Nav.TextBoxChange, Sub() Changes += 1
        Dim Shown As New List(Of String)
        For Each Name As String In {"NextRecordButton", "FastForwardButton", "FastReverseButton", "PreviousRecordButton", "LastRecordButton", "FirstRecordButton"}
            Press(Nav, Name)
            Shown.Add(Nav.RecordPointerTextBox.Text)
        Next
        Assert.Equal({"2  of   40", "17  of   40", "2  of   40", "1  of   40", "40  of   40", "1  of   40"}, Shown)
        Assert.Equal(6, Changes)
    End Sub

    <Fact>
    Public Sub ButtonsStopAtTheEndsAndDoNothingBeforeASourceIsBound()
        Dim Nav As NavControlX = Bound(Records(40))
        ' 30 + 15 = 45 is past the last index, so FastForward stops at 39; from 10, 10 - 15 = -5
        ' stops at 0.
        Nav.CurrentIndex = 30
        Press(Nav, "FastForwardButton")
        Assert.Equal(39, Nav.CurrentIndex)
        Press(Nav, "NextRecordButton")
        Press(Nav, "FastForwardButton")
        Assert.Equal(39, Nav.CurrentIndex)
        Nav.CurrentIndex = 10
        Press(Nav, "FastReverseButton")
        Assert.Equal(0, Nav.CurrentIndex)
        Press(Nav, "PreviousRecordButton")
        Press(Nav, "FastReverseButton")
        Assert.Equal(0, Nav.CurrentIndex)
        Nav = Bound(Records(10))
        Press(Nav, "FastForwardButton")
        Assert.Equal("10  of   10", Nav.RecordPointerTextBox.Text)
        ' TotalRecords is set without a bound source, so the buttons leave CurrentIndex at 0.
        Dim Unbound As New NavControlX With {.TotalRecords = 5}
        Press(Unbound, "NextRecordButton")
        Press(Unbound, "LastRecordButton")
        Assert.Equal(0, Unbound.CurrentIndex)
    End Sub

    <Fact>
    Public Sub HeldButtonRepeatsUntilReleased()
        Dim Nav As NavControlX = Bound(Records(1000))
        ' A 2000 ms delay outlasts the 300 ms hold, so the press makes one step and no repeat
        ' starts.
        Nav.ScrollDelay = 2000
        Hold(Nav, "NextRecordButton", 300)
        Dim ShortHold As Integer = Nav.CurrentIndex
        Nav.ScrollDelay = 100
        Nav.ScrollSpeed = 10
        Hold(Nav, "NextRecordButton", 600)
        Dim LongHold As Integer = Nav.CurrentIndex - ShortHold
        Assert.Equal(1, ShortHold)
        Assert.True(LongHold > ShortHold, "a long hold made " & LongHold & " steps")
        ' Pumping for about 400 ms after release checks that no late repeat steps the index
        ' further.
        For Pass As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
        Assert.Equal(ShortHold + LongHold, Nav.CurrentIndex)
    End Sub

    <Fact>
    Public Sub PresetSizesLayTheControlOut()
        Dim Nav As New NavControlX
        Dim Changes As Integer
        AddHandler Nav.ControlSizeChange, Sub() Changes += 1
        ' ControlSize 1 to 3 picks a fixed size; the font and layout checks below are for preset
        ' 3.
        Dim Expected As New Dictionary(Of Byte, Size) From {{1, New Size(268, 32)}, {2, New Size(365, 41)}, {3, New Size(451, 49)}}
        For Each Preset In Expected
            Nav.ControlSize = Preset.Key
            Assert.Equal(Preset.Value, Nav.Size)
        Next
        Assert.Equal(11.0F, Nav.RecordPointerTextBox.Font.Size)
        Assert.True(Nav.RecordPointerTextBox.Font.Bold)
        Assert.Equal(New Point(156, 9), Nav.RecordPointerTextBox.Location)
        Assert.Equal(404, Nav.Controls("LastRecordButton").Left)
        ' ControlSizeChange fires on all five assignments, including a repeat of the same value,
        ' and preset 1 returns to a 9 point regular font.
        Nav.ControlSize = 1
        Nav.ControlSize = 1
        Assert.Equal(9.0F, Nav.RecordPointerTextBox.Font.Size)
        Assert.False(Nav.RecordPointerTextBox.Font.Bold)
        Assert.Equal(5, Changes)
    End Sub

    ''' <summary>
    ''' Only in-range assignments update the text and raise TextBoxChange. The clamped 99 and -3
    ''' change CurrentIndex without either, so the text stays "8 of 10" and Changes is 2.
    ''' </summary>
    <Fact>
    Public Sub CurrentIndexMovesOrClamps()
        Dim Nav As NavControlX = Bound(Records(10))
        Dim Changes As Integer
        AddHandler Nav.TextBoxChange, Sub() Changes += 1
        Nav.CurrentIndex = 4
        Assert.Equal("5  of   10", Nav.RecordPointerTextBox.Text)
        Nav.CurrentIndex = 7
        Assert.Equal(4, Nav.PreviousIndex)
        Nav.CurrentIndex = 99
        Assert.Equal(9, Nav.CurrentIndex)
        Assert.Equal("8  of   10", Nav.RecordPointerTextBox.Text)
        Nav.CurrentIndex = -3
        Assert.Equal(0, Nav.CurrentIndex)
        Assert.Equal(2, Changes)
    End Sub

    ''' <summary>
    ''' With ZeroBased False, indices run 1 to 10 and the text shows CurrentIndex itself, without
    ''' adding 1.
    ''' </summary>
    <Fact>
    Public Sub OneBasedIndexAndLimitText()
        Dim Nav As NavControlX = Bound(Records(10), False)
        Assert.Equal(1, Nav.FirstIndex)
        Assert.Equal(10, Nav.LastIndex)
        Assert.Equal("1  of   10", Nav.RecordPointerTextBox.Text)
        Press(Nav, "LastRecordButton")
        Assert.Equal(10, Nav.CurrentIndex)
        Assert.Equal("10  of   10", Nav.RecordPointerTextBox.Text)
        Nav.TotalRecords = 2000000
        Nav.CurrentIndex = 1234567
        ' With 2000000 records, index 1234567 shows "Limit" in place of the total, while 12345
        ' shows the total.
        Assert.Equal("1234567  of   Limit", Nav.RecordPointerTextBox.Text)
        Nav.CurrentIndex = 12345
        Assert.Equal("12345  of   2000000", Nav.RecordPointerTextBox.Text)
    End Sub

    ''' <summary>
    ''' Shrinking to 40 moves both CurrentIndex and PreviousIndex to 39, and growing keeps the
    ''' index. Zero is reported with IndexOutOfRangeException's message and ignored. The repeated 50
    ''' raises no event, so only 40 and 50 count.
    ''' </summary>
    <Fact>
    Public Sub TotalRecordsShrinksGrowsAndRefusesZero()
        Dim Nav As NavControlX = Bound(Records(100))
        Dim Changes As Integer
        AddHandler Nav.TotalRecordsChange, Sub() Changes += 1
        Nav.CurrentIndex = 75
        Nav.CurrentIndex = 80
        Nav.TotalRecords = 40
        Assert.Equal(39, Nav.CurrentIndex)
        Assert.Equal(39, Nav.PreviousIndex)
        Assert.Equal("40  of   40", Nav.RecordPointerTextBox.Text)
        Nav.TotalRecords = 50
        Assert.Equal("40  of   50", Nav.RecordPointerTextBox.Text)
        Assert.Equal(New IndexOutOfRangeException().Message, MessageShown(Sub() Nav.TotalRecords = 0))
        Assert.Equal(50, Nav.TotalRecords)
        Nav.TotalRecords = 50
        Assert.Equal(2, Changes)
    End Sub

    ''' <summary>
    ''' Limits: RecordSkipOffset up to TotalRecords (8 here), ScrollDelay 100 to 2000, ScrollSpeed
    ''' 10 to 120, ControlSize 1 to 3.
    ''' </summary>
    <Fact>
    Public Sub TuningValuesAreClamped()
        Dim Nav As NavControlX = Bound(Records(8))
        Nav.RecordSkipOffset = 15
        Assert.Equal(8, Nav.RecordSkipOffset)
        Nav.ScrollDelay = 50
        Assert.Equal(100, Nav.ScrollDelay)
        Nav.ScrollDelay = 3000
        Assert.Equal(2000, Nav.ScrollDelay)
        Nav.ScrollSpeed = 5
        Assert.Equal(10, Nav.ScrollSpeed)
        Nav.ScrollSpeed = 200
        Assert.Equal(120, Nav.ScrollSpeed)
        Nav.ControlSize = 0
        Assert.Equal(1, Nav.ControlSize)
        Nav.ControlSize = 9
        Assert.Equal(3, Nav.ControlSize)
    End Sub

    ''' <summary>
    ''' These inherited properties keep the preset-1 size, no image, no autosize or autoscroll and
    ''' the control's own font whatever is assigned; BuildVersion follows the DEBUG constant.
    ''' </summary>
    <Fact>
    Public Sub HiddenPropertiesIgnoreAssignmentsAndBuildVersionIsNamed()
        Dim Nav As New NavControlX
        Nav.MaximumSize = New Size(10, 10)
        Nav.MinimumSize = New Size(10, 10)
        Nav.AutoSize = True
        Nav.BackgroundImage = New Bitmap(2, 2)
        Nav.Font = New Font("Arial", 20)
        Nav.AutoScroll = True
        Assert.Equal(New Size(268, 32), Nav.MaximumSize)
        Assert.Equal(New Size(268, 32), Nav.MinimumSize)
        Assert.False(Nav.AutoSize)
        Assert.Null(Nav.BackgroundImage)
        Assert.NotEqual(20.0F, Nav.Font.Size)
        Assert.False(Nav.AutoScroll)
#If DEBUG Then
        Assert.Equal("Debug", Nav.BuildVersion)
#Else
        Assert.Equal("Release", Nav.BuildVersion)
#End If
    End Sub

    <Fact>
    Public Sub ExampleLabelFollowsTheControl()
        Using Host As New Example.ExampleForm
            ' Show creates the handles that Press needs.
            Host.Show()
            Dim Nav As NavControlX = Host.Controls.OfType(Of NavControlX)().Single()
            Dim Shown As Label = Host.Controls.OfType(Of Label)().Single()
            ' Row 0 is joined with three spaces between Id, Name and Square.
            Assert.Equal("1   Record 1   1", Shown.Text)
            Press(Nav, "NextRecordButton")
            Press(Nav, "FastForwardButton")
            ' The form binds with a step of 5: Next gives index 1, FastForward index 6, which is
            ' Id 7 with square 49.
            Assert.Equal("7   Record 7   49", Shown.Text)
        End Using
    End Sub

End Class
