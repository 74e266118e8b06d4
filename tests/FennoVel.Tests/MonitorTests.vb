Imports System.IO
Imports CRF1
Imports Comms
Imports Xunit

''' <summary>
''' Running a profile from the monitor screen and logging it; the stand-in runs 60 times faster.
''' </summary>
<Collection("Program")>
Public Class MonitorTests
    Private ReadOnly _p As ProgramFixture
    Private ReadOnly _logs As String

    Public Sub New(ByVal fixture As ProgramFixture)
        _p = fixture
        ' Each test object gets its own log folder under the fixture's home, so
        ' GetFiles(...).Single() sees only this test's log.
        _logs = Path.Combine(_p.Home, "runs-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_logs)
    End Sub

    Private Function Monitor() As UC_Monitor
        _p.Form.BtnMonitor.PerformClick()
        Return CType(_p.Form.PanelMain.Controls(0), UC_Monitor)
    End Function

    Private Sub StartFromTheMonitor(ByVal profileIndex As Integer)
        ' The handler must be registered before the click. The driver applies it once, to the next
        ' run-options dialog, which picks the profile and log folder and accepts.
        _p.Driver.Handlers(GetType(FrmRunOptions)) = Sub(f)
                                                         Dim options As FrmRunOptions = CType(f, FrmRunOptions)
                                                         options.ComboBoxProfile.SelectedIndex = profileIndex
                                                         options.TextBoxLogPath.Text = _logs
                                                         options.ProfileButtonAccept.PerformClick()
                                                     End Sub
        _p.Run(Sub() Monitor().ButtonStartStop.PerformClick())
    End Sub

    ''' <summary>
    ''' The condition is polled every 200 ms for up to 30 s, then asserted once more so a failure
    ''' reports what was awaited.
    ''' </summary>
    Private Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(30)
        While Not condition() AndAlso DateTime.Now < deadline
            Threading.Thread.Sleep(200)
        End While
        Assert.True(condition(), what)
    End Sub

    <Fact>
    Public Sub ChoosingAProfileShowsItOnTheGraph()
        _p.Connected(True)
        _p.Run(Sub()
                   Dim m As UC_Monitor = Monitor()
                   m.ComboBoxProfile.SelectedIndex = 2
                   Assert.Equal(Recipe.AllPrograms.Instance.Program(2).Profile.Name, _p.Form.LblProfile.Text)
                   ' The profile plot holds one point fewer than the program has segments.
                   Assert.Equal(Recipe.AllPrograms.Instance.Program(2).Segments.Count - 1, m.ProfileGraphControl1.WaveformGraphProfile.Plots(0).HistoryCount)
               End Sub)
        _p.Connected(False)
    End Sub

    <Fact>
    Public Sub RunOptionsStartAtTheConfiguredLogRate()
        ' The config is a shared instance, so the rate is set back to 1 after the check.
        Config.Instance.Application.Log.LogRate = 5
        _p.Run(Sub()
                   Using options As New FrmRunOptions
                       Assert.Equal(5, options.GetDatalogRate())
                       options.CbLogRate.SelectedItem = "30"
                       Assert.Equal(30, options.GetDatalogRate())
                   End Using
               End Sub)
        Config.Instance.Application.Log.LogRate = 1
    End Sub

    ''' <summary>
    ''' A run joined 5 minutes in: 20 to -40 at 2 °C/min takes 30 minutes, so the line starts at
    ''' 10 and runs 25 more minutes.
    ''' </summary>
    <Fact>
    Public Sub ARunJoinedLateIsDrawnFromWhereTheProfileIs()
        Dim segments As New List(Of Recipe.Segments) From {
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.FirstSeg, .TargetSP = 20},
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.Temperature, .TargetSP = -40, .RampRate = 2},
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.EndProgram}}
        _p.Run(Sub()
                   Dim graph As ProfileGraphControl = Monitor().ProfileGraphControl1
                   graph.UpdateProfile(segments, TimeSpan.FromMinutes(5))
                   Dim x0, y0, x1, y1 As Double
                   graph.WaveformGraphProfile.Plots(0).GetDataPoint(0, x0, y0)
                   graph.WaveformGraphProfile.Plots(0).GetDataPoint(1, x1, y1)
                   Assert.Equal({10.0, -40.0}, {y0, y1})
                   ' The two points are 10 and -40, and the line spans the whole profile length
                   ' minus 300 s, so it begins where the joined run is.
                   Assert.Equal(graph.ProfileLength(segments).TotalSeconds - 300, x1 - x0)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartLogsTheRunAndStopSavesItAndOpensTheReport()
        ' With the TSV log enabled, stopping also writes a .tsv into the reports folder under the
        ' log's base name.
        Config.Instance.Application.Report.TSVLlogEnabled = True
        _p.Connected(True)
        StartFromTheMonitor(3)
        WaitFor(Function() Status.Instance.ProgramStatus = Status.Status_enum.Run, "the unit runs")
        WaitFor(Function() Datalogging.Instance.Report.RecordedData.Count >= 3, "samples are logged")
        _p.Run(Sub()
                   Assert.Equal("Stop", Monitor().ButtonStartStop.Text)
                   Assert.True(Monitor().ProfileGraphControl1.WaveformGraphProfile.Plots(1).HistoryCount > 0)
                   Monitor().ButtonStartStop.PerformClick()
               End Sub)
        Assert.False(Datalogging.Instance.IsLogging())
        Dim log As String = Directory.GetFiles(_logs, "*.GEF").Single()
        Dim report As New TestReport
        ' LoadDataCryptGz reads the .GEF log into the report. The report must name the profile
        ' that was run, the logged-in user and the unit serial.
        Assert.True(Utilities.FileControl.LoadDataCryptGz(log, report))
        Assert.Equal(Recipe.AllPrograms.Instance.Program(3).Profile.Name, report.ProfileRun)
        Assert.Equal("sysadmin", report.TestedBy)
        Assert.Equal("42", report.UnitSerial)
        Assert.True(report.RecordedData.Count >= 3)
        Assert.True(File.Exists(DefaultPaths.DefaultReportsPath & Path.ChangeExtension(Path.GetFileName(log), ".tsv")))
        WaitFor(Function() Status.Instance.ProgramStatus = Status.Status_enum.Stopped, "the unit stopped")
        ' The panel is read through Invoke, which runs the check on the form's thread.
        WaitFor(Function() CBool(_p.Form.Invoke(Function() TypeOf _p.Form.PanelMain.Controls(0) Is UC_Report)), "the report is shown")
        _p.Connected(False)
        Config.Instance.Application.Report.TSVLlogEnabled = False
    End Sub

    <Fact>
    Public Sub AShortRunEndsItsLogByItselfAndAReconnectCanResumeARun()
        _p.Connected(True)
        Dim r(256) As Byte
        ' The unit is given a profile with a Rate segment followed by an End segment, so the run
        ' finishes by itself and logging stops with it.
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(1, 2, "Profile 2", r))
        Assert.Equal("", Serial.Instance.SetSegmentFendelia(1, Serial.SegmentType.Rate, 5, 10, 0, r))
        Assert.Equal("", Serial.Instance.SetSegmentFendelia(2, Serial.SegmentType._End, 0, 10, 0, r))
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(0, 2, "Profile 2", r))
        StartFromTheMonitor(1)
        WaitFor(Function() Not Datalogging.Instance.IsLogging(), "the log ends with the run")
        Assert.Equal(Status.Status_enum.End, Status.Instance.ProgramStatus)
        WaitFor(Function() CBool(_p.Form.Invoke(Function() TypeOf _p.Form.PanelMain.Controls(0) Is UC_Report)), "the report is shown")

        Assert.Equal("", Serial.Instance.CopyProfileFendelia(1, 4, "Profile 4", r))
        ' The run is started on the unit directly, not through the monitor, before the program
        ' connects again.
        Assert.Equal("", Serial.Instance.SetStateFendelia(0, r))
        WaitFor(Function() Status.Instance.ProgramStatus = Status.Status_enum.Run, "the unit runs")
        _p.Run(Sub() _p.Form.BtnConnect.PerformClick())
        _p.Driver.Answer = "No"
        _p.Driver.Messages.Clear()
        ' The second Connect click is the reconnect. It finds a run in progress and asks whether
        ' to stop it, and answering "No" keeps the run and logs it under program 3's name.
        _p.Run(Sub() _p.Form.BtnConnect.PerformClick())
        Assert.Contains("Stop the current program?", _p.Driver.Messages)
        Assert.True(Datalogging.Instance.IsLogging())
        Assert.Equal(Recipe.AllPrograms.Instance.Program(3).Profile.Name, Datalogging.Instance.Report.ProfileRun)
        ' Answer goes back to "OK" so that later message boxes get the default button.
        _p.Driver.Answer = "OK"
        _p.Run(Sub() Monitor().ButtonStartStop.PerformClick())
        Assert.False(Datalogging.Instance.IsLogging())
        _p.Connected(False)
    End Sub
End Class
