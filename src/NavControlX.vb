' Provides a Windows Forms record-navigation bar: six buttons move a current index through a
' record set, and a read-only text box shows the position as "n  of   total". AssignNavX counts
' the records of a supplied data object, then sets the skip step, index base and start position,
' after which the index properties clamp every move between FirstIndex and LastIndex. CurrentIndex
' and TotalRecords raise TextBoxChange, which refreshes the indicator, and ControlSize raises
' ControlSizeChange, which recomputes the whole layout. Holding a button repeats its move: a timer
' marks an initial wait and then a repeat phase, while the mouse-down handler loops on DoEvents
' until the mouse-up handler clears both phases.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' User control whose index state lives in the backing fields below. The index-related properties
''' must be set after TotalRecords, because each of them clamps against the current count and is
''' ignored or zeroed while the count is 0.
''' </summary>
<CLSCompliant(True)> _
Public Class NavControlX

    'Constants
    Private Const Small As Integer = 1
    ''' <summary>
    ''' Small, Medium and Large are the only values ControlSize keeps and the only cases
    ''' SetControlSize lays out; the setter pulls anything outside 1 to 3 back to the nearest end.
    ''' </summary>
    Private Const Medium As Integer = 2
    Private Const Large As Integer = 3
    ''' <summary>
    ''' Longest indicator text, in characters, that UpdateTextBox shows before swapping the total
    ''' for the word Limit.
    ''' </summary>
    Private Const MaxDisplaySize As UShort = 19

    ''' <summary>
    ''' Each property setter applies its own clamping, so the values given here are defaults only
    ''' where the clamp lets them through.
    ''' </summary>
    Sub New()
        MyBase.New()
        InitializeComponent()
        FirstIndex = 0
        ' With no records assigned yet, 15 is greater than the count of 0 and is cut to CByte(0),
        ' so the skip step is 0 until AssignNavX sets it again after counting.
        RecordSkipOffset = 15
        ScrollDelay = 700
        ScrollSpeed = 50
        ' Setting the size raises ControlSizeChange, so SetControlSize sizes the control and
        ' places the buttons during construction.
        ControlSize = Small
    End Sub


#Region "Class Variables"

    'Backing fields for properties
    Private mObjectTypeName As String
    ''' <summary>
    ''' 0 means no count has been stored; the TotalRecords setter never stores zero or a negative,
    ''' so once set the count stays positive.
    ''' </summary>
    Private mTotalRecords As Integer
    ''' <summary>
    ''' mCurrentIndex and mPreviousIndex are kept between FirstIndex and LastIndex by their setters
    ''' and, when the count shrinks, by the TotalRecords setter.
    ''' </summary>
    Private mCurrentIndex As Integer
    Private mPreviousIndex As Integer
    Private mLastIndex As Integer
    ''' <summary>
    ''' Milliseconds for each timer interval, kept between 100 and 2000.
    ''' </summary>
    Private mScrollDelay As Short
    ''' <summary>
    ''' Holds only 0 or 1: the index base, which LastIndex adds to the count.
    ''' </summary>
    Private mFirstIndex As Byte
    ''' <summary>
    ''' Number of records one fast-forward or fast-reverse move covers, capped by the setter at the
    ''' record count.
    ''' </summary>
    Private mRecordSkipOffset As Byte
    Private mControlSize As Byte
    ''' <summary>
    ''' Milliseconds slept between repeated moves while a button is held, kept between 10 and 120.
    ''' </summary>
    Private mScrollSpeed As Byte
    ''' <summary>
    ''' Windows Forms timer whose Tick arrives on the UI thread, which is why the DoEvents loop in
    ''' HandleButtonDown can see it; StartmTimer attaches its handler.
    ''' </summary>
    Private mTimer As New Timer

    'Delay booleans
    Private mPrimaryDelay As Boolean = True
    ''' <summary>
    ''' mPrimaryDelay marks the initial wait after a press before repeating starts; mSecondaryDelay
    ''' marks the repeat phase. Both false means no button is held.
    ''' </summary>
    Private mSecondaryDelay As Boolean = False

