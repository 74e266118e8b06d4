Option Compare Text

Imports CRF1
Imports Utilities
Imports System.IO

Partial Public Class UC_Diagnostics
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Sends the profile number, duration, head and name from the controls, then shows the TXData
    ''' buffer that was passed to the call.
    ''' </summary>
    Private Sub ButtonGetProfile_Click(sender As Object, e As EventArgs) Handles ButtonGetProfile.Click

        ' An upper bound of 256 gives 257 elements (indexes 0 to 256), so the hex display always
        ' has 257 two-digit entries, whatever the reply length.
        Dim TXData(256) As Byte
        Dim RXData(256) As Byte

        Dim serialComms As Comms.Serial

        serialComms = Comms.Serial.Instance

        Dim display As String
        display = serialComms.GetProfileFendelia(NumericUpDownProfileNo.Value, NumericUpDownDuration.Value, NumericUpDownProfileHead.Value, TextBoxProfileProfileName.Text, TXData)

        Select Case display

            ' Because of Option Compare Text, this case and every Select Case on display in this
            ' file compare as text. The empty result is the only success case.
            Case ""
                ' All success

                ' Display reponse
                Dim hexValue As New Text.StringBuilder(TXData.Length * 2)
                ' Hex gives no leading zero, so PadLeft makes every byte two digits: 10 becomes
                ' "0A " and 255 becomes "FF ". A trailing space is left after the last byte.
                For Each b In TXData
                    hexValue.Append(Hex(b).PadLeft(2, "0"c))
                    hexValue.Append(" ")
                Next
                TextBoxResponseHex.Text = hexValue.ToString

                TextBoxResponseDec.Text = ByteArrayToString.Convert(TXData)

            Case Else
                MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                TextBoxLastError.Text = display

        End Select

    End Sub

    ''' <summary>
    ''' Sends the direction, P, I, D and status values from the up-down controls. The result is
    ''' shown in the same way as the other single commands.
    ''' </summary>
    Private Sub ButtonSetPandI_Click(sender As Object, e As EventArgs) Handles ButtonSetPandI.Click

        Dim TXData(256) As Byte
        Dim RXData(256) As Byte

        Dim serialComms As Comms.Serial

        serialComms = Comms.Serial.Instance

        Dim display As String
        display = serialComms.PandIFendelia(NumericUpDownPIDirection.Value, NumericUpDownSentP.Value, NumericUpDownSentI.Value, NumericUpDownSentD.Value, NumericUpDownStatus.Value, TXData)

        Select Case display

            Case ""
                ' All success

                ' Display reponse
                Dim hexValue As New Text.StringBuilder(TXData.Length * 2)
                For Each b In TXData
                    hexValue.Append(Hex(b).PadLeft(2, "0"c))
                    hexValue.Append(" ")
                Next
                TextBoxResponseHex.Text = hexValue.ToString

                TextBoxResponseDec.Text = ByteArrayToString.Convert(TXData)

            Case Else
                MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                TextBoxLastError.Text = display

        End Select

    End Sub

    ''' <summary>
    ''' Reads one meter sample. It shows the fields as text, adds a row to the top of the meter
    ''' grid, and appends the measured and set-point temperatures to the profile graph.
    ''' </summary>
    Private Sub ButtonMeter_Click(sender As Object, e As EventArgs) Handles ButtonMeter.Click

        Dim TXData(256) As Byte
        Dim RXData(256) As Byte

        Dim display As String
        ' Static, so it keeps its value between clicks. FromOADate(0) marks that no successful
        ' sample has been taken yet.
        Static LastSampleTime As DateTime = DateTime.FromOADate(0)
        Dim profileTimeSecs As Double = 0

        Dim SetPoint As Decimal
        Dim TemperatureMeasured As Decimal
        Dim CurrentSegmentType As Integer
        Dim ReadyLight As Boolean
        Dim NucleateEnergise As Boolean
        Dim CrystalEnergise As Boolean
        Dim CirculatorFlow As Boolean
        Dim SpareOutput As Boolean
        Dim FPSCStatus As Byte
        Dim HeaterPower As Byte
        Dim CoolingPower As Byte
        Dim CurrentState As Byte
        Dim CurrentProfile As Byte
        Dim CurrentSegment As Byte
        Dim SecondsLeftInSegment As Double
        Dim SecondsLeftInProfile As Double

        ' The locals are passed in the order the call expects, and SecondsLeftInProfile comes
        ' before SecondsLeftInSegment. Whatever the call leaves in them is what gets shown, logged
        ' and plotted.
        display = Comms.Serial.Instance.MeterFendelia(SetPoint, TemperatureMeasured, CurrentSegmentType, ReadyLight, NucleateEnergise, CrystalEnergise, CirculatorFlow, SpareOutput, FPSCStatus, HeaterPower, CoolingPower, CurrentState, CurrentProfile, CurrentSegment, SecondsLeftInProfile, SecondsLeftInSegment, TXData)

        Select Case display

            Case ""
                ' All success

                Dim hexValue As New Text.StringBuilder(TXData.Length * 2)
                For Each b In TXData
                    hexValue.Append(Hex(b).PadLeft(2, "0"c))
                    hexValue.Append(" ")
                Next
                TextBoxResponseHex.Text = hexValue.ToString

                ' The labels do not all follow the variable names: "Cycle" shows CrystalEnergise
                ' and "Heater" shows CirculatorFlow. SpareOutput is not in this text and appears
                ' only in the grid row.
                TextBoxResponseDec.Text = "Set Point:" & SetPoint
                TextBoxResponseDec.Text &= " Measured Temp:" & TemperatureMeasured
                TextBoxResponseDec.Text &= " Current Seg Type:" & CurrentSegmentType
                TextBoxResponseDec.Text &= " Ready Light:" & ReadyLight
                TextBoxResponseDec.Text &= " Nucleate:" & NucleateEnergise
                TextBoxResponseDec.Text &= " Cycle:" & CrystalEnergise
                TextBoxResponseDec.Text &= " Heater:" & CirculatorFlow
                TextBoxResponseDec.Text &= " FPSCStatus:" & FPSCStatus
                TextBoxResponseDec.Text &= " HeaterPower:" & HeaterPower
                TextBoxResponseDec.Text &= " CoolingPower:" & CoolingPower
                TextBoxResponseDec.Text &= " CurrentState:" & CurrentState
                TextBoxResponseDec.Text &= " CurrentProfile:" & CurrentProfile
                TextBoxResponseDec.Text &= " CurrentSegment:" & CurrentSegment
                TextBoxResponseDec.Text &= " SecondLeftInProfile:" & SecondsLeftInProfile
                TextBoxResponseDec.Text &= " SecondLeftInSegment:" & SecondsLeftInSegment

                ' Add to the table.
                DataGridViewMeter.Rows.Insert(0, Now.ToString("HH:mm:ss"), SetPoint.ToString, TemperatureMeasured.ToString, CurrentSegmentType.ToString, IIf(ReadyLight, "True", "False"), IIf(NucleateEnergise, "True", "False"), IIf(CrystalEnergise, "True", "False"), IIf(CirculatorFlow, "True", "False"), IIf(SpareOutput, "True", "False"), FPSCStatus.ToString, HeaterPower.ToString, CoolingPower.ToString, CurrentState.ToString, CurrentProfile.ToString, CurrentSegment.ToString, SecondsLeftInProfile.ToString, SecondsLeftInSegment.ToString)

                ' Caluclate profile time as we are updating the charts
                If LastSampleTime <> DateTime.FromOADate(0) Then
                    ' This is the gap since the previous successful sample, not the time since the
                    ' profile started. For example, samples 5 seconds apart give 5, and the first
                    ' sample after start gives 0.
                    profileTimeSecs = (Now - LastSampleTime).TotalSeconds
                Else
                    profileTimeSecs = 0
                End If

                ' Plot 1 takes the measured temperature and plot 0 the set point.
                ' ButtonClear_Click clears the same two indexes.
                ProfileGraphControlFendelia.WaveformGraphProfile.Plots.Item(1).PlotYAppend(Convert.ToDouble(TemperatureMeasured), profileTimeSecs)
                ProfileGraphControlFendelia.WaveformGraphProfile.Plots.Item(0).PlotYAppend(Convert.ToDouble(SetPoint), profileTimeSecs)

                ' Remember this time
                LastSampleTime = Now

            ' A failed read leaves LastSampleTime unchanged. The next successful gap therefore
            ' counts from the last good sample.
            Case Else
                MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                TextBoxLastError.Text = display

        End Select

    End Sub

    Private Sub NumericUpDownPIDirection_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownPIDirection.ValueChanged

        NumericUpDownSentP.Enabled = (NumericUpDownPIDirection.Value = 0)
        NumericUpDownSentI.Enabled = (NumericUpDownPIDirection.Value = 0)
        NumericUpDownSentD.Enabled = (NumericUpDownPIDirection.Value = 0)

    End Sub

    ''' <summary>
    ''' Builds a CSV text from the meter grid, with every field in double quotes. It writes the text
    ''' to a time-stamped file under the FendeliaMeter folder of DefaultBasePath.
    ''' </summary>
    Private Sub ButtonSaveAsCSV_Click(sender As Object, e As EventArgs) Handles ButtonSaveAsCSV.Click

        Dim OutputText As String = ""

        ' column headers
        For Each c As DataGridViewColumn In DataGridViewMeter.Columns
            OutputText &= """" & c.HeaderText & ""","
        Next
        ' Each field is added with a trailing comma, and the last one is cut off here: headers
        ' Time and SetPoint give "Time","SetPoint",  and then "Time","SetPoint". With no columns
        ' the text is empty, and Substring(0, -1) throws.
        OutputText = OutputText.Substring(0, OutputText.Length - 1)
        OutputText &= Environment.NewLine

        ' Rows
        For Each r As DataGridViewRow In DataGridViewMeter.Rows
            ' A cell whose Value is Nothing is written as an empty quoted field, so each line
            ' keeps one field per column.
            For Each dgvc As DataGridViewCell In r.Cells

                If dgvc.Value IsNot Nothing Then
                    OutputText &= """" & dgvc.Value.ToString & ""","
                Else
                    OutputText &= """"","
                End If

            Next
            ' Removes the comma after the row's last cell, just as is done for the header line.
            OutputText = OutputText.Substring(0, OutputText.Length - 1)
            OutputText &= Environment.NewLine

        Next

        ' Write the string to a file.
        System.IO.Directory.CreateDirectory(CRF1.DefaultPaths.DefaultBasePath & "FendeliaMeter")
        Dim file As System.IO.TextWriter
        ' The file name holds the day-month-year and hour-minute-second. hh is the 12-hour hour.
        ' The folder is created just before, because StreamWriter does not create missing folders,
        ' and CreateDirectory does nothing if the folder exists.
        file = New StreamWriter(CRF1.DefaultPaths.DefaultBasePath & "FendeliaMeter/" & "Meter-[" & Now.ToString("dd-MM-yy hh-mm-ss") & "].CSV")
        file.Write(OutputText)
        file.Close()

    End Sub

    ''' <summary>
    ''' Empties the meter grid and both graph plots, and resets the X axis to 0 to 60.
    ''' LastSampleTime in ButtonMeter_Click is not reset, so the first sample after a clear still
    ''' gets the gap since the last reading.
    ''' </summary>
    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click

        DataGridViewMeter.Rows.Clear()

        CType(ProfileGraphControlFendelia.WaveformGraphProfile.Plots.Item(1), NationalInstruments.UI.Plot).ClearData()
        CType(ProfileGraphControlFendelia.WaveformGraphProfile.Plots.Item(0), NationalInstruments.UI.Plot).ClearData()

        CType(ProfileGraphControlFendelia.WaveformGraphProfile.XAxes.Item(0), NationalInstruments.UI.Scale).Range = New NationalInstruments.UI.Range(0, 60)

    End Sub

    ''' <summary>
    ''' The selected combo index is sent as the state value, so the item order in ComboBoxMeterState
    ''' must match the state numbers. An index of -1 means nothing is selected and nothing is sent.
    ''' </summary>
    Private Sub ButtonMeterSetState_Click(sender As Object, e As EventArgs) Handles ButtonMeterSetState.Click

        Dim RXData(256) As Byte
        Dim TXData(256) As Byte

        If ComboBoxMeterState.SelectedIndex < 0 Then
            MsgBox("Select a state above first", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        Dim display As String
        display = Comms.Serial.Instance.SetStateFendelia(ComboBoxMeterState.SelectedIndex, TXData)

        Select Case display

            Case ""
                ' All success

                Dim hexValue As New Text.StringBuilder(TXData.Length * 2)
                For Each b In TXData
                    hexValue.Append(Hex(b).PadLeft(2, "0"c))
                    hexValue.Append(" ")
                Next
                TextBoxResponseHex.Text = hexValue.ToString

                TextBoxResponseDec.Text = ByteArrayToString.Convert(TXData)

            Case Else
                ' Get error in to text
                MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                TextBoxLastError.Text = display

        End Select

    End Sub

    ''' <summary>
    ''' The selected index is zero-based, so the first item sends program 1 with the name "Profile
    ''' 1". A success shows nothing, and an error only opens a message box.
    ''' </summary>
    Private Sub ButtonMeterSetProfile_Click(sender As Object, e As EventArgs) Handles ButtonMeterSetProfile.Click

        Dim display As String = ""
        Dim RXData(256) As Byte

        If ComboBoxMeterProfileToRun.SelectedIndex < 0 Then
            MsgBox("Select a profile above first", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        ' The profile number and name are derived from the same index: index 2 sends 3 and
        ' "Profile 3".
        display = Comms.Serial.Instance.CopyProfileFendelia(1, (ComboBoxMeterProfileToRun.SelectedIndex + 1), "Profile " & (ComboBoxMeterProfileToRun.SelectedIndex + 1).ToString, RXData)

        Select Case display

            Case ""
                ' All success

            Case Else
                If display <> "" Then
                    MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Clearing the items resets SelectedIndex to -1, so a profile must be chosen again before
    ''' ButtonMeterSetProfile_Click will send.
    ''' </summary>
    Private Sub ButtonUpdateNames_Click(sender As Object, e As EventArgs) Handles ButtonUpdateNames.Click

        ' Get the names of the programs from the recipe program
        ComboBoxMeterProfileToRun.Items.Clear()

        ' Item i is the name of program i, which ButtonMeterSetProfile_Click turns into program
        ' number i + 1.
        For i = 0 To CRF1.Status.Device_t.NumberOfPrograms - 1
            ComboBoxMeterProfileToRun.Items.Add(Recipe.AllPrograms.Instance.Program(i).Profile.Name)
        Next

    End Sub

    ''' <summary>
    ''' Sets a flag on the shared serial instance, so it affects every user of that instance, not
    ''' only this control.
    ''' </summary>
    Private Sub CheckBoxPauseStatusUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxPauseStatusUpdate.CheckedChanged
        ' Pause the status info from the comms to avoid contension
        Comms.Serial.Instance.PauseStatusInfo = CheckBoxPauseStatusUpdate.Checked
    End Sub
    ''' <summary>
    ''' Reads one head record. The X2, X and C coefficients go into the rich text boxes, and the
    ''' buffer into the response boxes.
    ''' </summary>
    Private Sub ButtonGetHead_Click(sender As Object, e As EventArgs) Handles ButtonGetHead.Click

        Dim TXData(256) As Byte
        Dim RXData(256) As Byte

        Dim serialComms As Comms.Serial

        serialComms = Comms.Serial.Instance

        Dim display As String
        Dim X2Value As Single, XValue As Single, CValue As Single

        ' In GetHeadInfoIntoTable the version, limit and rate positions receive values read back.
        ' Here up-down Value properties stand in those positions. If those parameters are ByRef,
        ' Visual Basic copies the results back into the properties, and a result outside a
        ' control's Minimum to Maximum would throw.
        display = serialComms.GetHeadFendelia(NumericUpDownRangeHead.Value, NumericUpDownRangeVersion.Value, X2Value, XValue, CValue, NumericUpDownMinTempHead.Value, NumericUpDownMaxTempHead.Value, NumericUpDownMaxRateHeadCooling.Value, NumericUpDownMaxRateHeadHeating.Value, TXData)

        Select Case display

            Case ""
                ' All success

                ' Display values
                RichTextBoxX2Head.Text = X2Value.ToString
                RichTextBoxXHead.Text = XValue.ToString
                RichTextBoxCHead.Text = CValue.ToString

                ' Display reponse
                Dim hexValue As New Text.StringBuilder(TXData.Length * 2)
                For Each b In TXData
                    hexValue.Append(Hex(b).PadLeft(2, "0"c))
                    hexValue.Append(" ")
                Next
                TextBoxResponseHex.Text = hexValue.ToString

                TextBoxResponseDec.Text = ByteArrayToString.Convert(TXData)

            Case Else
                MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                TextBoxLastError.Text = display

        End Select

    End Sub

    ''' <summary>
    ''' Fills both head grids through the shared routine, which ButtonHeadUpdate_Click also calls
    ''' after writing.
    ''' </summary>
    Private Sub ButtonGetAllHead_Click(sender As Object, e As EventArgs) Handles ButtonGetAllHead.Click

        GetHeadInfoIntoTable()

    End Sub

    ''' <summary>
    ''' Clears both grids, then reads heads 0 to 9 from the unit into DataGridViewHeads. Next it
    ''' fills DataGridViewRangeHeads from the range configuration, and that second part runs even
    ''' when the read loop stops on an error.
    ''' </summary>
    Public Sub GetHeadInfoIntoTable()

        Dim RXData(256) As Byte

        DataGridViewHeads.Rows.Clear()
        DataGridViewRangeHeads.Rows.Clear()

        Dim display As String
        Dim RangeX2 As Single, RangeX As Single, RangeC As Single, MinTemp As Single, MaxTemp As Single, MaxCoolingRate As Single, MaxHeatingRate As Single
        Dim AbsolutePosition As Byte, RangeVersion As Byte


        ' Build the standard heads table
        For AbsolutePosition = 0 To 9
            ' The same output variables are reused for every head, and the whole reply is written
            ' into RXData.
            display = Comms.Serial.Instance.GetHeadFendelia(AbsolutePosition, RangeVersion, RangeX2, RangeX, RangeC, MinTemp, MaxTemp, MaxCoolingRate, MaxHeatingRate, RXData)

            ' Rows.Insert needs an index no greater than the row count. Inserting at
            ' AbsolutePosition works because rows arrive in order 0, 1, 2 and the loop exits at
            ' the first error, leaving no gap.
            Select Case display

                Case ""
                    ' All success
                    ' Add to the table.
                    DataGridViewHeads.Rows.Insert(AbsolutePosition, AbsolutePosition.ToString, RangeVersion.ToString, RangeX2.ToString, RangeX.ToString, RangeC.ToString, MinTemp.ToString, MaxTemp.ToString, MaxCoolingRate.ToString, MaxHeatingRate.ToString)

                Case Else
                    MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                    Exit For

            End Select

        Next

        ' Display values
        Dim range As aRangeModel

        ' now do it for all of the possible ranges - HEAD 0
        range = GetRangeForHead(CRF1.Status.Instance.Device, 0)
        ' Version and Text come from the RangeList.Head0 entry, and the other columns from the
        ' aRangeModel. The rate columns are given as cooling Max, cooling Min, heating Max,
        ' heating Min. The same pattern repeats for heads 1 to 9, and range is not checked for
        ' Nothing before use.
        DataGridViewRangeHeads.Rows.Insert(0, 0, CRF1.Config.Instance.RangeList.Head0.Version, CRF1.Config.Instance.RangeList.Head0.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)


        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 1)
        DataGridViewRangeHeads.Rows.Insert(1, 1, CRF1.Config.Instance.RangeList.Head1.Version, CRF1.Config.Instance.RangeList.Head1.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 2)
        DataGridViewRangeHeads.Rows.Insert(2, 2, CRF1.Config.Instance.RangeList.Head2.Version, CRF1.Config.Instance.RangeList.Head2.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 3)
        DataGridViewRangeHeads.Rows.Insert(3, 3, CRF1.Config.Instance.RangeList.Head3.Version, CRF1.Config.Instance.RangeList.Head3.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 4)
        DataGridViewRangeHeads.Rows.Insert(4, 4, CRF1.Config.Instance.RangeList.Head4.Version, CRF1.Config.Instance.RangeList.Head4.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 5)
        DataGridViewRangeHeads.Rows.Insert(5, 5, CRF1.Config.Instance.RangeList.Head5.Version, CRF1.Config.Instance.RangeList.Head5.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 6)
        DataGridViewRangeHeads.Rows.Insert(6, 6, CRF1.Config.Instance.RangeList.Head6.Version, CRF1.Config.Instance.RangeList.Head6.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 7)
        DataGridViewRangeHeads.Rows.Insert(7, 7, CRF1.Config.Instance.RangeList.Head7.Version, CRF1.Config.Instance.RangeList.Head7.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 8)
        DataGridViewRangeHeads.Rows.Insert(8, 8, CRF1.Config.Instance.RangeList.Head8.Version, CRF1.Config.Instance.RangeList.Head8.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

        ' now do it for all of the possible ranges - HEAD 
        range = GetRangeForHead(CRF1.Status.Instance.Device, 9)
        DataGridViewRangeHeads.Rows.Insert(9, 9, CRF1.Config.Instance.RangeList.Head9.Version, CRF1.Config.Instance.RangeList.Head9.Text, range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min, range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Cooling).Min, range.RateRange(RateRanges.Heating).Max, range.RateRange(RateRanges.Heating).Min)

    End Sub

    ''' <summary>
    ''' Looks up the range by the decimal text of the head number, so head 3 uses the key "3".
    ''' </summary>
    Private Function GetRangeForHead(ByRef device As CRF1.Status.Device_t, ByVal Head As Integer) As CRF1.aRangeModel

        Return CRF1.Config.Instance.HeadRange(Head.ToString)

    End Function

    ''' <summary>
    ''' Writes one head record built from the up-down controls and the three coefficient text boxes,
    ''' and shows the buffer on success.
    ''' </summary>
    Private Sub ButtonSetHead_Click(sender As Object, e As EventArgs) Handles ButtonSetHead.Click

        Dim TXData(256) As Byte
        Dim RXData(256) As Byte

        Dim display As String
        ' The text is read as Single in the current culture. Text that is not a number is refused
        ' before any command is sent.
        Dim X2Value As Single, XValue As Single, CValue As Single
        If Not Single.TryParse(RichTextBoxX2Head.Text, X2Value) OrElse Not Single.TryParse(RichTextBoxXHead.Text, XValue) OrElse Not Single.TryParse(RichTextBoxCHead.Text, CValue) Then
            MsgBox("Invalid data entry, please ensure all fields are correct", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        ' The arguments are in the same order as GetHeadFendelia in ButtonGetHead_Click, so values
        ' read with that button can be edited and sent back.
        display = Comms.Serial.Instance.SetHeadFendelia(NumericUpDownRangeHead.Value, NumericUpDownRangeVersion.Value, X2Value, XValue, CValue, NumericUpDownMinTempHead.Value, NumericUpDownMaxTempHead.Value, NumericUpDownMaxRateHeadCooling.Value, NumericUpDownMaxRateHeadHeating.Value, TXData)

        Select Case display

            Case ""
                ' All success
                Dim hexValue As New Text.StringBuilder(TXData.Length * 2)
                For Each b In TXData
                    hexValue.Append(Hex(b).PadLeft(2, "0"c))
                    hexValue.Append(" ")
                Next
                TextBoxResponseHex.Text = hexValue.ToString

                TextBoxResponseDec.Text = ByteArrayToString.Convert(TXData)

            Case Else
                MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                TextBoxLastError.Text = display

        End Select

    End Sub

    Private Sub ButtonHeadUpdate_Click(sender As Object, e As EventArgs) Handles ButtonHeadUpdate.Click
        ' Each head of the unit whose record differs from the range file is written from it.
        Dim RXData(256) As Byte
        Dim updated As New List(Of String)
        ' Heads 0 to 9 are checked one at a time, in order.
        For head As Byte = 0 To 9
            Dim range As CRF1.aRangeModel = CRF1.Config.Instance.HeadRange(head.ToString)
            ' A head with no range entry is skipped without being read from the unit.
            If range Is Nothing Then Continue For
            Dim version As Byte, x2 As Single, x As Single, c As Single, minTemp As Single, maxTemp As Single, cooling As Single, heating As Single
            ' Any read error stops the whole update. Heads already written stay written, and the
            ' grids are not refreshed.
            Dim display As String = Comms.Serial.Instance.GetHeadFendelia(head, version, x2, x, c, minTemp, maxTemp, cooling, heating, RXData)
            If display <> "" Then
                MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                TextBoxLastError.Text = display
                Exit Sub
            End If
            ' The version is read through CallByName from the property named "Head" plus the
            ' number (for example "Head4"), so RangeList must expose Head0 to Head9. The eight
            ' values are held as Single so they can be compared with the unit's record in a single
            ' call.
            Dim wanted As Single() = {CType(CallByName(CRF1.Config.Instance.RangeList, "Head" & head, CallType.Get), CRF1.aHead).Version,
                                      range.CRFTValues.X2Value, range.CRFTValues.XValue, range.CRFTValues.CValue, range.TemperatureRange.Min,
                                      range.TemperatureRange.Max, range.RateRange(RateRanges.Cooling).Max, range.RateRange(RateRanges.Heating).Max}
            ' Compares exact Single values in order: version, X2, X, C, minimum and maximum
            ' temperature, cooling maximum and heating maximum. For example, a unit cooling rate
            ' of 2.0 against a range-file cooling maximum of 2.5 causes a full rewrite. Rate
            ' minimums are neither compared nor sent.
            If Not wanted.SequenceEqual({CSng(version), x2, x, c, minTemp, maxTemp, cooling, heating}) Then
                ' CByte rounds the version back to a byte, and throws for a value outside 0 to
                ' 255.
                display = Comms.Serial.Instance.SetHeadFendelia(head, CByte(wanted(0)), wanted(1), wanted(2), wanted(3), wanted(4), wanted(5), wanted(6), wanted(7), RXData)
                If display <> "" Then
                    MsgBox(display, MsgBoxStyle.OkOnly, "Error")
                    TextBoxLastError.Text = display
                    Exit Sub
                End If
                ' Records the head number for the final message, for example "Heads updated: 2,
                ' 7".
                updated.Add(head.ToString)
            End If
        Next
        ' Re-reads every head after all writes, so both grids show the unit's values as they are
        ' after the update.
        GetHeadInfoIntoTable()
        ' When no head needed writing, a single message says that all heads match the range file.
        MsgBox(If(updated.Count = 0, "All heads match the range file", "Heads updated: " & String.Join(", ", updated)), MsgBoxStyle.Information, "Update heads")
    End Sub

End Class
