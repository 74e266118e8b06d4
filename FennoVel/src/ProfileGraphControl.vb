' Shows a planned temperature profile, recorded run data and a live plate-temperature trace on one
' waveform graph, and manages the graph's x-axis scaling and zoom. UpdateProfile turns recipe
' segments into setpoint points, choosing the whole-profile builder or the start-offset builder,
' while ProfileLength totals the same segment durations without drawing anything. A timer appends
' live samples on each tick. Samples go into the run plot only between StartRecordingRealData and
' StopRecordingRealData, and the tick then stretches the elapsed-time axis to the furthest plotted
' point. Axis range changes, mouse clicks and ForceZoomOut all pass through SetupRangeXscale,
' which snaps the range to whole minutes, applies the stored zoom window or shows a fixed last
' minute.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Comms
Imports NationalInstruments.UI
Imports Recipe

''' <summary>
''' Zoom and timing state lives in fields shared by the timer handler, the mouse handler and
''' SetupRangeXscale, so changing one of these means checking the others.
''' </summary>
Public Class ProfileGraphControl

#Region "Variables"
    ''' <summary>
    ''' Read by SetupRangeXscale; when True it overrides both the zoom window and the minute
    ''' rounding with a fixed 60-second window.
    ''' </summary>
    Dim _showLastMinute As Boolean = False
    Dim fullProfileMaxTime As TimeSpan = New TimeSpan(0, 0, 0) 'used to keep track of where we've plotted up to in the run
    ''' <summary>
    ''' Controls whether timer ticks append live samples to Plots(1) and whether the graph is forced
    ''' to repaint after each tick.
    ''' </summary>
    Dim recordRunData As Boolean = False
    ''' <summary>
    ''' Set only from the serial connection-status event wired up in the constructor.
    ''' </summary>
    Dim communicationsConnected As Boolean = False
    Dim dataPauseList As New List(Of Decimal)
    ''' <summary>
    ''' Label formatter for the clock-time axis XAxes(1); it is kept as a field so
    ''' StartRecordingRealData can reset its time and ShowLastMinute can switch its second
    ''' alignment.
    ''' </summary>
    Dim customCurrentTime As customFormatStringCurrentTime
    ''' <summary>
    ''' Time of the previous timer tick; each tick plots the gap since this value as its x step.
    ''' </summary>
    Dim lastUpdateTime As DateTime
    ''' <summary>
    ''' Running sum of the tick gaps, restarted by StartRecordingRealData.
    ''' </summary>
    Dim totalTime As New TimeSpan(0)
    ''' <summary>
    ''' A value of 1 means no zoom; each left click raises it, and the visible span is divided by
    ''' the new value.
    ''' </summary>
    Dim zoomLevel As Integer = 1
    ''' <summary>
    ''' Together with zoomMax, this is the zoom window in seconds that SetupRangeXscale uses when
    ''' zoomLevel is above 1; the Double extremes mark the unzoomed state.
    ''' </summary>
    Dim zoomMin As Double = Double.MinValue
    Dim zoomMax As Double = Double.MaxValue

#End Region

#Region "Graph data specific types"
    'Given that each tab is likely to have a different way in which the axes are displayed these will require to be handled individually for each tab during their initialsation. But they are here for ease of reading.
    Public Enum PlotData
        FullProfile
        RunProfileData
        LastMinute
    End Enum

    Private Enum AxisData
        FullProfile
        RunRealData
    End Enum
#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        'With this graph this is a dynamic display and so we need to have some bits DataSource ready before they are required.

        'set up the X-axis
        Dim zeroStart As New customFormatStringZeroStart
        WaveformGraphProfile.XAxes(0).MajorDivisions.LabelFormat = zeroStart

        Dim startTime As DateTime = DateTime.Now
        ' Drops the seconds so the clock axis starts on a whole minute, and the first tick's gap
        ' includes them: built 42 s into a minute, a tick one second later plots a step of about
        ' 43 s.
        startTime = New DateTime(startTime.Year, startTime.Month, startTime.Day, startTime.Hour, startTime.Minute, 0)

        customCurrentTime = New customFormatStringCurrentTime(startTime)
        WaveformGraphProfile.XAxes(1).MajorDivisions.LabelFormat = customCurrentTime

        lastUpdateTime = startTime

        ' Seeds Plots(2) with one 0 point so that later timer appends continue from it.
        WaveformGraphProfile.Plots(2).PlotYAppend(0.0)

        'set up the Y-axis
        Dim cfsYaxis As New customFormatStringYaxis
        WaveformGraphProfile.YAxes(0).MajorDivisions.LabelFormat = cfsYaxis



        'Set up the serial port
        AddHandler Serial.Instance._connStatus, AddressOf ConnectionStateEvent

    End Sub