#End Region

#Region "Events"

    'Events
    Public Event TextBoxChange()
    ''' <summary>
    ''' TextBoxChange, handled by UpdateTextBox, is raised when CurrentIndex accepts an in-range
    ''' value and when an already stored count changes. TotalRecordsChange has no handler in this
    ''' class and is raised whenever the stored count changes.
    ''' </summary>
    Public Event TotalRecordsChange()
    ''' <summary>
    ''' Raised on every ControlSize assignment and handled by SetControlSize.
    ''' </summary>
    Public Event ControlSizeChange()
#End Region

#Region "Routines & Functions"

    ''' <summary>
    ''' Binds the control to a data object. The count comes from the tables of a DataSet, the rows
    ''' of a DataTable, the fields of a DataRow, or the elements of an array or collection, and the
    ''' remaining settings are applied after the count so that their clamps see it.
    ''' </summary>
    Public Sub AssignNavX(ByVal ObjectX As Object, ByVal ControlSize As Byte, ByVal RecordOffset As Byte, Optional ByVal ZeroBasedIndex As Boolean = True)

        Try
            ' Cleared first so that a call which fails does not leave the previous object's type
            ' name behind.
            mObjectTypeName = String.Empty
            If ObjectX IsNot Nothing Then
                ' Matching is on the exact runtime type name, so a type derived from DataSet,
                ' DataTable and the like falls to Case Else, which accepts only arrays of any
                ' element type, DictionaryBase and CollectionBase.
                Select Case ObjectX.GetType().ToString
                    Case GetType(System.Data.DataSet).ToString
                        TotalRecords = DirectCast(ObjectX, System.Data.DataSet).Tables.Count
                    Case GetType(System.Data.DataTable).ToString
                        TotalRecords = DirectCast(ObjectX, System.Data.DataTable).Rows.Count
                    Case GetType(System.Data.DataRow).ToString
                        TotalRecords = DirectCast(ObjectX, System.Data.DataRow).ItemArray.Length
                    Case GetType(String()).ToString
                        ' Example: a String array with upper bound 4 gives 5 records.
                        TotalRecords = DirectCast(ObjectX, String()).GetUpperBound(0) + 1
                    Case GetType(Collection).ToString
                        TotalRecords = DirectCast(ObjectX, Collection).Count
                    Case GetType(System.Collections.Generic.List(Of String)).ToString
                        TotalRecords = DirectCast(ObjectX, System.Collections.Generic.List(Of String)).Count
                    Case Else
                        If TypeOf ObjectX Is System.Array Then
                            ' Only the first dimension is counted, so a 3-by-4 array gives 3
                            ' records.
                            TotalRecords = DirectCast(ObjectX, System.Array).GetLength(0)
                        ElseIf TypeOf ObjectX Is System.Collections.DictionaryBase Then
                            TotalRecords = DirectCast(ObjectX, System.Collections.DictionaryBase).Count
                        ElseIf TypeOf ObjectX Is System.Collections.CollectionBase Then
                            TotalRecords = DirectCast(ObjectX, System.Collections.CollectionBase).Count
                        Else
                            ' ArgumentException derives from SystemException, not
                            ' ApplicationException, so neither this nor the Nothing case below is
                            ' caught here; both reach the caller.
                            Throw New ArgumentException("Unable to handle data object presented for new instance.")
                        End If
                End Select
                ' Stored only after a successful count. HandleButtonDown moves the index only when
                ' this field is not Nothing, so the buttons do nothing before the first AssignNavX
                ' call.
                mObjectTypeName = ObjectX.GetType().ToString
                Me.ControlSize = ControlSize
                ' Set after TotalRecords, so an offset larger than the count is cut down to the
                ' count.
                RecordSkipOffset = RecordOffset
                ' The FirstIndex setter yields 1 only when mTotalRecords is nonzero, so a
                ' one-based request on a control with no stored count stays zero-based.
                If ZeroBasedIndex Then FirstIndex = 0 Else FirstIndex = 1
                ' Starting at FirstIndex is always in range once a count exists, so this raises
                ' TextBoxChange and writes the first indicator text.
                CurrentIndex = FirstIndex
            Else
                Throw New ArgumentException("The object is nothing and cannot be handled")
            End If

        Catch ex As IndexOutOfRangeException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As OverflowException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

#End Region

#Region "Properties"


    'ReadOnly Properties

    Public ReadOnly Property BuildVersion()
        Get
#If DEBUG Then
            ' Chosen at compile time by the DEBUG constant; the property is untyped, so it returns
            ' Object.
            Return "Debug"
#Else
            Return "Release"
#End If
        End Get
    End Property

    'ReadWrite Properties

    <Description("Get or set the predefined size for the control. Valid range : 1-3. Default is 1.")> _
    Public Property ControlSize() As Byte
        Get
            Return mControlSize
        End Get
        Set(ByVal NewControlSize As Byte)
            ' ControlSizeChange is raised even when the value is unchanged or clamped, so every
            ' assignment re-runs the layout. Example: 0 becomes 1 (Small) and 7 becomes 3 (Large).
            Try
                If NewControlSize < Small Then
                    mControlSize = Small
                ElseIf NewControlSize > Large Then
                    mControlSize = Large
                ElseIf NewControlSize <> mControlSize Then
                    mControlSize = NewControlSize
                End If
                RaiseEvent ControlSizeChange()
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    <Description("Get or set number of records to skip when user clicks fast forward/reverse button. Default is 15.")> _
    Public Property RecordSkipOffset() As Byte
        Get
            Return mRecordSkipOffset
        End Get
        Set(ByVal Skip As Byte)
            Try
                ' Clamped to the record count: with TotalRecords 10, a request of 15 stores 10,
                ' and a request at or below the count is stored as given.
                If Skip > TotalRecords Then
                    If TotalRecords > 32767 Then
                        mRecordSkipOffset = 255
                    Else
                        mRecordSkipOffset = CByte(TotalRecords)
                    End If
                Else
                    mRecordSkipOffset = Skip
                End If
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    <Description("Get or set first index associated with last record pointer in navigation control. Set automatically, but can be manually set in order to start at a different position. Default is 0.")> _
    Public Property FirstIndex() As Byte
        Get
            Return mFirstIndex
        End Get
        Set(ByVal number As Byte)
            Try
                ' Any nonzero request maps to 1, so the property only ever holds a base of 0 or 1,
                ' and with no stored count it is forced to 0. Example: 5 with 10 records stores 1.
                If number = 0 Or mTotalRecords = 0 Then
                    mFirstIndex = 0
                Else
                    mFirstIndex = 1
                End If
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    'ReadOnly Properties

    <Description("Get last index associated with last record pointer in navigation control. Automatically set and not user definable.")> _
    Public ReadOnly Property LastIndex() As Integer
        Get
            Try
                ' Example: 10 records give 9 when zero-based and 10 when one-based; with no count
                ' the result is 0.
                If TotalRecords <= 0 Then
                    Return 0
                Else
                    Return TotalRecords + (FirstIndex - 1)
                End If
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Get
    End Property

    'ReadWrite Properties

    <Description("Get or set current index associated with navigation control. Set by user or by navigation control buttons.")> _
    Public Property CurrentIndex() As Integer
        Get
            Return mCurrentIndex
        End Get
        Set(ByVal number As Integer)
            Try
                ' Ignored entirely while no count is stored. Out-of-range values are clamped to
                ' FirstIndex or LastIndex without raising TextBoxChange, so only an in-range value
                ' refreshes the indicator. In every branch the old value moves to PreviousIndex
                ' first.
                If TotalRecords > 0 Then
                    If number < FirstIndex Then
                        Me.PreviousIndex = mCurrentIndex
                        mCurrentIndex = FirstIndex
                    ElseIf number > Me.LastIndex Then
                        Me.PreviousIndex = mCurrentIndex
                        mCurrentIndex = Me.LastIndex
                    Else
                        Me.PreviousIndex = mCurrentIndex
                        mCurrentIndex = number
                        RaiseEvent TextBoxChange()
                    End If
                End If
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    <Description("Get or set previous index associated with navigation control. Not neccessarily the index next to the current index.")> _
    Public Property PreviousIndex() As Integer
        Get
            Return mPreviousIndex
        End Get
        Set(ByVal number As Integer)
            Try
                ' Clamped the same way as CurrentIndex but raises no event; like CurrentIndex, it
                ' is ignored while no count is stored.
                If TotalRecords > 0 Then
                    If number < FirstIndex Then
                        mPreviousIndex = FirstIndex
                    ElseIf number > Me.LastIndex Then
                        mPreviousIndex = Me.LastIndex
                    Else
                        mPreviousIndex = number
                    End If
                End If
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    <Description("Get or set total number of records. Determined automatically or set by user.")> _
    Public Property TotalRecords() As Integer
        Get
            Return mTotalRecords
        End Get
        Set(ByVal number As Integer)
            Try
                ' Zero and negative counts become an IndexOutOfRangeException that the handler
                ' below reports, leaving the stored count unchanged.
                If number <= 0 Then
                    Throw New IndexOutOfRangeException
                End If
                ' The first assignment on an empty control raises only TotalRecordsChange;
                ' AssignNavX then sets CurrentIndex, which writes the indicator.
                If mTotalRecords = 0 Then
                    mTotalRecords = number
                    RaiseEvent TotalRecordsChange()
                ElseIf mTotalRecords > number Then
                    ' The count is stored before clamping so that LastIndex below already uses
                    ' the new value. Example: shrinking from 100 to 40 records, zero-based,
                    ' moves current index 75 to 39. The backing fields are written directly,
                    ' so TextBoxChange is raised below to refresh the indicator.
                    mTotalRecords = number
                    If mCurrentIndex > Me.LastIndex Then
                        mCurrentIndex = Me.LastIndex
                    ElseIf mCurrentIndex <= FirstIndex Then
                        mCurrentIndex = FirstIndex
                    End If
                    If mPreviousIndex > Me.LastIndex Then
                        mPreviousIndex = Me.LastIndex
                    ElseIf Me.PreviousIndex <= FirstIndex Then
                        mPreviousIndex = FirstIndex
                    End If
                    RaiseEvent TextBoxChange()
                    RaiseEvent TotalRecordsChange()
                ElseIf mTotalRecords > 0 Then
                    ' Growing the count leaves both indexes where they are, since they stay in
                    ' range, and refreshes the total shown; an equal count raises nothing.
                    If mTotalRecords <> number Then
                        mTotalRecords = number
                        RaiseEvent TextBoxChange()
                        RaiseEvent TotalRecordsChange()
                    End If
                Else
                    Throw New ApplicationException
                End If
            Catch ex As IndexOutOfRangeException
                ' The specific message is used only when no valid count has ever been stored.
                If mTotalRecords <= 0 Then
                    MessageControl.ErrMsgX(ex, "Total number of records must be > 0 and <= Int32.Max", True)
                Else
                    MessageControl.ErrMsgX(ex, "", True)
                End If
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Shows the index one-based whatever FirstIndex is: Adjust is 1 for a zero-based control and 0
    ''' for a one-based one, so zero-based index 0 of 10 reads "1  of   10".
    ''' </summary>
    Private Sub UpdateTextBox() Handles Me.TextBoxChange
        Dim Adjust As Byte
        Try
            Adjust = CByte(1 - FirstIndex)
            RecordPointerTextBox.Text = CStr(CurrentIndex + Adjust) & "  of   " & CStr(TotalRecords)
            ' The separator is seven characters, so the total is replaced once the index and total
            ' digits together exceed 12. Example: zero-based index 499 of 2000000000 gives "500
            ' of   2000000000", which is 20 characters and is shown as "500  of   Limit".
            If Len(RecordPointerTextBox.Text) > MaxDisplaySize Then
                RecordPointerTextBox.Text = CStr(CurrentIndex + Adjust) & "  of   Limit"
            End If
        Catch ex As IndexOutOfRangeException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As StackOverflowException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As OverflowException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

    <Description("Get or set scrolling delay associated with control navigation buttons. Range : 100 - 2000. Higher the number the longer the delay. Default is 700.")> _
    Public Property ScrollDelay() As Short
        Get
            Return mScrollDelay
        End Get
        Set(ByVal number As Short)
            Try
                ' Clamped to 100–2000 ms. StartmTimer reads it as the interval both for the
                ' initial wait and between repeat-phase ticks.
                If number < 100 Then
                    mScrollDelay = 100
                ElseIf number > 2000 Then
                    mScrollDelay = 2000
                ElseIf number <> mScrollDelay Then
                    mScrollDelay = number
                End If
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    <Description("Get or set scrolling speed associated with control navigation buttons. Range : 10 - 120. Higher number means slower the scrolling. Default is 50.")> _
    Public Property ScrollSpeed() As Byte
        Get
            Return mScrollSpeed
        End Get
        Set(ByVal number As Byte)
            Try
                Const Minimum As Byte = 10
                Const Maximum As Byte = 120
                ' Clamped to 10–120 ms; the held-button loop sleeps this long on each repeat pass.
                If number < Minimum Then
                    mScrollSpeed = Minimum
                ElseIf number > Maximum Then
                    mScrollSpeed = Maximum
                ElseIf number <> mScrollSpeed Then
                    mScrollSpeed = number
                End If
            Catch ex As IndexOutOfRangeException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As OverflowException
                MessageControl.ErrMsgX(ex, "", True)
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' These size, layout and appearance overrides hide the member from the designer and editor and
    ''' drop every assignment, so the control's bounds come from SetControlSize, which writes
    ''' MyBase.MinimumSize and MaximumSize directly.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Overrides Property MaximumSize() As System.Drawing.Size
        Get
            Return MyBase.MaximumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Overrides Property MinimumSize() As System.Drawing.Size
        Get
            Return MyBase.MinimumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Overrides Property AutoSize() As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(ByVal value As System.Drawing.Image)
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Overrides Property AutoScroll() As Boolean
        Get
            Return MyBase.AutoScroll
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    'Not available to designer
    Private Property PrimaryDelay() As Boolean

        Get
            ' Read by the loop in HandleButtonDown as well as by StopmTimer; it is true from a
            ' fresh press until the first timer tick.
            Return mPrimaryDelay
        End Get
        Set(ByVal value As Boolean)
            Try
                mPrimaryDelay = value
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set

    End Property

    ''' <summary>
    ''' True from the first tick until the button is released; while it holds, each tick restarts
    ''' the timer and the loop keeps repeating.
    ''' </summary>
    Private Property SecondaryDelay() As Boolean

        Get
            Return mSecondaryDelay
        End Get
        Set(ByVal value As Boolean)
            Try
                mSecondaryDelay = value
            Catch ex As ApplicationException
                MessageControl.ErrMsgX(ex, "", True)
            End Try
        End Set

    End Property

    ''' <summary>
    ''' Detaching before attaching keeps a single Tick handler, since this runs again on every tick
    ''' while a button is held.
    ''' </summary>
    Private Sub StartmTimer()
        Try
            RemoveHandler mTimer.Tick, AddressOf HandlemTimerElapsed
            AddHandler mTimer.Tick, AddressOf HandlemTimerElapsed
            ' The interval is reread on each start, so a ScrollDelay change takes effect from the
            ' next tick cycle.
            mTimer.Interval = Me.ScrollDelay
            mTimer.Start()
        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Called on each tick and on release. On the first tick it moves from the initial wait to the
    ''' repeat phase and restarts the timer; during the repeat phase it just restarts it; after
    ''' release both flags are false and the timer stays stopped.
    ''' </summary>
    Private Sub StopmTimer()
        Try
            mTimer.Stop()
            mTimer.Enabled = False
            If PrimaryDelay Then
                PrimaryDelay = False
                SecondaryDelay = True
                StartmTimer()
            Else
                If SecondaryDelay Then
                    StartmTimer()
                Else
                    mTimer.Stop()
                    mTimer.Enabled = False
                End If
            End If
        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

