''' <summary>
''' Form for editing a duration, split into hours, minutes and seconds. GetNewTime reads back only
''' the up-down controls.
''' </summary>
Public Class FrmDurationEntry
    Public Sub New(ByVal _currentTime As TimeSpan)

        InitializeComponent()
        ' Hours excludes whole days, so 25:00:00 shows 01.
        TextBoxHrs.Text = String.Format("{0:00}", _currentTime.Hours)
        TextBoxMins.Text = String.Format("{0:00}", _currentTime.Minutes)
        TextBoxSecs.Text = String.Format("{0:00}", _currentTime.Seconds)
        NumericUpDownHours.Value = _currentTime.Hours
        NumericUpDownMins.Value = _currentTime.Minutes
        NumericUpDownSecs.Value = _currentTime.Seconds


    End Sub

    Public Function GetNewTime() As TimeSpan
        Dim _time As New TimeSpan(CInt(NumericUpDownHours.Value), CInt(NumericUpDownMins.Value), CInt(NumericUpDownSecs.Value))
        Return _time
    End Function
End Class
