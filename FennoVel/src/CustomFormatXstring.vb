' Formatters that turn a numeric axis value, read as seconds or as a plain number, into label text
' for NationalInstruments.UI. The first shows the value as elapsed hh:mm:ss, the second adds it to
' a stored start time to show a clock time, and the third shows two decimals with a replaced
' separator.
Imports NationalInstruments.UI
Imports Utilities.SplitDecimal

Public Class customFormatStringZeroStart
    Inherits FormatString

    Public Overrides Function FormatDouble(value As Double) As String
        Dim time As TimeSpan = TimeSpan.FromSeconds(value)
        ' Only the Hours, Minutes and Seconds parts are used, so whole days drop out: 3725 gives
        ' 01:02:05, but 90000 gives 01:00:00.
        Return String.Format("{0:00}:{1:00}:{2:00}", _
                                                time.Hours, time.Minutes, time.Seconds)
    End Function

End Class
Public Class customFormatStringCurrentTime
    Inherits FormatString
    Private _alignSeconds As Boolean = False
    Dim _startTime As System.DateTime = New DateTime(DateTime.Now.Year, _
                                                         DateTime.Now.Month, _
                                                         DateTime.Now.Day, _
                                                         DateTime.Now.Hour, _
                                                         DateTime.Now.Minute, _
                                                         0)
    Public Sub New(ByVal startTime As System.DateTime)
        ' AlignSeconds can only be set after the object exists, so this check always sees the
        ' default False and zeroes the seconds.
        If (Not _alignSeconds) Then
            _startTime = New DateTime(startTime.Year, _
                                                         startTime.Month, _
                                                         startTime.Day, _
                                                         startTime.Hour, _
                                                         startTime.Minute, _
                                                         0)
        Else
            _startTime = startTime
        End If
    End Sub

    Public Property AlignSeconds() As Boolean
        Get
            Return _alignSeconds
        End Get
        Set(value As Boolean)
            _alignSeconds = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the current clock, and unlike the constructor it honours AlignSeconds, so the
    ''' seconds are kept only when it is True.
    ''' </summary>
    Public Sub ResetTime()
        _startTime = DateTime.Now
        If (Not _alignSeconds) Then
            _startTime = New DateTime(_startTime.Year, _
                                                             _startTime.Month, _
                                                             _startTime.Day, _
                                                             _startTime.Hour, _
                                                             _startTime.Minute, _
                                                             0)
        End If
    End Sub

    Public Overrides Function FormatDouble(value As Double) As String
        Dim time As TimeSpan = TimeSpan.FromSeconds(value)
        ' With a start of 14:30:00 and a value of 95, this gives 14:31:35. Past midnight the clock
        ' wraps to 00.
        Dim newTime As DateTime = Me._startTime.Add(time)
        Return String.Format("{0:00}:{1:00}:{2:00}", _
                                                newTime.Hour, newTime.Minute, newTime.Second)
    End Function

    Public Function GetStartTime() As Date
        Return _startTime
    End Function

End Class
Public Class customFormatStringYaxis
    Inherits FormatString


    Public Overrides Function FormatDouble(value As Double) As String

        Dim x As String = String.Format("{0:0.00}", value)

        ' The "." is replaced only if the current culture put a "." into x.
        Return x.Replace(".", DecimalFactorSeperator())

    End Function
End Class