#End Region

#Region "Events"
    Private Sub ConnectionStateEvent(ByVal sender As Object, ByVal connected As Boolean)
        communicationsConnected = connected
    End Sub
#End Region

#Region "Public methods"
    Public Sub StartRecordingRealData()
        ' Restarts the clock-axis formatter's reference time; the run plot itself is not cleared
        ' here, ClearOldRecordedData does that.
        customCurrentTime.ResetTime()
        recordRunData = True
        totalTime = New TimeSpan(0)
    End Sub

    Public Sub StopRecordingRealData()
        recordRunData = False
    End Sub

    ''' <summary>
    ''' Each sample's x step is the gap since the previous sample, with the first gap measured from
    ''' zero, so on an empty plot the points land at their RecordedTime in seconds: times of 10 s
    ''' and 25 s give steps of 10 and 15.
    ''' </summary>
    Public Sub AddRealDataInfo(ByVal data As List(Of RunData))

        WaveformGraphProfile.SuspendLayout()
        Dim previousTime As TimeSpan = New TimeSpan(0)
        For Each item As RunData In data
            Try
                Dim ts As TimeSpan = item.RecordedTime.Subtract(previousTime)
                WaveformGraphProfile.Plots(1).PlotYAppend(CDbl(item.Temperature), ts.TotalSeconds)
                ' Advanced only after a successful append; an item that throws is dropped
                ' silently, and the next item's step then spans back to the last good sample.
                previousTime = item.RecordedTime
            Catch ex As Exception

            End Try
        Next
        WaveformGraphProfile.ResumeLayout(False)
        WaveformGraphProfile.Refresh()
    End Sub

    Public Sub ClearOldRecordedData()
        WaveformGraphProfile.Plots(1).ClearData()
    End Sub

    ''' <summary>
    ''' A zero offset draws the whole profile; any other offset starts the drawing part way through
    ''' it.
    ''' </summary>
    Public Sub UpdateProfile(ByRef _segments As List(Of Recipe.Segments), ByVal StartOffSet As TimeSpan)
        'set up a profile to use the method to display with a start time offset
        If StartOffSet = TimeSpan.Zero Then
            UpdateProfileNoStartOffset(_segments)
        Else
            UpdateProfileWithOffset(_segments, StartOffSet)
        End If
    End Sub

    ''' <summary>
    ''' Segments are timed as in UpdateProfileNoStartOffset, with their starts accumulated in
    ''' fullProfileMaxTime. Segments that end before the offset are not drawn. The segment that
    ''' reaches the offset gets a start point on Plots(0) and is trimmed to its remaining time, and
    ''' every drawn segment after it is appended.
    ''' </summary>
    Public Sub UpdateProfileWithOffset(ByRef _segments As List(Of Recipe.Segments), ByVal StartOffSet As TimeSpan)
        Dim LeadInTime As TimeSpan
        Dim FractionOfSegmentComplete As Double

        Dim firstSegment As Boolean = False
        WaveformGraphProfile.SuspendLayout()

        WaveformPlotProfileData.ClearData()
        If _segments.Count > 0 Then
            Dim currSegmentDuration As New TimeSpan(0, 0, 0)
            ' The setpoint before the current segment; -100 is what the interpolation uses if the
            ' offset falls inside the very first segment.
            Dim prevSetPoint As Int16 = -100
            fullProfileMaxTime = New TimeSpan(0, 0, 0)
            ' PlateSP starts from the first segment's TargetSP, as in the other two methods, so a
            ' leading ramp is timed from there.
            Dim PlateSP As Int16 = _segments(0).TargetSP
            For i = 0 To _segments.Count - 1
                Dim aSegment As Segments = _segments(i)
                'plot on the profile graph the duration in seconds with the setpoint
                Dim plotSegment As Boolean = False
                ' PgmInstruction, dataPoint and Loop segments add no time; AbsoluteTemp is drawn
                ' as a 1-second step; a Temperature segment with RampRate of zero or less is not
                ' drawn and leaves the setpoint unchanged.
                Select Case aSegment.SegType
                    Case Segments.SegmentType.PgmInstruction
                        'Do nothing
                    Case Segments.SegmentType.dataPoint
                        'Do nothing
                    Case Segments.SegmentType.AbsoluteTemp
                        PlateSP = aSegment.TargetSP
                        currSegmentDuration = New TimeSpan(0, 0, 1) 'just diplay a step change
                        plotSegment = True
                    Case Segments.SegmentType.Duration
                        currSegmentDuration = aSegment.Duration
                        plotSegment = True
                    Case Segments.SegmentType.Temperature
                        Dim YDiff As Decimal
                        Dim seconds As Decimal
                        If aSegment.RampRate > 0 Then
                            YDiff = Math.Abs((PlateSP - aSegment.TargetSP))
                            ' RampRate is treated as degrees per minute: ramping from 25 to 85 at
                            ' a rate of 10 gives 60*60/10 = 360 s.
                            seconds = (YDiff * 60) / aSegment.RampRate
                            currSegmentDuration = TimeSpan.FromSeconds(seconds)
                            PlateSP = aSegment.TargetSP
                            plotSegment = True
                        End If
                    Case Segments.SegmentType.Loop
                        'Do nothing
                End Select
                ' This fires once, on the first segment whose end (time so far plus its duration)
                ' reaches the offset; the test runs for every segment type.
                If Not (firstSegment) And (fullProfileMaxTime + currSegmentDuration) >= StartOffSet Then
                    firstSegment = True 'set this incase there are two segments to display a step change together showing the target setpoint for the run
                    If aSegment.SegType = Segments.SegmentType.Temperature Then
                        ' The point is interpolated inside the ramp. Example: a segment starting
                        ' at 600 s ramps from 25 to 85 over 360 s, with an offset of 780 s. The
                        ' lead-in is 180 s, the fraction is 0.5, and the start temperature is 25 +
                        ' 60*0.5 = 55, rounded to a whole Int16.
                        LeadInTime = StartOffSet.Subtract(fullProfileMaxTime)
                        Dim fullDuration = currSegmentDuration.TotalSeconds
                        Dim currentStartTime = LeadInTime.TotalSeconds
                        FractionOfSegmentComplete = currentStartTime / fullDuration
                        Dim StartTemp As Int16 = ((((PlateSP - prevSetPoint) * FractionOfSegmentComplete) + prevSetPoint))
                        ' TimeSpan.Zero.Minutes is 0, so this start point adds no x step.
                        WaveformGraphProfile.Plots(0).PlotYAppend(StartTemp, TimeSpan.Zero.Minutes)
                    ElseIf aSegment.SegType = Segments.SegmentType.Duration Then
                        WaveformGraphProfile.Plots(0).PlotYAppend(PlateSP, TimeSpan.Zero.Minutes)
                    End If
                    ' Keeps only the part after the offset; in the example, 600 + 360 - 780 = 180
                    ' s remain.
                    currSegmentDuration = (fullProfileMaxTime + currSegmentDuration) - StartOffSet
                End If

                If plotSegment Then
                    ' Once firstSegment is set, every later drawn segment passes this test, so
                    ' fullProfileMaxTime no longer affects what is plotted.
                    If fullProfileMaxTime >= StartOffSet Or firstSegment = True Then
                        WaveformPlotProfileData.PlotYAppend(PlateSP, currSegmentDuration.TotalSeconds)
                    End If

                    'maintain where we've up to in the full run
                    fullProfileMaxTime = fullProfileMaxTime.Add(currSegmentDuration)
                End If

                ' Updated on every iteration, including segments that are not drawn, so in the
                ' next segment it holds the setpoint reached before that segment.
                prevSetPoint = PlateSP 'use this to display step change at start of a profile. i.e show just before the current segment at its previous setpoint.
            Next
        End If

        WaveformGraphProfile.ResumeLayout(False)
        WaveformGraphProfile.Refresh()
    End Sub

    ''' <summary>
    ''' Draws from time zero: one point at the first segment's setpoint, then one point per drawn
    ''' segment, each placed its duration further along x than the previous point.
    ''' fullProfileMaxTime ends as the total drawn time.
    ''' </summary>
    Public Sub UpdateProfileNoStartOffset(ByRef _segments As List(Of Recipe.Segments))
        WaveformGraphProfile.SuspendLayout()

        WaveformPlotProfileData.ClearData()

        If _segments.Count > 0 Then
            Dim currSegmentDuration As New TimeSpan(0, 0, 0)
            fullProfileMaxTime = New TimeSpan(0, 0, 0)
            ' Starting from the first segment's own target means a leading Temperature segment
            ' toward that same target takes 0 s.
            Dim PlateSP As Int16 = _segments(0).TargetSP

            ' The starting point goes to Plots(0) with no x step.
            WaveformGraphProfile.Plots(0).PlotYAppend(PlateSP, currSegmentDuration)

            For i = 0 To _segments.Count - 1
                Dim aSegment As Segments = _segments(i)
                'plot on the profile graph the duration in seconds with the setpoint
                Dim plotSegment As Boolean = False
                Select Case aSegment.SegType
                    Case Segments.SegmentType.PgmInstruction
                        'Do nothing
                    Case Segments.SegmentType.dataPoint
                        'Do nothing
                    Case Segments.SegmentType.AbsoluteTemp
                        PlateSP = aSegment.TargetSP
                        currSegmentDuration = New TimeSpan(0, 0, 1) 'just diplay a step change
                        plotSegment = True
                    Case Segments.SegmentType.Duration
                        currSegmentDuration = aSegment.Duration
                        plotSegment = True
                    Case Segments.SegmentType.Temperature
                        Dim YDiff As Decimal
                        Dim seconds As Decimal
                        If aSegment.RampRate > 0 Then
                            YDiff = Math.Abs((PlateSP - aSegment.TargetSP))
                            seconds = (YDiff * 60) / aSegment.RampRate
                            currSegmentDuration = TimeSpan.FromSeconds(seconds)
                            PlateSP = aSegment.TargetSP
                            plotSegment = True
                        End If
                    Case Segments.SegmentType.Loop
                        'Do nothing
                End Select

                If plotSegment Then
                    ' Each point carries the setpoint in force at the end of its segment, so a
                    ' ramp runs from the previous point to the new target over the ramp time.
                    WaveformPlotProfileData.PlotYAppend(PlateSP, currSegmentDuration.TotalSeconds)
                    fullProfileMaxTime = fullProfileMaxTime.Add(currSegmentDuration)
                End If
            Next
        End If

        WaveformGraphProfile.ResumeLayout(False)
        WaveformGraphProfile.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the total that UpdateProfileNoStartOffset leaves in fullProfileMaxTime, or zero for
    ''' an empty list, without touching the graph. The duration rules are repeated in all three
    ''' methods and must be changed together.
    ''' </summary>
    Public Function ProfileLength(ByRef _segments As List(Of Recipe.Segments)) As TimeSpan

        Dim profileDuration As New TimeSpan(0, 0, 0)
        If _segments.Count > 0 Then
            Dim currSegmentDuration As New TimeSpan(0, 0, 0)
            profileDuration = New TimeSpan(0, 0, 0)
            Dim PlateSP As Int16 = _segments(0).TargetSP

            For i = 0 To _segments.Count - 1
                Dim aSegment As Segments = _segments(i)
                'plot on the profile graph the duration in seconds with the setpoint
                Dim plotSegment As Boolean = False
                Select Case aSegment.SegType
                    Case Segments.SegmentType.PgmInstruction
                        'Do nothing
                    Case Segments.SegmentType.dataPoint
                        'Do nothing
                    Case Segments.SegmentType.AbsoluteTemp
                        PlateSP = aSegment.TargetSP
                        currSegmentDuration = New TimeSpan(0, 0, 1) 'just diplay a step change
                        plotSegment = True
                    Case Segments.SegmentType.Duration
                        currSegmentDuration = aSegment.Duration
                        plotSegment = True
                    Case Segments.SegmentType.Temperature
                        Dim YDiff As Decimal
                        Dim seconds As Decimal
                        If aSegment.RampRate > 0 Then
                            YDiff = Math.Abs((PlateSP - aSegment.TargetSP))
                            seconds = (YDiff * 60) / aSegment.RampRate
                            currSegmentDuration = TimeSpan.FromSeconds(seconds)
                            PlateSP = aSegment.TargetSP
                            plotSegment = True
                        End If
                    Case Segments.SegmentType.Loop
                        'Do nothing
                End Select

                If plotSegment Then
                    profileDuration = profileDuration.Add(currSegmentDuration)
                End If
            Next
        End If
        Return profileDuration

    End Function

    Public Function GetBitmap() As Bitmap
        ' A new 32-bit RGB bitmap is made on each call, so the caller owns and disposes it; it
        ' captures the graph at its current size and zoom.
        Dim profileImage As New Bitmap(WaveformGraphProfile.Width, WaveformGraphProfile.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        WaveformGraphProfile.DrawToBitmap(profileImage, New Rectangle(0, 0, WaveformGraphProfile.Width, WaveformGraphProfile.Height))
        Return profileImage
    End Function

    ''' <summary>
    ''' Same reset as a right click, and only while the elapsed-time axis is showing.
    ''' SetupRangeXscale then rounds the current range out to whole minutes and writes it back
    ''' through the ByRef property argument.
    ''' </summary>
    Public Sub ForceZoomOut()
        If WaveformGraphProfile.XAxes(0).Visible = True Then
            zoomLevel = 1
            zoomMin = Double.MinValue
            zoomMax = Double.MaxValue

            SetupRangeXscale(WaveformGraphProfile.XAxes(0).Range)
        End If
    End Sub
