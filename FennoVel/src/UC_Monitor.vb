Imports Comms
Imports CRF1

''' <summary>
''' The run screen: choose a profile and head, start it on the unit while logging, watch the
''' temperatures and times, and stop it. A run that ends, by Stop or by itself, ends the log and
''' asks for the report screen.
''' </summary>
Public Class UC_Monitor
    Inherits UserControl

    ''' <summary>
    ''' Runs a profile on the connected unit and logs it, then hands off to the report once the run
    ''' is over. A one-second timer drives most of the work: each tick refreshes the readings from
    ''' the shared Status, Serial and Datalogging singletons. The tick also ends the log when a run
    ''' this control started is no longer running. After that, it counts down _reportDue and raises
    ''' _showReportForm. Start sends the chosen profile to the unit, sends Start and calls StartLog;
    ''' Stop sends Stopped and calls EndLog. Changing the profile re-selects the head, redraws the
    ''' graph and raises _showProfileName.
    ''' </summary>
    Public Delegate Sub ShowReportFormDelegate()
    Public Delegate Sub ShowProfileNameDelegate(ByVal indx As Integer)
    ''' <summary>
    ''' Raised by the timer tick when the post-run countdown in _reportDue reaches zero; it has no
    ''' arguments.
    ''' </summary>
    Public Event _showReportForm As ShowReportFormDelegate
    ''' <summary>
    ''' Raised with the new zero-based profile index each time a profile is selected, including
    ''' selections made in code.
    ''' </summary>
    Public Event _showProfileName As ShowProfileNameDelegate

    Friend WithEvents ComboBoxProfile As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(70, 12), .Width = 180}
    ''' <summary>
    ''' Each item must be a DictionaryEntry whose Value converts to an Integer head number, because
    ''' SelectHead and the head handler cast items that way.
    ''' </summary>
    Friend WithEvents ComboBoxHead As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(320, 12), .Width = 200}
    Friend WithEvents ButtonStartStop As New Button With {.Text = "Start", .Location = New Point(540, 8), .Size = New Size(100, 32)}
    Friend LabelWaitingForPlateTemp As New Label With {.Text = "Waiting for the plate to reach the start temperature", .Location = New Point(660, 16), .AutoSize = True, .ForeColor = Color.DarkOrange, .Visible = False}
    Friend GroupBoxGraphDataType As New GroupBox With {.Text = "Graph", .Location = New Point(3, 90), .Size = New Size(860, 400)}
    Friend GroupBoxRunCycles As New GroupBox With {.Text = "Run", .Location = New Point(3, 496), .Size = New Size(860, 60)}
    Friend WithEvents RadioButtonFullProfile As New RadioButton With {.Text = "Full profile", .Location = New Point(10, 18), .AutoSize = True, .Checked = True}
    Friend WithEvents RadioButtonRunData As New RadioButton With {.Text = "Run data", .Location = New Point(120, 18), .AutoSize = True}
    Friend WithEvents RadioButtonLive As New RadioButton With {.Text = "Live", .Location = New Point(220, 18), .AutoSize = True}
    Friend ProfileGraphControl1 As New ProfileGraphControl With {.Location = New Point(6, 42), .TimerRequired = True}
    Private ReadOnly LabelPlateTemp As New Label With {.Location = New Point(10, 52), .AutoSize = True}
    Private ReadOnly LabelSetTemp As New Label With {.Location = New Point(170, 52), .AutoSize = True}
    Private ReadOnly LabelSegment As New Label With {.Location = New Point(330, 52), .AutoSize = True}
    Private ReadOnly LabelProfileTime As New Label With {.Location = New Point(450, 52), .AutoSize = True}
    ''' <summary>
    ''' Hidden until DisplaySegTimeRemainFieldEvent(True) is called, although its text is refreshed
    ''' every tick either way.
    ''' </summary>
    Private ReadOnly LabelSegmentTime As New Label With {.Location = New Point(660, 52), .AutoSize = True, .Visible = False}
    Private ReadOnly LabelLog As New Label With {.Location = New Point(10, 25), .AutoSize = True}
    ''' <summary>
    ''' One tick per second; the tick refreshes the labels, detects a run that has ended by itself
    ''' and counts down the report request.
    ''' </summary>
    Private WithEvents TimerUpdate As New Timer With {.Interval = 1000}
    ''' <summary>
    ''' Set True by StartLog and False by EndLog, so the tick only ends a log that was opened
    ''' through StartLog.
    ''' </summary>
    Private _wasRunning As Boolean
    ''' <summary>
    ''' Ticks to wait, once the unit has stopped, before the report is asked for: the main window
    ''' shows the report button again only when it sees the unit stop.
    ''' </summary>
    Private _reportDue As Integer

    ''' <summary>
    ''' ShowGraph runs first, so the graph's display flags match the checked radio button before the
    ''' first profile is drawn. Events raised during construction reach no handlers yet.
    ''' </summary>
    Public Sub New()
        Size = New Size(866, 560)
        Controls.Add(New Label With {.Text = "Profile", .Location = New Point(10, 16), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Head", .Location = New Point(270, 16), .AutoSize = True})
        Controls.AddRange({ComboBoxProfile, ComboBoxHead, ButtonStartStop, LabelWaitingForPlateTemp, LabelPlateTemp, LabelSetTemp,
                           LabelSegment, LabelProfileTime, LabelSegmentTime, GroupBoxGraphDataType, GroupBoxRunCycles})
        ' The graph fills the group box less margins and the radio-button row, giving 848 by 352
        ' for the 860 by 400 box.
        ProfileGraphControl1.Size = New Size(GroupBoxGraphDataType.Width - 12, GroupBoxGraphDataType.Height - 48)
        ProfileGraphControl1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        GroupBoxGraphDataType.Controls.AddRange({RadioButtonFullProfile, RadioButtonRunData, RadioButtonLive, ProfileGraphControl1})
        GroupBoxRunCycles.Controls.Add(LabelLog)
        ShowGraph()
        UpdateProfileNameList()
        UpdateAdditionalValues()
        TimerUpdate.Start()
    End Sub

    Private ReadOnly Property SelectedProgram As Recipe.Program
        Get
            ' A SelectedIndex of -1 (nothing selected, or a cleared list) falls back to program 0.
            Return Recipe.AllPrograms.Instance.Program(Math.Max(0, ComboBoxProfile.SelectedIndex))
        End Get
    End Property

    Private Shared ReadOnly Property IsRunning As Boolean
        Get
            ' The unit counts as running only when its status is one of these four values and the
            ' port is open. A stale Run status on a closed port reads as not running.
            Select Case Status.Instance.ProgramStatus
                Case Status.Status_enum.Run, Status.Status_enum.StartSampling, Status.Status_enum.AwaitingSelection, Status.Status_enum.Continue
                    Return Serial.Instance.Port.IsOpen
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Refills the profile list from the programs, keeping the selection.
    ''' </summary>
    Public Sub UpdateProfileNameList()
        ' Taken before Clear, which resets SelectedIndex to -1. The handler's early exit ignores
        ' that change.
        Dim selected As Integer = Math.Max(0, ComboBoxProfile.SelectedIndex)
        ComboBoxProfile.Items.Clear()
        For Each program As Recipe.Program In Recipe.AllPrograms.Instance.Program
            ComboBoxProfile.Items.Add(program.Profile.Name)
        Next
        ' Because the list was cleared, this assignment always changes the index. That raises
        ' SelectedIndexChanged, which re-selects the profile's head and redraws the graph.
        ComboBoxProfile.SelectedIndex = selected
    End Sub

    ''' <summary>
    ''' After a connect: the program names and the head fitted to the unit.
    ''' </summary>
    Public Sub UpdateCRFTHeadAndTextDisplay()
        ' The profile list is refilled first, which selects the profile's head. The fitted head
        ' read from the unit is then applied after it, so the device's head wins.
        UpdateProfileNameList()
        Dim head As Integer
        ' HeadFitted is text; when it does not parse as an integer, the head chosen by the profile
        ' stays.
        If Integer.TryParse(Status.Instance.Device.HeadFitted, head) Then
            SelectHead(head)
        End If
        UpdateAdditionalValues()
    End Sub

    ''' <summary>
    ''' Selects the first item whose value equals head; with no match the selection is left as it
    ''' was. Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the handler
    ''' at 235 is not triggered.
    ''' </summary>
    Private Sub SelectHead(ByVal head As Integer)
        For idx As Integer = 0 To ComboBoxHead.Items.Count - 1
            If CInt(CType(ComboBoxHead.Items(idx), DictionaryEntry).Value) = head Then
                ComboBoxHead.SelectedIndex = idx
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the unit's readings.
    ''' </summary>
    Public Sub UpdateAdditionalValues()
        ' Every reading depends on the open port: when the port is closed, each label shows "-"
        ' and Start/Stop is disabled.
        Dim connected As Boolean = Serial.Instance.Port.IsOpen
        LabelPlateTemp.Text = "Plate: " & If(connected, Status.Instance.PlateTemperature.ToString("0.00") & " °C", "-")
        LabelSetTemp.Text = "Set: " & If(connected, Status.Instance.SetTemperature.ToString("0.00") & " °C", "-")
        LabelSegment.Text = "Segment: " & If(connected, Status.Instance.CurrentSegment.ToString(), "-")
        ' The custom format shows the remaining time as hours, minutes and seconds, e.g. 1 h 5 min
        ' 3 s appears as 01:05:03.
        LabelProfileTime.Text = "Profile time left: " & If(connected, Status.Instance.ProgramTimeRemaining.ToString("hh\:mm\:ss"), "-")
        LabelSegmentTime.Text = "Segment time left: " & If(connected, Status.Instance.SegTimeRemaining.ToString("hh\:mm\:ss"), "-")
        ' Re-derived every tick, so it replaces the text that StartLog or EndLog set within a
        ' second.
        ButtonStartStop.Text = If(IsRunning, "Stop", "Start")
        ButtonStartStop.Enabled = connected
        ' Only updated while logging, so the "Log saved" text left by EndLog stays on screen
        ' afterwards.
        If Datalogging.Instance.IsLogging() Then
            LabelLog.Text = "Logging " & Datalogging.Instance.Report.RecordedData.Count.ToString() & " samples"
        End If
    End Sub

    ''' <summary>
    ''' The segment time remaining is shown only to those FormMain allows.
    ''' </summary>
    Public Sub DisplaySegTimeRemainFieldEvent(ByVal show As Boolean)
        LabelSegmentTime.Visible = show
    End Sub

    ''' <summary>
    ''' Shows the selected profile on the graph, started elapsed ago.
    ''' </summary>
    Public Sub SelectProfileUpdate(ByVal elapsed As TimeSpan)
        ProfileGraphControl1.UpdateProfile(SelectedProgram.Segments, elapsed)
    End Sub

    ''' <summary>
    ''' Starts logging the run: a new log with the graph's run data cleared, or (newLog False) the
    ''' run already going on the unit, into the default log folder.
    ''' </summary>
    Public Sub StartLog(ByVal newLog As Boolean, Optional ByVal fullPath As String = Nothing, Optional ByVal logRate As Integer = 0)
        ' A new log takes the combo's index. Otherwise the unit's CurrentProgramID is treated as
        ' one-based: ID 3 gives index 2.
        Dim idx As Integer = If(newLog, ComboBoxProfile.SelectedIndex, CInt(Status.Instance.CurrentProgramID) - 1)
        ' Clamped to the program list: an ID of 0 gives -1 and then 0, and an ID past the end
        ' gives the last program.
        idx = Math.Min(Math.Max(idx, 0), Recipe.AllPrograms.Count - 1)
        If fullPath Is Nothing Then
            ' The name is built from the minute the log starts, with a .GEF extension. DefaultDir
            ' is concatenated directly, so it must end with a path separator.
            fullPath = Config.Instance.Application.Log.DefaultDir & DateTime.Now.ToString("yyyy_MM_dd__HH_mm") & ".GEF"
        End If
        ' A rate of zero or less means the configured rate, which is itself raised to at least 1.
        If logRate <= 0 Then logRate = Math.Max(1, Config.Instance.Application.Log.LogRate)
        ' This is the same Report object that UC_Report shows after the run. It is filled before
        ' StartLogging so the log carries these details; ProfileID stays zero-based, and the
        ' report screen adds 1 for Criteria.
        Dim report As TestReport = Datalogging.Instance.Report
        Dim device As Status.Device_t = Status.Instance.Device
        report.TestDateTime = DateTime.Now
        report.TestedBy = Config.Instance.User.ID
        report.ProfileID = idx
        report.ProfileRun = Recipe.AllPrograms.Instance.Program(idx).Profile.Name
        report.ProgramRecipe = Recipe.AllPrograms.Instance.Program(idx)
        report.TestDatafolder = IO.Path.GetDirectoryName(fullPath)
        report.TestDateFile = IO.Path.GetFileName(fullPath)
        report.UnitType = device.UnitType
        report.UnitVariant = device.HeadFitted
        report.UnitSerial = device.SerialNumber
        report.UnitSerialPrefix = device.SerialNumberPrefix
        report.CloneFilePartNo = device.CloneFilePartNo
        report.CloneFilePartIssue = device.CloneFilePartIssue
        Datalogging.Instance.StartLogging(fullPath, logRate)
        ' Only a new run clears the graph; picking up a run already going keeps the data already
        ' drawn.
        If newLog Then ProfileGraphControl1.ClearOldRecordedData()
        ProfileGraphControl1.StartRecordingRealData()
        _wasRunning = True
        LabelLog.Text = "Logging to " & fullPath
        ButtonStartStop.Text = "Stop"
    End Sub

    ''' <summary>
    ''' Ends the log (saved by Datalogging); the report screen is asked for once the unit stops.
    ''' </summary>
    Private Sub EndLog()
        _wasRunning = False
        ProfileGraphControl1.StopRecordingRealData()
        If Datalogging.Instance.IsLogging() Then
            Datalogging.Instance.EndLogging()
            LabelLog.Text = "Log saved: " & Datalogging.Instance.Report.TestDateFile
            _reportDue = 2
        End If
        ButtonStartStop.Text = "Start"
    End Sub

    Private Sub ButtonStartStop_Click(sender As Object, e As EventArgs) Handles ButtonStartStop.Click
        ' A 257-element buffer (upper bound 256), reused by each serial call below.
        Dim response(256) As Byte
        Dim msg As String
        ' Stop is offered while the unit runs or a log is still open.
        If IsRunning OrElse Datalogging.Instance.IsLogging() Then
            msg = Serial.Instance.SetStateFendelia(Status.Status_enum.Stopped, response)
            If msg <> "" Then MessageBox.Show(msg, "Stop", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' EndLog runs even if the Stop command returned an error, so the local log is always
            ' closed.
            EndLog()
            Exit Sub
        End If

        Dim options As New FrmRunOptions
        If options.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim idx As Integer = options.GetProgramIndex()
        ' A negative index means no program was chosen in the dialog.
        If idx < 0 Then Exit Sub
        ComboBoxProfile.SelectedIndex = idx
        ' Setting SelectedIndex to the value it already has raises no event. This direct call
        ' makes sure the head, graph and profile name follow the choice, though the handler may
        ' run twice.
        ComboBoxProfile_SelectedIndexChanged(ComboBoxProfile, EventArgs.Empty)
        ' A non-empty message is treated as an error, so Start is sent only after the profile copy
        ' returned an empty message.
        msg = Serial.Instance.CopyProfileFendelia(1, idx + 1, SelectedProgram.Profile.Name, response)
        If msg = "" Then msg = Serial.Instance.SetStateFendelia(Status.Status_enum.Start, response)
        If msg <> "" Then
            MessageBox.Show(msg, "Start", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Utilities.cEventLog.Write("Start " & SelectedProgram.Profile.Name & ": " & msg, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
            Exit Sub
        End If
        ' Set locally so IsRunning is true at once, without waiting for the unit's status to be
        ' refreshed. Otherwise the next tick could see "not running" and end the new log.
        Status.Instance.ProgramStatus = Status.Status_enum.StartSampling
        StartLog(True, options.GetFullPath(), options.GetDatalogRate())
    End Sub

    ''' <summary>
    ''' Keeps the readings current and ends the log when the unit's run ends by itself.
    ''' </summary>
    Private Sub TimerUpdate_Tick(sender As Object, e As EventArgs) Handles TimerUpdate.Tick
        UpdateAdditionalValues()
        ' AwaitingSelection already counts as running while the port is open. This extra test only
        ' matters when the port is closed: the log is then kept open.
        If _wasRunning AndAlso Datalogging.Instance.IsLogging() AndAlso Not IsRunning AndAlso
           Status.Instance.ProgramStatus <> Status.Status_enum.AwaitingSelection Then
            EndLog()
        End If
        ' Counts down only while the unit is stopped: EndLog sets 2, the next stopped tick makes
        ' it 1, and the one after reaches 0 and raises the event. A restart pauses the count.
        If _reportDue > 0 AndAlso Not IsRunning Then
            _reportDue -= 1
            If _reportDue = 0 Then RaiseEvent _showReportForm()
        End If
    End Sub

    Private Sub ComboBoxProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxProfile.SelectedIndexChanged
        ' -1 occurs while the list is cleared in UpdateProfileNameList.
        If ComboBoxProfile.SelectedIndex < 0 Then Exit Sub
        SelectHead(SelectedProgram.Profile.HeadNumber)
        SelectProfileUpdate(TimeSpan.Zero)
        RaiseEvent _showProfileName(ComboBoxProfile.SelectedIndex)
    End Sub

    Private Sub ComboBoxHead_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxHead.SelectionChangeCommitted
        Dim head As Integer = CInt(CType(ComboBoxHead.SelectedItem, DictionaryEntry).Value)
        ' The head is pushed to Status as text only when no port is open; when connected, the
        ' fitted head read from the unit governs instead.
        If Not Serial.Instance.Port.IsOpen Then Status.Instance.DefaultDeviceType(head.ToString())
    End Sub

    ''' <summary>
    ''' Full profile shows the profile and run data; Run data shows run data only; Live shows
    ''' current data only. Every switch fires CheckedChanged for both the old and the new button,
    ''' and both calls end in the same state.
    ''' </summary>
    Private Sub ShowGraph() Handles RadioButtonFullProfile.CheckedChanged, RadioButtonRunData.CheckedChanged, RadioButtonLive.CheckedChanged
        ProfileGraphControl1.ShowCurrentData = RadioButtonLive.Checked
        ProfileGraphControl1.ShowFullProfile = Not RadioButtonLive.Checked
        ProfileGraphControl1.ShowRunTimeData = Not RadioButtonLive.Checked
        If RadioButtonRunData.Checked Then ProfileGraphControl1.ShowFullProfile = False
    End Sub
End Class
