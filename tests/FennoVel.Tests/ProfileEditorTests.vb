Imports System.IO
Imports System.Reflection
Imports CRF1
Imports Comms
Imports Xunit

''' <summary>
''' The profile editor, connected to the device stand-in and disconnected.
''' </summary>
<Collection("Program")>
Public Class ProfileEditorTests
    ''' <summary>
    ''' The one ProgramFixture shared by every class in the "Program" collection, so the connection,
    ''' the loaded programs, the dialog handlers and the dialog answer carry from test to test; each
    ''' test here ends with Connected(False) when it passes.
    ''' </summary>
    Private ReadOnly _p As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        _p = fixture
    End Sub

    ''' <summary>
    ''' Must run on the UI thread inside _p.Run. It shows the profile screen and takes PanelMain's
    ''' first control, so it relies on the main panel holding the current screen at index 0.
    ''' </summary>
    Private Function Editor() As UC_ProfileEditor
        _p.Form.BtnProfile.PerformClick()
        Return CType(_p.Form.PanelMain.Controls(0), UC_ProfileEditor)
    End Function

    ''' <summary>
    ''' Sorted by Tag, so index i is the button whose Tag is i, and line-up with Program(i) holds;
    ''' for example index 3 selects Program(3), which is unit program number 4.
    ''' </summary>
    Private Shared Function ProfileButtons(ByVal editor As UC_ProfileEditor) As ProfileButton()
        Return editor.PanelButtons.Controls.OfType(Of ProfileButton).OrderBy(Function(b) CInt(b.Tag)).ToArray()
    End Function

    ''' <summary>
    ''' Asks the unit directly through Serial rather than Recipe, so it shows what actually reached
    ''' the unit; an empty return string means success, the duration and head outputs are dropped,
    ''' and r is a 257-byte reply buffer (VB bounds are inclusive).
    ''' </summary>
    Private Shared Function UnitProfileName(ByVal number As Integer) As String
        Dim duration, head As Integer, name As String = "", r(256) As Byte
        Assert.Equal("", Serial.Instance.GetProfileFendelia(number, duration, head, name, r))
        Return name
    End Function

    ''' <summary>
    ''' What a segment sets: its type, temperature, and its rate or duration where it has one.
    ''' </summary>
    Private Shared Function Describe(ByVal segment As Recipe.Segments) As String
        ' Only type, target, ramp rate and duration take part, so comparisons built on it ignore
        ' Alarm and EventOuts; for example, a Temperature segment at 25 with rate 1.5 gives
        ' "Temperature 25.00 1.50 " with a trailing space for the empty duration part.
        Return String.Join(" ", segment.SegType, segment.TargetSP.ToString("0.00"),
                           If(segment.SegType = Recipe.Segments.SegmentType.Temperature, segment.RampRate.ToString("0.00"), ""),
                           If(segment.SegType = Recipe.Segments.SegmentType.Duration, segment.Duration.ToString(), ""))
    End Function

    ''' <summary>
    ''' The segments of the unit's program number (1 to 10), read back up to its End.
    ''' </summary>
    Private Shared Function UnitSegments(ByVal number As Integer) As List(Of String)
        ' Reads segment index result.Count on each pass (0, 1, 2, …), and ReadFendelia returns
        ' False on success. The EndProgram segment is added before returning, so the list includes
        ' it; a failed read ends the loop with an assertion failure instead.
        Dim result As New List(Of String), msg As String = ""
        Do
            Dim segment As New Recipe.Segments
            Assert.False(segment.ReadFendelia(number, result.Count, msg), msg)
            result.Add(Describe(segment))
            If segment.SegType = Recipe.Segments.SegmentType.EndProgram Then Return result
        Loop
    End Function

    ''' <summary>
    ''' Same string form as UnitSegments, so a program in memory and a program on the unit can be
    ''' compared with one Assert.Equal.
    ''' </summary>
    Private Shared Function Described(ByVal program As Recipe.Program) As List(Of String)
        Return program.Segments.Select(AddressOf Describe).ToList()
    End Function

    ''' <summary>
    ''' Reads the event log under the fixture's Home folder, the same tree in which the fixture's
    ''' Dispose looks for App.xml.
    ''' </summary>
    Private ReadOnly Property AuditLog As String
        Get
            Return File.ReadAllText(Path.Combine(_p.Home, "CRF Controller", "Events", EventLog.FileName))
        End Get
    End Property

    <Fact>
    Public Sub EachProfileShowsItsSegmentsAndARenameReachesTheUnit()
        ' Connecting loads the programs from the unit; the per-button checks below need them
        ' loaded.
        _p.Connected(True)
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   For Each button As ProfileButton In ProfileButtons(e)
                       button.PerformClick()
                       Dim program As Recipe.Program = Recipe.AllPrograms.Instance.Program(CInt(button.Tag))
                       Assert.Equal(program.Segments.Count, e.ProfileGridControl1.Grid.Rows.Count)
                       ' Needs at least two segments per program; column 2 of the grid is the
                       ' target, the same column the edits in the next test write to.
                       Assert.Equal(program.Segments(1).TargetSP, CDec(e.ProfileGridControl1.Grid.Rows(1).Cells(2).Value))
                       ' The graph is expected to hold one point fewer than the program has
                       ' segments.
                       Assert.Equal(program.Segments.Count - 1, e.ProfileGraphControl1.WaveformGraphProfile.Plots(0).HistoryCount)
                   Next
                   ' Index 3 is Program(3) in memory and unit program 4, which the checks after
                   ' Run use.
                   Dim fourth As ProfileButton = ProfileButtons(e)(3)
                   fourth.PerformClick()
                   ' The sequence select, click again, type, click again is what this test expects
                   ' to rename a profile. The result is checked both in memory and on the unit.
                   fourth.PerformClick()
                   ' OnKeyPress is protected, so reflection is used to feed each character to the
                   ' button's own key handling without a keyboard.
                   Dim keyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
                   For Each c As Char In "Vials"
                       keyPress.Invoke(fourth, {New KeyPressEventArgs(c)})
                   Next
                   fourth.PerformClick()
               End Sub)
        ' Safe to read here because Run waits for the UI action through Form.Invoke.
        Assert.Equal("Vials", Recipe.AllPrograms.Instance.Program(3).Profile.Name)
        Assert.Equal("Vials", UnitProfileName(4))
        _p.Connected(False)
    End Sub

    <Fact>
    Public Sub SegmentsAreAddedEditedThroughTheDialogsClampedAndDeletedAndTheUnitKeepsThem()
        _p.Connected(True)
        ' Handlers are keyed by dialog type and stay registered in the shared Driver after this
        ' test; each answers the dialog the editor opens from a grid cell.
        _p.Driver.Handlers(GetType(FrmDurationEntry)) = Sub(f)
                                                            Dim d As FrmDurationEntry = CType(f, FrmDurationEntry)
                                                            d.NumericUpDownMins.Value = 25
                                                            d.ButtonAccept.PerformClick()
                                                        End Sub
        _p.Driver.Handlers(GetType(FrmAudioAlarmEntry)) = Sub(f) CType(f, FrmAudioAlarmEntry).ProfileButtonOn.PerformClick()
        _p.Driver.Handlers(GetType(FrmHoldBackEntry)) = Sub(f) CType(f, FrmHoldBackEntry).ProfileButtonLow.PerformClick()
        _p.Driver.Handlers(GetType(FrmProfileOutputEditor)) = Sub(f)
                                                                  Dim d As FrmProfileOutputEditor = CType(f, FrmProfileOutputEditor)
                                                                  d.ProfileButtonNucleateOn.PerformClick()
                                                                  d.ButtonAccept.PerformClick()
                                                              End Sub
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   ' Index 1 is Program(1), which is unit program 2, read back at the end of the
                   ' test.
                   ProfileButtons(e)(1).PerformClick()
                   Dim grid As DataGridView = e.ProfileGridControl1.Grid
                   grid.CurrentCell = grid.Rows(1).Cells(1)
                   ' A new segment is inserted after the current row, so it lands at row 2, which
                   ' the edit below targets.
                   e.ButtonAddSegment.PerformClick()
                   Assert.Equal(6, grid.Rows.Count)
                   grid.CurrentCell = grid.Rows(2).Cells(2)
                   grid.BeginEdit(True)
                   ' The typed 99 is clamped: the program stores 25, not 99.
                   grid.EditingControl.Text = "99"
                   grid.EndEdit()
                   Assert.Equal(25D, Recipe.AllPrograms.Instance.Program(1).Segments(2).TargetSP)
                   ' OnCellClick is protected; invoking it on columns 4 to 7 of row 3 opens the
                   ' four dialogs, and the handlers above answer them in turn.
                   Dim cellClick As MethodInfo = GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                   For Each column As Integer In {4, 5, 6, 7}
                       cellClick.Invoke(grid, {New DataGridViewCellEventArgs(column, 3)})
                   Next
                   Dim hold As Recipe.Segments = Recipe.AllPrograms.Instance.Program(1).Segments(3)
                   Assert.Equal(TimeSpan.FromMinutes(25), hold.Duration)
                   Assert.True(hold.Alarm)
                   Assert.Equal(Recipe.Segments.HoldBacks.Low, hold.HoldBack)
                   Assert.True(hold.EventOuts.GetValue(Recipe.EventOut.BitOffsets.NucLightOn))
                   ' Deleting row 4 and then adding after row 3 leaves a new Temperature segment
                   ' at index 4 and the End at 5, as the checks after reconnecting show.
                   grid.CurrentCell = grid.Rows(4).Cells(1)
                   e.ButtonDeleteSegment.PerformClick()
                   Assert.Equal(5, grid.Rows.Count)
                   grid.CurrentCell = grid.Rows(3).Cells(1)
                   e.ButtonAddSegment.PerformClick()
                   Assert.Equal(6, grid.Rows.Count)
               End Sub)
        ' Captured before disconnecting, because a disconnect resets every program to two segments
        ' (see the last test).
        Dim written As List(Of String) = Described(Recipe.AllPrograms.Instance.Program(1))
        _p.Connected(False)
        ' Reconnecting reloads Program(1) from the unit, so the checks on again test what the unit
        ' kept, not the edited copy in memory.
        _p.Connected(True)
        Assert.Equal(written, UnitSegments(2))
        Dim again As List(Of Recipe.Segments) = Recipe.AllPrograms.Instance.Program(1).Segments
        Assert.Equal(6, again.Count)
        Assert.Equal(25D, again(2).TargetSP)
        Assert.Equal(TimeSpan.FromMinutes(25), again(3).Duration)
        Assert.True(again(3).Alarm)
        Assert.True(again(3).EventOuts.GetValue(Recipe.EventOut.BitOffsets.NucLightOn))
        Assert.Equal(Recipe.Segments.SegmentType.Temperature, again(4).SegType)
        Assert.Equal(Recipe.Segments.SegmentType.EndProgram, again(5).SegType)
        _p.Connected(False)
    End Sub

    <Fact>
    Public Sub StartTemperatureIsClampedAndAHeadChangeReappliesTheRanges()
        _p.Connected(True)
        ' Focus is moved off the text box before the click, as a user would, then -120 is entered
        ' as a start temperature below the allowed range.
        _p.Driver.Handlers(GetType(FrmSetStartTemp)) = Sub(f)
                                                           Dim d As FrmSetStartTemp = CType(f, FrmSetStartTemp)
                                                           d.TextBoxChangeStartTemp.Text = "-120"
                                                           d.TextBoxChangeStartTemp.Focus()
                                                           d.BtnSetTemp.Focus()
                                                           d.BtnSetTemp.PerformClick()
                                                       End Sub
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   ProfileButtons(e)(4).PerformClick()
                   e.ButtonChangeStartTemp.PerformClick()
               End Sub)
        ' -120 is clamped to -90 and stored in segment 0 of Program(4), which is unit program 5.
        Assert.Equal(-90D, Recipe.AllPrograms.Instance.Program(4).Segments(0).TargetSP)
        Dim type, uio As Integer, param, target As Double, r(256) As Byte
        ' Reads back through the unit: after the copy call naming program 5, segment 0's target is
        ' also -90.
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(1, 5, "", r))
        Assert.Equal("", Serial.Instance.GetSegmentFendelia(0, type, param, target, uio, r))
        Assert.Equal(-90.0, target)

        ' Config is global; the max for range model 7 is lowered to 10 so the later head change
        ' has something to clamp, and it is set back to 25 at the end.
        Config.Instance.RangeList.RangeModel(7).TemperatureRange.Max = 10
        ' Cleared so the Contains checks below only see messages from the head change.
        _p.Driver.Messages.Clear()
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   ProfileButtons(e)(4).PerformClick()
                   ' Selects the item whose value is head 7. Setting SelectedIndex in code does
                   ' not raise SelectionChangeCommitted in WinForms, so the next lines raise it
                   ' through reflection, as a user's pick would.
                   e.ComboBoxHead.SelectedIndex = e.ComboBoxHead.Items.Cast(Of DictionaryEntry).ToList().FindIndex(Function(d) CInt(d.Value) = 7)
                   Dim committed As MethodInfo = GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance)
                   committed.Invoke(e.ComboBoxHead, {EventArgs.Empty})
               End Sub)
        Assert.Contains(_p.Driver.Messages, Function(m) m.StartsWith("Changing the head type"))
        Assert.Contains(_p.Driver.Messages, Function(m) m.StartsWith("The head selected for this profile is not the same as fitted"))
        Assert.Equal(7, Recipe.AllPrograms.Instance.Program(4).Profile.HeadNumber)
        ' After the head change, segment 1's target is brought down to the new max of 10.
        Assert.Equal(10D, Recipe.AllPrograms.Instance.Program(4).Segments(1).TargetSP)
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   Dim grid As DataGridView = e.ProfileGridControl1.Grid
                   ' Program 0 keeps its own head, so typing 20 stores 20 there, while Program(4)
                   ' now on head 7 stores 10.
                   For Each index As Integer In {0, 4}
                       ProfileButtons(e)(index).PerformClick()
                       Dim program As Recipe.Program = Recipe.AllPrograms.Instance.Program(index)
                       Assert.Equal(program.Profile.HeadNumber, CInt(CType(e.ComboBoxHead.SelectedItem, DictionaryEntry).Value))
                       grid.CurrentCell = grid.Rows(1).Cells(2)
                       grid.BeginEdit(True)
                       grid.EditingControl.Text = "20"
                       grid.EndEdit()
                       Assert.Equal(If(index = 4, 10D, 20D), program.Segments(1).TargetSP)
                   Next
               End Sub)
        Config.Instance.RangeList.RangeModel(7).TemperatureRange.Max = 25
        _p.Connected(False)
    End Sub

    <Fact>
    Public Sub ProfilesAreSavedLoadedBackedUpRestoredFactoryRestoredAndCleared()
        _p.Connected(True)
        Dim pro As String = Path.Combine(_p.Home, "sixth.pro")
        Dim bck As String = Path.Combine(_p.Home, "all.bck")
        ' "Yes" confirms the prompts, and each queued path answers one file dialog in order.
        _p.Driver.Answer = "Yes"
        _p.Driver.FilePaths.Enqueue(pro)
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   ProfileButtons(e)(5).PerformClick()
                   e.ButtonSaveProfile.PerformClick()
               End Sub)
        Assert.True(File.Exists(pro))
        ' The file saved from Program(5) is loaded into Program(6) after it is cleared, so unit
        ' program 7 ends up with the saved name "Profile 6" and the saved segments.
        _p.Driver.FilePaths.Enqueue(pro)
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   ProfileButtons(e)(6).PerformClick()
                   e.ButtonClearProfile.PerformClick()
                   e.ButtonLoadProfile.PerformClick()
               End Sub)
        Dim saved As New Recipe.Program
        Assert.True(Recipe.Program.LoadData(pro, saved))
        Assert.Equal("Profile 6", UnitProfileName(7))
        Assert.Equal(Described(saved), UnitSegments(7))

        ' Device is read, changed and assigned back whole. HeadProfile is Nothing only while the
        ' backup runs and is put back right after.
        Dim device As Status.Device_t = Status.Instance.Device
        Dim head As String = device.HeadProfile
        device.HeadProfile = Nothing
        Status.Instance.Device = device
        _p.Driver.FilePaths.Enqueue(bck)
        _p.Run(Sub() Editor().ButtonBackup.PerformClick())
        device.HeadProfile = head
        Status.Instance.Device = device
        Dim backup As New Recipe.AllPrograms
        Assert.True(Recipe.AllPrograms.LoadData(bck, backup))
        ' Unit program 4 is recorded, and its backup copy is renamed, so a restore that wrongly
        ' included it would show up below.
        Dim untouched As List(Of String) = UnitSegments(4)
        backup.Program(3).Profile.Name = "Not chosen"
        Recipe.AllPrograms.SaveData(bck, backup)
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   ' Clearing leaves two segments and the name "Profile3" on unit program 3, as
                   ' the checks below show.
                   For Each idx As Integer In {1, 2}
                       ProfileButtons(e)(idx).PerformClick()
                       e.ButtonClearProfile.PerformClick()
                   Next
               End Sub)
        Assert.Equal(2, Recipe.AllPrograms.Instance.Program(2).Segments.Count)
        Assert.Equal("Profile3", UnitProfileName(3))
        Assert.Equal(2, UnitSegments(3).Count)
        _p.Driver.FilePaths.Enqueue(bck)
        ' The handler ticks checkbox i only when i is in chosen, in the form's control order, then
        ' clicks Restore. Box i is backup Program(i), which is unit program i+1, so {1, 2}
        ' restores unit programs 2 and 3. Each call replaces the previous handler.
        Dim restoreOnly As Action(Of Integer()) = Sub(chosen)
                                                      _p.Driver.Handlers(GetType(FrmRestoreSelection)) = Sub(f)
                                                                                                             Dim boxes As CheckBox() = f.Controls.OfType(Of CheckBox).ToArray()
                                                                                                             For idx As Integer = 0 To boxes.Length - 1
                                                                                                                 boxes(idx).Checked = chosen.Contains(idx)
                                                                                                             Next
                                                                                                             f.Controls.OfType(Of Button).First(Function(b) b.Text = "Restore").PerformClick()
                                                                                                         End Sub
                                                  End Sub
        restoreOnly({1, 2})
        _p.Run(Sub() Editor().ButtonRestore.PerformClick())
        For Each number As Integer In {2, 3}
            Assert.Equal(backup.Program(number - 1).Profile.Name, UnitProfileName(number))
            Assert.Equal(Described(backup.Program(number - 1)), UnitSegments(number))
        Next
        Assert.NotEqual("Not chosen", UnitProfileName(4))
        Assert.Equal(untouched, UnitSegments(4))

        ' A program longer than the unit holds fails to restore, and status polling goes on.
        For idx As Integer = 1 To 25
            ' Twenty-five extra Temperature segments are inserted after the first segment of
            ' backup Program(1).
            backup.Program(1).Segments.Insert(1, New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.Temperature, .TargetSP = 10, .RampRate = 1})
        Next
        Recipe.AllPrograms.SaveData(bck, backup)
        _p.Driver.FilePaths.Enqueue(bck)
        restoreOnly({1})
        _p.Run(Sub() Editor().ButtonRestore.PerformClick())
        ' The restore stops at segment 26 of profile 2 with this message, and the PauseStatusInfo
        ' check shows polling resumed after the failure.
        Assert.Contains("Update Segment Error: Profile 2, Segment 26", _p.Driver.Messages)
        Assert.False(Serial.Instance.PauseStatusInfo)

        _p.Run(Sub() Editor().ButtonFactorRestore.PerformClick())
        Dim factory As New Recipe.AllPrograms
        ' The factory file is read independently, and all 10 unit programs are compared with it,
        ' with Program(number - 1) matching unit number.
        Assert.True(Recipe.AllPrograms.LoadData(DefaultPaths.AppFolder & "Factory Restore/03/FactoryRestore.rst", factory))
        For number As Integer = 1 To 10
            Assert.Equal(factory.Program(number - 1).Profile.Name, UnitProfileName(number))
            Assert.Equal(Described(factory.Program(number - 1)), UnitSegments(number))
        Next
        ' Each action above must have left its own entry in the audit log.
        For Each entry As String In {"ProfileSaved", "ProfileLoaded", "BackupProfiles", "RestoreProfiles", "FactoryRestore", "Clear Profile"}
            Assert.Contains(entry, AuditLog)
        Next
        ' "OK" is the answer the other tests expect the shared Driver to give.
        _p.Driver.Answer = "OK"
        _p.Connected(False)
    End Sub

    <Fact>
    Public Sub DisconnectedEditingWorksInMemoryAfterTheProgramsAreReset()
        ' Connecting first makes sure the next call really disconnects; Connected(False) alone
        ' does nothing when the port is already closed.
        _p.Connected(True)
        _p.Connected(False)
        Assert.All(Recipe.AllPrograms.Instance.Program, Sub(program)
                                                            Assert.Equal(2, program.Segments.Count)
                                                            Assert.Equal(Recipe.Segments.SegmentType.FirstSeg, program.Segments(0).SegType)
                                                            Assert.Equal(Recipe.Segments.SegmentType.EndProgram, program.Segments(1).SegType)
                                                        End Sub)
        _p.Run(Sub()
                   Dim e As UC_ProfileEditor = Editor()
                   ' With the programs reset, adding after row 0 inserts a Temperature segment at
                   ' index 1, in memory only, giving three segments.
                   ProfileButtons(e)(0).PerformClick()
                   e.ProfileGridControl1.Grid.CurrentCell = e.ProfileGridControl1.Grid.Rows(0).Cells(1)
                   e.ButtonAddSegment.PerformClick()
               End Sub)
        Assert.Equal(3, Recipe.AllPrograms.Instance.Program(0).Segments.Count)
        Assert.Equal(Recipe.Segments.SegmentType.Temperature, Recipe.AllPrograms.Instance.Program(0).Segments(1).SegType)
    End Sub
End Class