#End Region

#Region "Handlers"

    ''' <summary>
    ''' Every tick goes through StopmTimer, which decides whether the timer restarts.
    ''' </summary>
    Private Sub HandlemTimerElapsed(ByVal sender As Object, ByVal e As EventArgs)

        Try
            StopmTimer()
        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing both flags before StopmTimer keeps the timer stopped, which lets the held-button
    ''' loop exit on its next pass.
    ''' </summary>
    Private Sub HandleButtonRelease(ByVal sender As Object, ByVal e As EventArgs) Handles FirstRecordButton.MouseUp, NextRecordButton.MouseUp, FastForwardButton.MouseUp, PreviousRecordButton.MouseUp, FastReverseButton.MouseUp, LastRecordButton.MouseUp

        Try
            SecondaryDelay = False
            PrimaryDelay = False
            StopmTimer()
        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole press-and-hold cycle inside one MouseDown call. It moves once right away,
    ''' waits out ScrollDelay while the timer's first interval runs, then moves on every pass with a
    ''' ScrollSpeed sleep until release. Example with the defaults: one move at the press, a 700 ms
    ''' pause, then about one move every 50 ms plus message processing.
    ''' </summary>
    Private Sub HandleButtonDown(ByVal sender As Object, ByVal e As EventArgs) Handles FirstRecordButton.MouseDown, NextRecordButton.MouseDown, FastForwardButton.MouseDown, PreviousRecordButton.MouseDown, FastReverseButton.MouseDown, LastRecordButton.MouseDown

        Dim FirstIteration As Boolean
        Try
            FirstIteration = True
            ' Only a press on a stopped timer starts a new initial wait.
            If Not (mTimer.Enabled) Then
                PrimaryDelay = True
                StartmTimer()
            End If
            Do
                ' Processes pending messages, including timer ticks and the MouseUp that ends the
                ' hold; without it neither handler could run while this loop holds the UI thread.
                Application.DoEvents()
                If mTimer.Enabled And SecondaryDelay Then
                    System.Threading.Thread.Sleep(ScrollSpeed)
                ElseIf Not mTimer.Enabled And Not PrimaryDelay And Not FirstIteration Then
                    ' A release seen already on the first pass still lets that pass move.
                    Exit Sub
                End If
                ' Moves on the first pass and on every pass after the initial wait; passes during
                ' the wait only pump messages.
                If Not PrimaryDelay Or FirstIteration Then
                    If Not mObjectTypeName Is Nothing Then
                        ' Recorded even when no move follows, so pressing First while already at
                        ' the first record makes PreviousIndex equal CurrentIndex.
                        PreviousIndex = Me.CurrentIndex
                        ' The pressed button is found by comparing its hash code with each
                        ' button's; the first matching Case runs.
                        Select Case sender.GetHashCode

                            Case FirstRecordButton.GetHashCode
                                If Me.CurrentIndex <> Me.FirstIndex Then
                                    Me.CurrentIndex = Me.FirstIndex
                                End If

                            Case NextRecordButton.GetHashCode
                                If Me.CurrentIndex < Me.LastIndex Then
                                    Me.CurrentIndex = Me.CurrentIndex + 1
                                End If

                            Case FastForwardButton.GetHashCode
                                ' Example with 100 zero-based records and a step of 15: index 80
                                ' moves to 95, while index 85 or higher jumps straight to 99, the
                                ' last index. A step at least as large as the count always jumps
                                ' to the end.
                                If TotalRecords <= RecordSkipOffset Then
                                    If Me.CurrentIndex <> Me.LastIndex Then
                                        Me.CurrentIndex = Me.LastIndex
                                    End If
                                ElseIf Me.CurrentIndex >= TotalRecords - RecordSkipOffset Then
                                    If Me.CurrentIndex <> Me.LastIndex Then
                                        Me.CurrentIndex = Me.LastIndex
                                    End If
                                Else
                                    Me.CurrentIndex = Me.CurrentIndex + RecordSkipOffset
                                End If

                            Case FastReverseButton.GetHashCode()
                                ' Example with a step of 15: index 20 moves to 5, while 15 or
                                ' lower jumps to FirstIndex instead of going below it.
                                If Me.CurrentIndex <= RecordSkipOffset Then
                                    If Me.CurrentIndex <> Me.FirstIndex Then
                                        Me.CurrentIndex = Me.FirstIndex
                                    End If
                                Else
                                    Me.CurrentIndex = Me.CurrentIndex - RecordSkipOffset
                                End If

                            Case PreviousRecordButton.GetHashCode()
                                If Me.CurrentIndex > Me.FirstIndex Then
                                    Me.CurrentIndex = Me.CurrentIndex - 1
                                End If

                            Case LastRecordButton.GetHashCode()
                                If Me.CurrentIndex <> Me.LastIndex Then
                                    Me.CurrentIndex = Me.LastIndex
                                End If

                            Case Else
                                ' ApplicationException is caught below, so an unknown sender is
                                ' reported and ends this handler.
                                Throw New ApplicationException("Unable to determine button click.")

                        End Select
                    End If
                End If
                ' The loop continues while the timer runs or the repeat phase is active, and
                ' release clears both.
                FirstIteration = False
            Loop While mTimer.Enabled Or SecondaryDelay
        Catch ex As IndexOutOfRangeException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As OverflowException
            MessageControl.ErrMsgX(ex, "", True)

        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the control from a base design of 40-pixel square buttons and a 135-pixel text box,
    ''' scaled down by size. Buttons run left to right as First, Next, FastForward, the text box,
    ''' FastReverse, Previous and Last, each separated by ControlMargin. Example for Small: 23-pixel
    ''' buttons, 37-pixel fast buttons, the text box at x 87, Last at x 240, and a control of 268 by
    ''' 32.
    ''' </summary>
    Private Sub SetControlSize() Handles Me.ControlSizeChange

        'Locals
        Dim FirstControlPosition As Byte
        Dim NextControlPosition As Byte
        Dim FastForwardControlPosition As Byte
        Dim TextBoxPosition As UShort
        Dim FastReverseControlPosition As UShort
        Dim PreviousControlPosition As UShort
        Dim LastControlPosition As UShort
        Dim ControlHeight As Byte
        Dim ControlMargin As Byte
        Dim ControlPadding As Byte
        Dim ControlWidth As UShort
        Dim TotalControlHeight As Byte
        Dim TextBoxWidth As Byte
        Dim TextBoxHeight As Byte
        Dim NavButtonHeight As Byte
        Dim FastButtonWidth As Byte
        Dim TextBoxRelation As Byte
        ' Extra pixels added under the button height to give the control height.
        Const ControlVerticalOffset As Byte = 9

        Try
            Const FastButtonWidthFactor As Double = 1.6

            'Update here original control design then adjust, add or remove control constants, variables & code

            'Original control design
            ControlHeight = 40              'begin with button height
            ControlPadding = 2              'choose padding between control & its surroundings
            TextBoxWidth = 135              'add Textbox width
            TextBoxHeight = 10              'add Textbox height
            TextBoxRelation = 25            'diff between original design control vs textbox

            Select Case ControlSize
                Case Small
                    ControlHeight = CByte(ControlHeight - 17)
                    TextBoxWidth = CByte(TextBoxWidth - 45)
                    TextBoxRelation = CByte(TextBoxRelation - 5)
                    TextBoxHeight = CByte(TextBoxHeight - 2)
                    ControlMargin = 1
                    RecordPointerTextBox.Font = New Font("Arial Narrow", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Case Medium
                    ControlHeight = CByte(ControlHeight - 8)
                    TextBoxWidth = CByte(TextBoxWidth - 20)
                    TextBoxRelation = CByte(TextBoxRelation - 5)
                    TextBoxHeight = CByte(TextBoxHeight - 8)
                    ControlMargin = 2
                    RecordPointerTextBox.Font = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                Case Large
                    ControlMargin = 3
                    RecordPointerTextBox.Font = New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                Case Else
                    Throw New ApplicationException("SetControlSize : Invalid control size parameter.")
            End Select
            FirstControlPosition = ControlMargin
            NavButtonHeight = ControlHeight
            ' CByte rounds, so 23 × 1.6 = 36.8 gives 37 for Small and 40 × 1.6 gives 64 for Large.
            FastButtonWidth = CByte(ControlHeight * FastButtonWidthFactor)
            NextControlPosition = CByte(FirstControlPosition + ControlHeight + ControlMargin)
            FastForwardControlPosition = CByte(NextControlPosition + ControlHeight + ControlMargin)
            TextBoxPosition = CByte(FastForwardControlPosition + FastButtonWidth + ControlMargin)
            FastReverseControlPosition = CUShort(TextBoxPosition + TextBoxWidth + ControlMargin)
            PreviousControlPosition = CUShort(FastReverseControlPosition + FastButtonWidth + ControlMargin)
            ' Each position is the previous position plus its width plus the margin. The control
            ' width adds the last button, a trailing margin and 4 spare pixels: 240 + 23 + 1 + 4 =
            ' 268 for Small and 404 + 40 + 3 + 4 = 451 for Large.
            LastControlPosition = CUShort(PreviousControlPosition + ControlHeight + ControlMargin)

            'Final adjustments and define control
            ControlWidth = CUShort(LastControlPosition + ControlHeight + ControlMargin + 4)
            ' Height is the button height plus ControlVerticalOffset: 23 + 9 = 32 for Small and 40
            ' + 9 = 49 for Large.
            TotalControlHeight = CByte(NavButtonHeight + ControlVerticalOffset)
            ' TextBoxHeight is reused as the text box's Y coordinate: Small gives (32 − 20) / 2 −
            ' 3 = 3 and Large gives (49 − 25) / 2 − 3 = 9.
            TextBoxHeight = CByte((TotalControlHeight - TextBoxRelation) / 2 - 3)

            Me.Size = New Size(ControlWidth, TotalControlHeight)
            ' Written through MyBase because this class's overrides discard assignments; setting
            ' both limits to the computed size pins the control to it.
            MyBase.MinimumSize = New Size(ControlWidth, TotalControlHeight)
            MyBase.MaximumSize = New Size(ControlWidth, TotalControlHeight)

            FirstRecordButton.Location = New Point(FirstControlPosition, ControlPadding)
            FirstRecordButton.Size = New Size(ControlHeight, NavButtonHeight)
            NextRecordButton.Location = New Point(NextControlPosition, ControlPadding)
            NextRecordButton.Size = New Size(ControlHeight, NavButtonHeight)
            FastForwardButton.Location = New Point(FastForwardControlPosition, ControlPadding)
            FastForwardButton.Size = New Size(FastButtonWidth, NavButtonHeight)
            ' The box ends read-only, so the user cannot type into the indicator and its text is
            ' set only by UpdateTextBox.
            RecordPointerTextBox.ReadOnly = False
            RecordPointerTextBox.Location = New Point(TextBoxPosition, TextBoxHeight)
            ' The box is TextBoxRelation pixels tall: 20 for Small and Medium and 25 for Large.
            RecordPointerTextBox.Size = New Size(TextBoxWidth, TextBoxRelation)
            RecordPointerTextBox.ReadOnly = True
            FastReverseButton.Location = New Point(FastReverseControlPosition, ControlPadding)
            FastReverseButton.Size = New Size(FastButtonWidth, NavButtonHeight)
            PreviousRecordButton.Location = New Point(PreviousControlPosition, ControlPadding)
            PreviousRecordButton.Size = New Size(ControlHeight, NavButtonHeight)
            LastRecordButton.Location = New Point(LastControlPosition, ControlPadding)
            LastRecordButton.Size = New Size(ControlHeight, NavButtonHeight)

        Catch ex As IndexOutOfRangeException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As OverflowException
            MessageControl.ErrMsgX(ex, "", True)
        Catch ex As ApplicationException
            MessageControl.ErrMsgX(ex, "", True)
        End Try
    End Sub

#End Region

End Class
