'This is the interface between Datalogging and the Calling program (ProgrammerDisplay)
Public Class Datalogging
    ''' <summary>
    ''' Elapsed runs OnTimerEventMS on a thread-pool thread, so a tick can run while EndLogging
    ''' saves; both use SyncLock on _currentTestLog.
    ''' </summary>
    Private _myTimerLogEvent As New Timers.Timer(1000)
    Private _currentTestLog As New TestReport
    Private _fullFilePath As String
    Private _timeStartLogging As DateTime
    ''' <summary>
    ''' Created on the first read of Instance, so every caller shares one timer and one report.
    ''' </summary>
    Private Shared _instance As Datalogging = Nothing
    Private Sub New()
        _myTimerLogEvent.Interval = 1000
        AddHandler _myTimerLogEvent.Elapsed, AddressOf OnTimerEventMS
    End Sub
    Public Shared ReadOnly Property Instance() As Datalogging
        Get
            If _instance Is Nothing Then
                _instance = New Datalogging
            End If
            Return _instance
        End Get
    End Property
    Public Function IsLogging() As Boolean
        ' Enabled is true from Start until Stop, so it doubles as the "logging in progress" flag.
        Return _myTimerLogEvent.Enabled
    End Function
    Public Sub StartLogging(ByVal fullPath As String, ByVal logRate As Double)
        ' Clears whatever report Report currently holds, including one assigned through the
        ' setter.
        _currentTestLog.ClearData()
        _fullFilePath = fullPath
        ' Adjust logging interval
        _myTimerLogEvent.Interval = logRate * 1000 ' Report in Seconds history in msec
        ' Taken before Start so every sample's ts is the elapsed time since this moment.
        _timeStartLogging = DateTime.Now() ' set start time of log
        _myTimerLogEvent.Start()
    End Sub
    Public Sub EndLogging()
        ' Saving only while running means a second EndLogging call writes nothing.
        If _myTimerLogEvent.Enabled Then
            _myTimerLogEvent.Stop()
            ' A tick already running adds its sample before the save, not during it.
            SyncLock _currentTestLog
                SaveLog()
            End SyncLock
        End If
    End Sub
    Public Property Report() As TestReport
        Get
            Return _currentTestLog
        End Get
        Set(ByVal value As TestReport)
            _currentTestLog = value
        End Set
    End Property
    Private Sub SaveLog()
        Dim tempFullPath As String
        If Not Utilities.FileControl.CheckFolderExists(_fullFilePath) Then
            MsgBox("The network location cannot be reached, please contact your system Administrator." & Chr(13) & Chr(13) & "Application using default locations", MsgBoxStyle.Critical, "Network Error")
            ' Falls back to the default log folder plus the report's own TestDateFile name.
            tempFullPath = CRF1.DefaultPaths.DefaultLogPath() & _currentTestLog.TestDateFile
        Else
            tempFullPath = _fullFilePath
        End If

        Utilities.FileControl.SaveDataCryptGz(tempFullPath, _currentTestLog)
        If CRF1.Config.Instance.Application.Report.TSVLlogEnabled Then

            Dim logReport As New UC_Report
            ' The TSV report is written only when enabled in config, after the main file has been
            ' saved.
            logReport.CreateLogReportTsf(_currentTestLog, False)
        End If
    End Sub
    Private Sub OnTimerEventMS(ByVal source As Object, ByVal e As Timers.ElapsedEventArgs)
        Dim now As Date = DateTime.Now
        Dim ts = now.Subtract(_timeStartLogging)
#If Not DEBUG Then
        ' In release builds, ticks whose elapsed time is negative are skipped; debug builds log
        ' every tick.
        If ts.TotalSeconds >= 0 Then
#End If
        'DataLogging
        SyncLock _currentTestLog
            _currentTestLog.AddData(CDec(CRF1.Status.Instance.PlateTemperature), CDec(CRF1.Status.Instance.SetTemperature), CDec(CRF1.Status.Instance.HeaterPower), CByte(CRF1.Status.Instance.CurrentSegment), ts, CDec(CRF1.Status.Instance.HeaterPower), CDec(CRF1.Status.Instance.CoolerPower), CRF1.Status.Instance.FPSCStatus)
        End SyncLock
#If Not DEBUG Then
        End If
#End If
    End Sub

End Class
