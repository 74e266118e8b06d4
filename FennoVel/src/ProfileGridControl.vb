Imports Comms

''' <summary>
''' The segments of the selected program, one row each. Type, target temperature and ramp rate
''' are edited in their cells; duration, hold back, outputs and alarm through their dialogs,
''' opened by clicking the cell. An edit updates the program, is written to the unit when the
''' port is open, and raises UpdateProfileSegment.
''' </summary>
Public Class ProfileGridControl
    Inherits UserControl

    ''' <summary>
    ''' Raised at the end of every RefreshAllSegments, after the rows are rebuilt.
    ''' </summary>
    Public Event UpdateButtonNames()
    ''' <summary>
    ''' Raised after each edit, insert or delete, passing the list held by the selected program
    ''' itself.
    ''' </summary>
    Public Event UpdateProfileSegment(ByVal segments As List(Of Recipe.Segments))

    ''' <summary>
    ''' These indices follow the order in which New adds the columns: 0 is the segment number, then
    ''' type, temperature, rate, duration, hold back, outputs and alarm. Reordering the columns
    ''' means changing these constants.
    ''' </summary>
    Private Const ColType As Integer = 1, ColTemp As Integer = 2, ColRate As Integer = 3, ColDuration As Integer = 4
    Private Const ColHoldBack As Integer = 5, ColOutputs As Integer = 6, ColAlarm As Integer = 7

    ''' <summary>
    ''' The types a user may choose, as shown; the first and last rows keep theirs.
    ''' </summary>
    Private Shared ReadOnly TypeNames As New Dictionary(Of Recipe.Segments.SegmentType, String) From {
        {Recipe.Segments.SegmentType.Temperature, "Ramp"}, {Recipe.Segments.SegmentType.Duration, "Hold"},
        {Recipe.Segments.SegmentType.dataPoint, "Timed ramp"}, {Recipe.Segments.SegmentType.AbsoluteTemp, "Step"},
        {Recipe.Segments.SegmentType.PgmInstruction, "Wait"}, {Recipe.Segments.SegmentType.Loop, "Loop"},
        {Recipe.Segments.SegmentType.BackTrack, "Back track"}, {Recipe.Segments.SegmentType.FirstSeg, "Start"},
        {Recipe.Segments.SegmentType.EndProgram, "End"}}

    Friend WithEvents Grid As New DataGridView
    Private ReadOnly _tempColumn As New DataGridViewColumns.NumberColumn With {.HeaderText = "Target Temp (°C)"}
    Private ReadOnly _rateColumn As New DataGridViewColumns.NumberColumn With {.HeaderText = "Ramp Rate (°C/min)"}
    ''' <summary>
    ''' Index into AllPrograms. Segments reads it on every access, so SelectProfile must be followed
    ''' by RefreshAllSegments before the grid shows the new program.
    ''' </summary>
    Private _selectedProfile As Short = 0
    ''' <summary>
    ''' Checked by AddRow, DelRow, CellClick and RefreshSingleSegment, as well as setting
    ''' Grid.ReadOnly.
    ''' </summary>
    Private _forceReadOnly As Boolean
    ''' <summary>
    ''' True while code fills cells, so CellValueChanged ignores those changes. Otherwise each
    ''' refresh would write every segment to the unit and log it as an edit.
    ''' </summary>
    Private _refreshing As Boolean

    Public Sub New()
        ' Items are the display names in dictionary order, including Start and End, so fixed rows
        ' hold a valid item. Those cells are made read-only per row instead.
        Dim typeColumn As New DataGridViewComboBoxColumn With {.HeaderText = "Type", .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}
        typeColumn.Items.AddRange(TypeNames.Values.ToArray())
        Grid.Dock = DockStyle.Fill
        Grid.AllowUserToAddRows = False
        Grid.AllowUserToDeleteRows = False
        Grid.AllowUserToResizeRows = False
        Grid.RowHeadersVisible = False
        Grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Grid.MultiSelect = False
        Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Grid.EditMode = DataGridViewEditMode.EditOnEnter
        Grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Segment", .ReadOnly = True})
        Grid.Columns.Add(typeColumn)
        Grid.Columns.Add(_tempColumn)
        Grid.Columns.Add(_rateColumn)
        For Each header As String In {"Duration", "Hold Back", "Outputs", "Alarm"}
            Grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = header, .ReadOnly = True})
        Next
        ' Sorting is off so that row order always equals segment order, which every row index in
        ' this class relies on.
        For Each column As DataGridViewColumn In Grid.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Controls.Add(Grid)
    End Sub

    ''' <summary>
    ''' When True nothing can be edited.
    ''' </summary>
    Public Property ForceReadOnly As Boolean
        Get
            Return _forceReadOnly
        End Get
        Set(value As Boolean)
            _forceReadOnly = value
            Grid.ReadOnly = value
            If Not value Then
                For Each column As DataGridViewColumn In Grid.Columns
                    ' Only type, temperature and rate become editable again. The per-cell locks on
                    ' type and rate come from RefreshSingleSegment.
                    column.ReadOnly = column.Index <> ColType AndAlso column.Index <> ColTemp AndAlso column.Index <> ColRate
                Next
            End If
        End Set
    End Property

    Private ReadOnly Property Segments As List(Of Recipe.Segments)
        Get
            ' The program's own list is returned, so Insert, RemoveAt and property changes made
            ' here change the program directly.
            Return Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments
        End Get
    End Property

    ''' <summary>
    ''' Sets the temperature and rate limits of the cells from the current head's range.
    ''' </summary>
    Public Sub ApplyRanges()
        ' With no range loaded, the columns keep their previous limits.
        Dim range As CRF1.aRangeModel = CRF1.Config.Instance.Range
        If range Is Nothing Then Exit Sub
        _tempColumn.MinValue = range.TemperatureRange.Min
        _tempColumn.MaxValue = range.TemperatureRange.Max
        ' The rate column takes its limits from the cooling rate range only.
        _rateColumn.MinValue = range.RateRange(CRF1.RateRanges.Cooling).Min
        _rateColumn.MaxValue = range.RateRange(CRF1.RateRanges.Cooling).Max
    End Sub

    Public Sub SelectProfile(ByVal index As Short)
        _selectedProfile = index
    End Sub

    ''' <summary>
    ''' Shows the selected program's segments, then raises UpdateButtonNames for the profile shown.
    ''' </summary>
    Public Sub RefreshAllSegments()
        ' Rows are rebuilt from scratch, one row per segment, with change handling suppressed
        ' until the loop ends.
        _refreshing = True
        Grid.Rows.Clear()
        For idx As Integer = 0 To Segments.Count - 1
            Grid.Rows.Add()
            RefreshSingleSegment(idx, Segments(idx))
        Next
        _refreshing = False
        RaiseEvent UpdateButtonNames()
    End Sub

    Public Sub RefreshSingleSegment(ByVal row As Integer, ByVal segment As Recipe.Segments)
        If row >= Grid.Rows.Count Then Exit Sub
        ' The previous flag is restored, so a call from inside RefreshAllSegments leaves it True
        ' for the rest of that loop.
        Dim wasRefreshing As Boolean = _refreshing
        _refreshing = True
        Dim cells As DataGridViewCellCollection = Grid.Rows(row).Cells
        ' The start and end segments keep their type.
        Dim fixedRow As Boolean = segment.SegType = Recipe.Segments.SegmentType.FirstSeg OrElse segment.SegType = Recipe.Segments.SegmentType.EndProgram
        cells(0).Value = row + 1
        cells(ColType).Value = TypeNames(segment.SegType)
        cells(ColType).ReadOnly = fixedRow OrElse _forceReadOnly
        cells(ColTemp).Value = segment.TargetSP
        ' Only Ramp segments have a rate; other types show a blank, locked rate cell. CObj gives
        ' both branches of If a common Object type.
        cells(ColRate).Value = If(UsesRate(segment), CObj(segment.RampRate), "")
        cells(ColRate).ReadOnly = Not UsesRate(segment) OrElse _forceReadOnly
        ' Only Hold and Timed ramp show a duration; one hour, five minutes and thirty seconds
        ' appears as 01:05:30.
        cells(ColDuration).Value = If(UsesDuration(segment), segment.Duration.ToString("hh\:mm\:ss"), "")
        cells(ColHoldBack).Value = segment.HoldBack.ToString()
        cells(ColOutputs).Value = OutputsText(segment.EventOuts)
        cells(ColAlarm).Value = If(segment.Alarm, "On", "Off")
        _refreshing = wasRefreshing
    End Sub

    Private Shared Function UsesRate(ByVal segment As Recipe.Segments) As Boolean
        Return segment.SegType = Recipe.Segments.SegmentType.Temperature
    End Function

    Private Shared Function UsesDuration(ByVal segment As Recipe.Segments) As Boolean
        Return segment.SegType = Recipe.Segments.SegmentType.Duration OrElse segment.SegType = Recipe.Segments.SegmentType.dataPoint
    End Function

    ''' <summary>
    ''' Lists the names of the six checked bits that are set, for example "LoadLight,
    ''' PlatenHeaterOn", or "None" when none are set.
    ''' </summary>
    Private Shared Function OutputsText(ByVal outputs As Recipe.EventOut) As String
        Dim names As New List(Of String)
        For Each bit As Recipe.EventOut.BitOffsets In {Recipe.EventOut.BitOffsets.LoadLight, Recipe.EventOut.BitOffsets.NucFlashing,
                Recipe.EventOut.BitOffsets.NucLightOn, Recipe.EventOut.BitOffsets.CycleLightFlash, Recipe.EventOut.BitOffsets.CycleLightOn,
                Recipe.EventOut.BitOffsets.PlatenHeaterOn}
            If outputs.GetValue(bit) Then names.Add(bit.ToString())
        Next
        Return If(names.Count = 0, "None", String.Join(", ", names))
    End Function

    ''' <summary>
    ''' The row selected, or -1 with none.
    ''' </summary>
    Public Function GetSelectedRow() As Integer
        ' CurrentRow is Nothing when the grid is empty or no cell is current.
        If Grid.CurrentRow Is Nothing Then Return -1
        Return Grid.CurrentRow.Index
    End Function

    ''' <summary>
    ''' Inserts a ramp to the previous temperature after the selected row (before the end).
    ''' </summary>
    Public Sub AddRow()
        ' A program holds at most 25 segments.
        If _forceReadOnly OrElse Segments.Count >= 25 Then Exit Sub
        ' The insert position stays between the start and the end segments. In a five-segment
        ' program (rows 0 to 4), selecting row 2 gives min(max(3,1),4) = 3. With no selection, -1
        ' gives 1, directly after the start. Selecting the end row 4 gives min(5,4) = 4, just
        ' before the end.
        Dim at As Integer = Math.Min(Math.Max(GetSelectedRow() + 1, 1), Segments.Count - 1)
        ' The new ramp targets the previous segment's temperature, so the temperature curve is
        ' unchanged until edited. The rate is 1, or the column minimum when that is higher: a
        ' minimum of 0.5 gives 1 and a minimum of 2 gives 2.
        Dim segment As New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.Temperature,
                                                 .TargetSP = Segments(at - 1).TargetSP, .RampRate = Math.Max(_rateColumn.MinValue, 1D)}
        Segments.Insert(at, segment)
        SegmentsChanged(at)
        ' Puts the cursor on the new row's type cell so a type can be picked at once.
        Grid.CurrentCell = Grid.Rows(at).Cells(ColType)
    End Sub

    ''' <summary>
    ''' Removes the selected row; the first segment and the end stay.
    ''' </summary>
    Public Sub DelRow()
        Dim row As Integer = GetSelectedRow()
        ' Refuses no selection, row 0 (the start) and the last row (the end).
        If _forceReadOnly OrElse row <= 0 OrElse row >= Segments.Count - 1 Then Exit Sub
        Segments.RemoveAt(row)
        SegmentsChanged(row)
    End Sub

    ''' <summary>
    ''' Shows the change, sends the segments from the first changed one to the end, and tells the
    ''' editor.
    ''' </summary>
    Private Sub SegmentsChanged(ByVal fromRow As Integer)
        ' The refresh comes first, so the grid matches the list before any write can show an
        ' error.
        RefreshAllSegments()
        If Serial.Instance.Port.IsOpen Then
            ' Every segment from fromRow onward is rewritten, because an insert or delete shifts
            ' the position of all later segments. Writing stops at the first refusal, which
            ' WriteSegment has already reported.
            For idx As Integer = fromRow To Segments.Count - 1
                If Not WriteSegment(idx) Then Exit For
            Next
        End If
        RaiseEvent UpdateProfileSegment(Segments)
    End Sub

    ''' <summary>
    ''' Writes one segment to the unit and stores the unit's working program back into the
    ''' selected program. False, after telling the user, when the unit refuses.
    ''' </summary>
    Private Function WriteSegment(ByVal idx As Integer) As Boolean
        Dim msg As String = String.Empty
        ' 257 bytes (0 to 256), shared by the check and the copy calls.
        Dim response(256) As Byte
        ' Selects the program before writing, so the segment goes to the selected program.
        Recipe.Program.SelectProgID(_selectedProfile)
        ' On refusal, CheckProfileFendelia's message is used. When that message is empty, the
        ' program is copied from 0 to its 1-based number under its name, and that call's message
        ' is used instead. Any non-empty message ends as a failure.
        If Not Segments(idx).WriteFendelia(idx, msg) Then
            msg = Serial.Instance.CheckProfileFendelia(response)
            If msg = "" Then
                msg = Serial.Instance.CopyProfileFendelia(0, _selectedProfile + 1, Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile.Name, response)
            End If
        End If
        If msg <> "" Then
            MessageBox.Show(msg, "Segment Update Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Utilities.cEventLog.Write("Segment " & (idx + 1).ToString() & ": " & msg, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A single edit rewrites only its own row. The program keeps the change whether or not the
    ''' unit accepts the write.
    ''' </summary>
    Private Sub SegmentEdited(ByVal row As Integer)
        RefreshSingleSegment(row, Segments(row))
        If Serial.Instance.Port.IsOpen Then WriteSegment(row)
        ' Needs a logged-in user in Config.Instance.User. The log text names the program and the
        ' 1-based segment.
        Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.ProfileEditied,
                               Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile.Name & " - Segment " & (row + 1).ToString())
        EventLog.WriteEventLog(ev)
        RaiseEvent UpdateProfileSegment(Segments)
    End Sub

    Private Sub Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellValueChanged
        ' Skips changes made by refreshes, header cells and rows beyond the list.
        If _refreshing OrElse e.RowIndex < 0 OrElse e.RowIndex >= Segments.Count Then Exit Sub
        Dim segment As Recipe.Segments = Segments(e.RowIndex)
        Dim value As Object = Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        Select Case e.ColumnIndex
            Case ColType
                ' Maps the chosen display name back to its segment type.
                segment.SegType = TypeNames.First(Function(t) t.Value = CStr(value)).Key
            Case ColTemp
                ' The cell already holds a parsed, clamped Decimal from NumberCell.
                segment.TargetSP = CDec(value)
            Case ColRate
                segment.RampRate = CDec(value)
            ' Other columns are read-only or are changed through their dialogs, so no write
            ' follows.
            Case Else
                Exit Sub
        End Select
        SegmentEdited(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Commits a combo box choice at once, so CellValueChanged fires when a type is picked rather
    ''' than when the cell is left.
    ''' </summary>
    Private Sub Grid_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles Grid.CurrentCellDirtyStateChanged
        If Grid.IsCurrentCellDirty AndAlso TypeOf Grid.CurrentCell Is DataGridViewComboBoxCell Then
            Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Grid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Grid.DataError
        ' Handling the event stops the grid's default error dialog, and the refused text never
        ' reaches the segment.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' A click on a duration, hold back, outputs or alarm cell opens its dialog.
    ''' </summary>
    Private Sub Grid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellClick
        If _forceReadOnly OrElse e.RowIndex < 0 OrElse e.RowIndex >= Segments.Count Then Exit Sub
        Dim segment As Recipe.Segments = Segments(e.RowIndex)
        ' The end segment has no dialogs. The start segment still does.
        If segment.SegType = Recipe.Segments.SegmentType.EndProgram Then Exit Sub
        Select Case e.ColumnIndex
            Case ColDuration
                ' Only Hold and Timed ramp segments have a duration to edit.
                If Not UsesDuration(segment) Then Exit Sub
                Dim frm As New FrmDurationEntry(segment.Duration)
                If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
                segment.Duration = frm.GetNewTime()
            Case ColHoldBack
                Dim frm As New FrmHoldBackEntry(segment.HoldBack)
                If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
                segment.HoldBack = frm.Selected()
            Case ColOutputs
                ' The editor works on a copy of the bits, so Cancel leaves the segment unchanged.
                Dim outputs As New Recipe.EventOut With {.Value = segment.EventOuts.Value}
                Dim frm As New FrmProfileOutputEditor(outputs)
                If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
                segment.EventOuts = frm.NewEvents()
            Case ColAlarm
                Dim frm As New FrmAudioAlarmEntry(segment.Alarm)
                If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
                segment.Alarm = frm.Selected()
            Case Else
                Exit Sub
        End Select
        ' Every confirmed dialog goes through the same refresh, write, log and notify path as a
        ' cell edit.
        SegmentEdited(e.RowIndex)
    End Sub
End Class