#End Region

#Region "Properties"
    Public Property TimerRequired() As Boolean
        Get
            ' The timer drives live sampling and axis growth; disabling it freezes both.
            Return Timer1sec.Enabled
        End Get
        Set(ByVal value As Boolean)
            Timer1sec.Enabled = value
        End Set
    End Property

    Public Property ShowFullProfile As Boolean
        Get
            Return WaveformPlotProfileData.Visible
        End Get
        Set(value As Boolean)
            ' Showing the plot switches to the elapsed-time axis; hiding it leaves the axes as
            ' they are and only updates the grids.
            WaveformPlotProfileData.Visible = value
            If value = True Then
                WaveformGraphProfile.XAxes(0).Visible = True
                WaveformGraphProfile.XAxes(1).Visible = False
            End If
            ChangeGridVisibleStatus()
        End Set
    End Property
    Public Property ShowRunTimeData As Boolean
        Get
            Return WaveformPlotRunData.Visible
        End Get
        Set(value As Boolean)
            WaveformPlotRunData.Visible = value
            If value = True Then
                WaveformGraphProfile.XAxes(0).Visible = True
                WaveformGraphProfile.XAxes(1).Visible = False
            End If
            ChangeGridVisibleStatus()
        End Set
    End Property
    Public Property ShowLastMinute As Boolean
        Get
            Return _showLastMinute
        End Get
        Set(value As Boolean)
            _showLastMinute = value

            ' Changes which branch SetupRangeXscale takes and resets the graph's interactive zoom
            ' and pan.
            customCurrentTime.AlignSeconds = value 'ensures that the time shown is always rounded to the nearest minute to show. 
            WaveformGraphProfile.ResetZoomPan()
        End Set
    End Property

    Public Property ShowCurrentData As Boolean
        Get
            Return WaveformPlotLast30Mins.Visible
        End Get
        Set(value As Boolean)
            ' Showing this plot switches to the clock-time axis, which SetupRangeXscale limits to
            ' the last 900 s unless ShowLastMinute is set.
            WaveformPlotLast30Mins.Visible = value
            If value = True Then
                WaveformGraphProfile.XAxes(0).Visible = False
                WaveformGraphProfile.XAxes(1).Visible = True
            End If
            ChangeGridVisibleStatus()
        End Set
    End Property
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Show Grid if the XAxes used is a timerelated axes. 
    ''' </summary>
    Private Sub ChangeGridVisibleStatus()
        ' The elapsed-axis grid is shown when either the profile plot or the run plot is visible;
        ' the clock-axis grid follows the Last30Mins plot.
        If WaveformPlotProfileData.Visible = True Or WaveformPlotRunData.Visible = True Then
            WaveformGraphProfile.XAxes(0).MajorDivisions.GridVisible = True
        Else
            WaveformGraphProfile.XAxes(0).MajorDivisions.GridVisible = False
        End If

        If WaveformPlotLast30Mins.Visible Then
            WaveformGraphProfile.XAxes(1).MajorDivisions.GridVisible = True
        Else
            WaveformGraphProfile.XAxes(1).MajorDivisions.GridVisible = False
        End If
    End Sub

    Private Sub Timer1sec_Tick(sender As Object, e As EventArgs) Handles Timer1sec.Tick
        WaveformGraphProfile.SuspendLayout()
        Dim now As DateTime = DateTime.Now
        Dim ts = now.Subtract(lastUpdateTime)
        ' Clamped so that a clock set backwards never plots a negative step.
        If ts < TimeSpan.Zero Then
            ts = TimeSpan.Zero
        End If
        totalTime = totalTime.Add(ts)
        If recordRunData Then
            WaveformGraphProfile.Plots(1).PlotYAppend(CRF1.Status.Instance.PlateTemperature, ts)
        End If
        If Not ts < TimeSpan.Zero Then
            ' Plots(2) gets a sample on every tick, whether or not a run is being recorded.
            WaveformGraphProfile.Plots(2).PlotYAppend(CRF1.Status.Instance.PlateTemperature, ts)
        End If
        lastUpdateTime = now
        WaveformGraphProfile.ResumeLayout(False)

        Dim maxX As Double = 0, LastX As Double = 0, FullProX As Double = 0, y As Double
        ' HistoryCount - 1 > 0 needs at least two points; with fewer, that plot contributes 0 to
        ' the axis end.
        Dim index As Integer = WaveformGraphProfile.Plots(0).HistoryCount - 1
        If index > 0 Then
            WaveformGraphProfile.Plots(0).GetDataPoint(index, LastX, y)
        End If
        index = WaveformGraphProfile.Plots(1).HistoryCount - 1
        If index > 0 Then
            WaveformGraphProfile.Plots(1).GetDataPoint(index, FullProX, y)
        End If
        ' The larger last x of Plots(0) and Plots(1) sets the end of the elapsed axis.
        If FullProX > LastX Then
            maxX = FullProX
        Else
            maxX = LastX
        End If

        ' With nothing plotted, the axis shows 0 to 60.
        If maxX <= 0 Then 'No data has been drawn yet use standard time of 1 minute.
            maxX = 60
        End If

        ' The elapsed axis always restarts at 0 here, so a zoom window set by clicking lasts only
        ' until the next tick.
        WaveformGraphProfile.XAxes(0).Range = New Range(0, maxX)
        If recordRunData Then
            WaveformGraphProfile.Update()
        End If
    End Sub

    Private Sub WaveformGraphProfile_MouseClick(sender As Object, e As MouseEventArgs) Handles WaveformGraphProfile.MouseClick
        'right mouse zoom to original
        If WaveformGraphProfile.XAxes(0).Visible = True Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                zoomLevel = 1
                zoomMin = Double.MinValue
                zoomMax = Double.MaxValue
                SetupRangeXscale(WaveformGraphProfile.XAxes(0).Range)
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                'minimum zoom = 60 seconds
                If zoomMax - zoomMin > 60 Then
                    Dim Location As PointF = WaveformGraphProfile.PointToVirtual(New Point(e.X, e.Y))
                    ' Location.X is used as a fraction of the plot width mapped onto the visible
                    ' range: 0.5 on a 0-3600 range gives 1800.
                    Dim xPos = ((WaveformGraphProfile.XAxes(0).Range.Maximum - WaveformGraphProfile.XAxes(0).Range.Minimum) * Location.X) + WaveformGraphProfile.XAxes(0).Range.Minimum
                    zoomLevel += 1
                    Dim currentRange As Double = WaveformGraphProfile.XAxes(0).Range.Maximum - WaveformGraphProfile.XAxes(0).Range.Minimum
                    ' Each click divides the current visible range by the new level, so the zoom
                    ' compounds. Example: 0-3600 visible, click at 1800, level 2: newRange 1800,
                    ' half 900, giving a window of 900 to 2700.
                    Dim newRange As Double = currentRange / zoomLevel
                    Dim halfRange As Double = newRange / 2
                    If xPos >= halfRange Then
                        zoomMin = xPos - halfRange
                        ' The window runs from half a range before the click to half a range after
                        ' it.
                        zoomMax = xPos + halfRange
                    Else
                        ' Near the left edge the window is pinned at 0 rather than going negative:
                        ' a click at 300 with newRange 1800 gives 0-1800.
                        zoomMin = 0
                        zoomMax = newRange
                    End If

                    ' Because this is a ByRef property argument, VB writes the computed window
                    ' back into the axis range after the call.
                    SetupRangeXscale(WaveformGraphProfile.XAxes(0).Range)
                End If

            End If
        End If
    End Sub

    Private Sub WaveformGraphProfile_XAxesChanged(sender As Object, e As CollectionChangeEventArgs) Handles WaveformGraphProfile.XAxesChanged
        ' Routes a newly added axis through the same rounding as range changes.
        Dim axis As XAxis = e.Element
        SetupRangeXscale(axis.Range)
    End Sub

    Private Sub WaveformGraphProfile_XAxisRangeChanged(sender As Object, e As XAxisEventArgs) Handles WaveformGraphProfile.XAxisRangeChanged
        Dim Axis As XAxis = e.XAxis
        ' Every range change, whether from user interaction or from code, is adjusted here before
        ' the graph keeps it.
        SetupRangeXscale(Axis.Range)
    End Sub

    ''' <summary>
    ''' Replaces the caller's Range with the adjusted one; when an axis Range property is passed, VB
    ''' copies the result back to the axis.
    ''' </summary>
    Private Sub SetupRangeXscale(ByRef axisRange As Range)
        Dim x1 As Double
        Dim x2 As Double

        If _showLastMinute = False Then
            If WaveformPlotLast30Mins.Visible Then
                'align the 2 end times to refect the times which need to be displayed as this is a dyanmic graph
                x2 = Math.Ceiling(axisRange.Maximum / 60) * 60
                If axisRange.Maximum - axisRange.Minimum > 900 Then
                    x1 = axisRange.Maximum - 900
                Else
                    x1 = axisRange.Minimum
                End If
                x1 = Math.Floor(x1 / 60) * 60
            Else
                If zoomLevel = 1 Then
                    'align the 2 end times to reflect the times which need to be displayed as this is a dynamic graph
                    x2 = Math.Ceiling(axisRange.Maximum / 60) * 60

                    ' Unzoomed ranges are rounded outward to whole minutes: 5-125 becomes 0-180.
                    x1 = Math.Floor(axisRange.Minimum / 60) * 60
                Else
                    ' The zoom window is used as stored, with no minute rounding.
                    x1 = zoomMin
                    x2 = zoomMax
                End If
            End If
        Else
            ' Shows the 60 s ending at the current maximum, or 0-60 before a minute has passed.
            If axisRange.Maximum > 60 Then
                x2 = axisRange.Maximum
                x1 = x2 - 60
            Else
                x1 = 0
                x2 = 60
            End If
        End If

        axisRange = New Range(x1, x2)
    End Sub
#End Region


End Class
