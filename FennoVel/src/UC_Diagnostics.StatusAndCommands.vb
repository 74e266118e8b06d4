' Builds a grid of register fields, shows system and disk details, copies device status into the
' GUI on timers, and lets the user send commands over the serial link and see the replies. Most
' command buttons follow one path: make a 257-byte reply buffer, call a Serial.Instance method,
' and treat an empty returned string as success. On success the buffer is shown as spaced hex and
' as converted text; any other string is the error, shown in a message box and in
' TextBoxLastError. Status comes from the CRF1.Status.Instance and CRF1.Config.Instance
' singletons, and system details from SysInfo. Methods that may be called off the UI thread re-run
' themselves on it through Invoke.
Option Compare Text

Imports System.Text
Imports Comms
Imports Utilities

Partial Class UC_Diagnostics
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Fills GB_Registers with label and textbox pairs, going down each column and then across.
    ''' Each pair's Tag is its zero-based index. Only the first row is enabled and labelled "1".
    ''' Worked example with a textbox height of 20: rows sit at Y = 20, 45, 70 and so on. When Y
    ''' passes the box height minus 20, the next column starts 100 pixels to the right. LblAddrs and
    ''' txtData end up pointing at the last pair made.
    ''' </summary>
    Private Sub SetAllControlVariables()
        Dim i As Integer
        Dim X As Integer
        Dim Y As Integer

        i = 0

        X = 10  ' starting X position
        Y = 20  ' starting Y position

        ' A new column starts only while its left edge is more than 100 pixels from the right
        ' edge. Each pair spans 85 pixels (a 40 label plus a 45 textbox), so it fits inside the
        ' 100-pixel column step.
        While X < GB_Registers.Size.Width - 100
            LblAddrs = New Label
            GB_Registers.Controls.Add(LblAddrs)
            LblAddrs.Size = New Size(40, 20)
            LblAddrs.Location = New Point(X, Y)
            LblAddrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            ' Label and textbox share the same Tag, so a handler given either control can find the
            ' row.
            LblAddrs.Tag = i

            txtData = New TextBox
            GB_Registers.Controls.Add(txtData)
            txtData.Size = New Size(45, 20)
            txtData.Location = New Point(X + 40, Y)
            txtData.TextAlign = HorizontalAlignment.Right
            txtData.Tag = i
            txtData.MaxLength = 4

            If i = 0 Then
                txtData.Enabled = True
                LblAddrs.Text = "1"
            Else
                txtData.Enabled = False
            End If
            i += 1

            ' Uses the textbox's actual height, which a single-line TextBox may set from its font,
            ' plus a 5-pixel gap.
            Y += txtData.Size.Height + 5

            ' Wraps to the top of the next column when the next row would come within 20 pixels of
            ' the bottom.
            If Y > GB_Registers.Size.Height - 20 Then
                X += 100
                Y = 20
            End If
        End While

        ' setup the number of rows that have been initialised
        NLength.Maximum = i

        ' The system info text is filled as the last step of building the grid.
        UpdateSystemInfoPanel()
    End Sub


    ' updates the system info panel in the database update page
    Private Sub UpdateSystemInfoPanel()
        ' Any exception from the read or the formatting is swallowed, and TbSysInfo keeps its
        ' previous text.
        Try
            ' Both capacity and maximum capacity are 512, so appending past 512 characters throws.
            ' The empty Catch then leaves the textbox unchanged.
            Dim s As New Text.StringBuilder(512, 512) 'StringBuilder for output text

            ' Reads every category before OSList is walked, so the list reflects this call.
            SysInfo.Read(SysInfo.GetInfo.All)     ' get the latest system information

            s.AppendLine("Operating System")
            ' Writes three lines for each entry in OSList under a single heading.
            For Each OS As Utilities.OS In SysInfo.OSList
                s.AppendLine("  Name = " & OS.Name)
                s.AppendLine("  Version = " & OS.Version)
                s.AppendLine("  Manufacturer = " & OS.Manufacture)
            Next

            'Output all the text into the textbox
            TbSysInfo.Text = s.ToString
        Catch ex As Exception

        End Try
    End Sub

    ' thread safe method to update the status panel 
    Private Sub UpdateEventStatusPanel(ByVal sender As Object, ByRef EventStr As String)
        ' When called from another thread, queues the same method with the same arguments on the
        ' UI thread and waits for it to finish. Only the UI thread touches Lb_EventLog.
        If Me.InvokeRequired Then
            Dim d As New UpdateEventDelegateType(AddressOf UpdateEventStatusPanel)
            Me.Invoke(d, New Object() {sender, EventStr})
        Else
            Lb_EventLog.Items.Add(EventStr)
        End If
    End Sub


    ' Thread safe method that copies all the variables from the CRF to the GUI 
    Public Sub UpdateStatusPanel()
        ' Same Invoke pattern as the event panel, using a delegate with no parameters.
        If Me.InvokeRequired Then
            Dim d As New UpdateStatusPanelDelegate(AddressOf UpdateStatusPanel)
            Me.Invoke(d)
        Else
            ' Part number and issue come from the device status singleton as it stands at this
            ' moment.
            TbCloneFile.Text = "Part Number " + CRF1.Status.Instance.Device.CloneFilePartNo.ToString + "    Issue " + CRF1.Status.Instance.Device.CloneFilePartIssue
            Tb_FirmwareVersion.Text = "V" + CRF1.Status.Instance.Device.FirmwareVersion
        End If
    End Sub


    Public Sub UpdateDebugComms(ByVal S As String)

    End Sub


    Public Sub UpdatePermissions()

        ' change the permission as appropriate
        If Me.InvokeRequired Then
            ' Reuses UpdateStatusPanelDelegate because it fits any Sub with no parameters.
            Me.Invoke(New UpdateStatusPanelDelegate(AddressOf UpdatePermissions))
        Else

            ' Only Developer_Access makes the serial write button visible and enabled. Every other
            ' level hides it and disables it.
            If CRF1.Config.Instance.User.Level = CRF1.Users.UserLevel.Developer_Access Then
                BtnSerialWr.Visible = True
                BtnSerialWr.Enabled = True
            Else
                BtnSerialWr.Visible = False
                BtnSerialWr.Enabled = False
            End If

        End If

        ' Pages are removed from index 3 down to 1, so each removal leaves the lower indices
        ' unchanged. Once only the first page remains, Count > 1 is false and later calls remove
        ' nothing. When more than one page is present, this expects at least four.
        If CRF1.Config.Instance.User.Level <> CRF1.Users.UserLevel.Developer_Access And TabControlCtrlType.TabPages.Count > 1 Then
            TabControlCtrlType.TabPages.Remove(TabControlCtrlType.TabPages(3))
            TabControlCtrlType.TabPages.Remove(TabControlCtrlType.TabPages(2))
            TabControlCtrlType.TabPages.Remove(TabControlCtrlType.TabPages(1))
        End If

    End Sub

    ''' <summary>
    ''' Polls the status singleton on each tick. A SensorBreakStatus of 0 shows "No Fault", and any
    ''' other value shows "Fault".
    ''' </summary>
    Private Sub TimerUpdate_Tick(sender As Object, e As EventArgs) Handles TimerUpdate.Tick

        If CRF1.Status.Instance.SensorBreakStatus = 0 Then
            TBSensorStatus.Text = "No Fault"
        Else
            TBSensorStatus.Text = "Fault"
        End If

        TBFHeaterPower.Text = CRF1.Status.Instance.HeaterPower
        TBFCoolerPower.Text = CRF1.Status.Instance.CoolerPower

        ' Gives ByteToBitLabels the error flag value, eight labels and the red/green colour pair.
        ' The FPSC status below is handled the same way.
        ByteToBitLabels(CRF1.Status.Instance.ErrorFlags, LabelErrorFlag1, LabelErrorFlag2, LabelErrorFlag3, LabelErrorFlag4, LabelErrorFlag5, LabelErrorFlag6, LabelErrorFlag7, LabelErrorFlag8, Color.Red, Color.Green)

        ByteToBitLabels(CRF1.Status.Instance.FPSCStatus, LabelFPSC1, LabelFPSC2, LabelFPSC3, LabelFPSC4, LabelFPSC5, LabelFPSC6, LabelFPSC7, LabelFPSC8, Color.Red, Color.Green)

        ' While the box is checked, each tick clicks ButtonMeter in code, so metering repeats at
        ' the timer's interval.
        If CheckBoxMeterContinuously.Checked = True Then
            ButtonMeter.PerformClick()
        End If

    End Sub

    ' Update the screen every 5 mins
    Private Sub Timer5minute_Tick(sender As Object, e As EventArgs) Handles Timer5minute.Tick
        ' Call a method to refresh the disk space periodically
        ReadDiskSpace()
    End Sub

    ''' <summary>
    ''' Shows free space for the first entry in HDList only, treating Remain as bytes. Example:
    ''' 53687091200 / 1024^3 = 50, which displays as "50.00GB".
    ''' </summary>
    Private Sub ReadDiskSpace()
        ' get the latest system information
        SysInfo.Read(SysInfo.GetInfo.HardDrive)

        TbDiskSpace.Text = (SysInfo.HDList.Item(0).Remain / (1024 ^ 3)).ToString("0.00") + "GB"
    End Sub

    ' Write to modbus holding registers for S/N and Part ID of the controller (only available in development mode)
    Private Sub BtnSerialWr_Click(sender As Object, e As EventArgs) Handles BtnSerialWr.Click

        ' Six elements, indices 0 to 5, matching the count of 6 passed to WriteDevice.
        Dim writeData As Object = New Short(5) {}
        Dim address As Integer

        ' The same start address as BtnSerialRd, so a read brings back the six values this write
        ' sends.
        address = 4964

        ' Every field is parsed before anything is sent. Text that is not a number, or is outside
        ' -32768 to 32767 (for example "40000"), throws, and the write is skipped.
        Try

            writeData(0) = Short.Parse(NtbModel.Text)
            writeData(1) = Short.Parse(NtbVariant.Text)
            writeData(2) = Short.Parse(NTbYear.Text)
            writeData(3) = Short.Parse(NTbWeek.Text)
            writeData(4) = Short.Parse(NtbUnit.Text)
            ' With no item selected, SelectedIndex is -1, which CUShort refuses like the fields
            ' above.
            writeData(5) = CUShort(Cb_SubAssembly.SelectedIndex)

        Catch ex As Exception
            ' With no arguments, String.Format returns the text unchanged.
            Dim popupMessage As String = String.Format("Invalid data entry, please ensure all fields are correct")
            'Display the error message
            MessageBox.Show(popupMessage, "Invalid Data", MessageBoxButtons.OK)

            ' Create an event log entry
            cEventLog.Write(popupMessage, cEventLog.EventID.Warning_Connection, EventLogEntryType.Warning)
            ' Leaving here means the device never gets a partial set of values.
            Exit Sub
        End Try


        Try

            ' Writes six registers from the start address. ReconnectCRF1 is raised only when
            ' WriteDevice returns without throwing.
            Serial.Instance.WriteDevice(address, 6, writeData)
            RaiseEvent ReconnectCRF1()

        Catch ex As Exception
            MessageBox.Show("Write Error - " + ex.Message, "Write Data", MessageBoxButtons.OK, MessageBoxIcon.Hand)

            ' Create an event log entry
            cEventLog.Write("Write Error - " + ex.Message, cEventLog.EventID.Warning_Connection, EventLogEntryType.Warning)

        End Try

    End Sub

    Private Sub BtnSerialRd_Click(sender As Object, e As EventArgs) Handles BtnSerialRd.Click

        ' Six unsigned values, which ReadDevice is given to fill.
        Dim readData As Object = New UShort(5) {}
        Dim address As Integer

        address = 4964

        Try
            Serial.Instance.ReadDevice(address, 6, readData)
        Catch ex As Exception

            MessageBox.Show("Read Error - " + ex.Message, "Read Data", MessageBoxButtons.OK, MessageBoxIcon.Hand)

            ' Create an event log entry
            cEventLog.Write("Read Error - " + ex.Message, cEventLog.EventID.Warning_Connection, EventLogEntryType.Warning)
            ' On a failed read, the fields and the combo box keep what they showed before.
            Exit Sub
        End Try

        ' These fields are filled only after a good read. The padding gives fixed widths, e.g.
        ' week 7 shows as "07" and unit 5 as "005".
        NtbModel.Text = String.Format("{0:0}", readData(0))
        NtbVariant.Text = String.Format("{0:00}", readData(1))
        NTbYear.Text = String.Format("{0:00}", readData(2))
        NTbWeek.Text = String.Format("{0:00}", readData(3))
        NtbUnit.Text = String.Format("{0:000}", readData(4))

        ' The stored value must be less than the combo box's item count, or the SelectedIndex
        ' setter throws.
        Cb_SubAssembly.SelectedIndex = readData(5)

    End Sub


    ' This function goes out to the CRF to open communications
    Private Sub ButtonOpenCommPort_Click(sender As Object, e As EventArgs) Handles ButtonOpenCommPort.Click

        ' These inputs are reset whether or not the port then opens.
        ComboBoxSegType.SelectedIndex = 0
        ComboBoxUserIO.SelectedIndex = 0
        NumericUpDownPIDirection.Text = "0"

        ' The two buttons mirror the result: after a successful open only Close is enabled, and
        ' after a failure only Open.
        If Serial.Instance.OpenFendelia() = True Then
            ButtonOpenCommPort.Enabled = False
            ButtonCloseCommPort.Enabled = True

            ' clear the profile graph
            CType(ProfileGraphControlFendelia.WaveformGraphProfile.Plots.Item(1), NationalInstruments.UI.Plot).ClearData()
        Else
            ButtonOpenCommPort.Enabled = True
            ButtonCloseCommPort.Enabled = False
        End If


    End Sub


    ''' <summary>
    ''' Mirror of the open handler: a successful close enables Open and disables Close, and a
    ''' failure leaves Close available.
    ''' </summary>
    Private Sub ButtonCloseCommPort_Click(sender As Object, e As EventArgs) Handles ButtonCloseCommPort.Click

        If Serial.Instance.CloseFendelia() = True Then
            ButtonOpenCommPort.Enabled = True
            ButtonCloseCommPort.Enabled = False
        Else
            ButtonOpenCommPort.Enabled = False
            ButtonCloseCommPort.Enabled = True
        End If

    End Sub


    Private Sub ButtonSendCommamd_Click(sender As Object, e As EventArgs) Handles ButtonSendCommamd.Click

        ' New Byte(256) makes 257 elements. The reply dump walks every element of rx as it stands
        ' after the call.
        Dim rx() As Byte = New Byte(256) {}
        Dim tx() As Byte = New Byte(256) {}

        Dim ourString As String = TextBoxCommand.Text

        ' The command text is converted to bytes by Utilities.StrToByteArray before sending.
        tx = Utilities.StrToByteArray.Convert(ourString)

        Dim result As String = Serial.Instance.WriteFendelia(tx, rx)
        ' An empty string means success; any other text is the error message from WriteFendelia.
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            ' Each byte adds three characters, so the builder grows past its starting capacity as
            ' needed.
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                ' Hex gives uppercase digits without a leading zero, so PadLeft forces two digits.
                ' Example: 10 gives "A", padded to "0A"; 255 gives "FF".
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If
    End Sub


    Private Sub ButtonSendXCommand_Click(sender As Object, e As EventArgs) Handles ButtonSendXCommand.Click

        Dim rx() As Byte = New Byte(256) {}
        Dim model As String = ""
        Dim year As String = ""
        Dim Week As String = ""
        Dim serialNo As String = ""
        Dim FWVer As String = ""
        Dim CompNo As String = ""
        ' GetDescriptionFendelia returns the decoded fields in these strings and the raw reply in rx.
        ' The fields are shown only when it returns an empty string.
        Dim result As String = Serial.Instance.GetDescriptionFendelia(model, year, Week, serialNo, FWVer, CompNo, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            ' Puts the six returned fields on one labelled line in the decoded box.
            TextBoxResponseDec.Text = "Model:" + model
            TextBoxResponseDec.Text += " Year of manufacture:" + year
            TextBoxResponseDec.Text += " Week of manufacute:" + Week
            TextBoxResponseDec.Text += " Serial number:" + serialNo
            TextBoxResponseDec.Text += " Firmware ver:" + FWVer
            TextBoxResponseDec.Text += " Compatibility No:" + CompNo
        End If

    End Sub


    ' This function copies a selected profile from the CRF
    Private Sub ButtonCopyProfile_Click(sender As Object, e As EventArgs) Handles ButtonCopyProfile.Click

        Dim rx() As Byte = New Byte(256) {}

        ' Stops here, before CopyProfileFendelia is sent.
        If TextBoxProfileName.TextLength < 1 Then
            MsgBox("The profile name has to be at least one letter!", vbOKOnly + MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' Sends the direction, profile number and name from the form together with the reply
        ' buffer.
        Dim result As String = Serial.Instance.CopyProfileFendelia(NumericUpDownDirection.Value, NumericUpDownProfile.Value, TextBoxProfileName.Text, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If

    End Sub


    ' This function sets the state
    Private Sub ButtonSetState_Click(sender As Object, e As EventArgs) Handles ButtonSetState.Click

        Dim rx() As Byte = New Byte(256) {}

        ' Sends the state number chosen in NumericUpDownState.
        Dim result As String = Serial.Instance.SetStateFendelia(NumericUpDownState.Value, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If

    End Sub


    ' This function sets general information about the CRF
    Private Sub ButtonSetData_Click(sender As Object, e As EventArgs) Handles ButtonSetData.Click

        Dim rx() As Byte = New Byte(256) {}

        ' The text is read in the current culture. Non-numeric text is refused here, before
        ' SetDataFendelia is called.
        Dim slope As Single
        Dim offset As Single
        ' OrElse means the offset is parsed only after the slope has parsed.
        If Not Single.TryParse(RichTextBoxSlope.Text, slope) OrElse Not Single.TryParse(RichTextBoxOffset.Text, offset) Then
            MsgBox("Invalid data entry, please ensure all fields are correct", vbOKOnly, "Error")
            Exit Sub
        End If

        ' Sends name, year, week, serial number and the two parsed values. The reply is shown only
        ' on success.
        Dim result As String = Serial.Instance.SetDataFendelia(TextBoxName.Text, NumericUpDownYear.Value, NumericUpDownWeek.Value, NumericUpDownSN.Value, slope, offset, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If

    End Sub


    ' This functionh gets general information about the CRF 
    Private Sub ButtonGetData_Click(sender As Object, e As EventArgs) Handles ButtonGetData.Click

        Dim rx() As Byte = New Byte(256) {}

        Dim slope As Single
        Dim offset As Single

        ' Passes the same controls as SetDataFendelia, and receives slope and offset back.
        Dim result As String = Serial.Instance.GetDataFendelia(TextBoxName.Text, NumericUpDownYear.Value, NumericUpDownWeek.Value, NumericUpDownSN.Value, slope, offset, rx)
        ' An empty result is success here as in the If-based handlers. Any other text is the error
        ' message.
        Select Case result
            Case ""
                ' Slope and offset are shown only when GetDataFendelia returns an empty string.
                RichTextBoxSlope.Text = slope.ToString
                RichTextBoxOffset.Text = offset.ToString

                Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

                For Each b As Byte In rx
                    sb.Append(Hex(b).PadLeft(2, "0"c))
                    sb.Append(" ")
                Next

                TextBoxResponseHex.Text = sb.ToString()
                TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)

            Case Else
                MsgBox(result, vbOKOnly, "Error")
                TextBoxLastError.Text = result
        End Select

    End Sub


    ' This function sets the hardware options of the CRF
    Private Sub ButtonSetHardware_Click(sender As Object, e As EventArgs) Handles ButtonSetHardware.Click

        Dim rx() As Byte = New Byte(256) {}

        ' Sends the head number and ID text from the form.
        Dim result As String = Serial.Instance.SetHardwareFendelia(NumericUpDownHead.Value, TextBoxIDText.Text, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If

    End Sub


    ' This function gets the hardware options of the CRF
    Private Sub ButtonGetHardware_Click(sender As Object, e As EventArgs) Handles ButtonGetHardware.Click

        Dim rx() As Byte = New Byte(256) {}

        ' Uses the same head number and ID controls as the set handler.
        Dim result As String = Serial.Instance.GetHardwareFendelia(NumericUpDownHead.Value, TextBoxIDText.Text, rx)
        Select Case result
            Case ""
                Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

                For Each b As Byte In rx
                    sb.Append(Hex(b).PadLeft(2, "0"c))
                    sb.Append(" ")
                Next

                TextBoxResponseHex.Text = sb.ToString()
                TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)

            Case Else
                MsgBox(result, vbOKOnly, "Error")
                TextBoxLastError.Text = result
        End Select

    End Sub


    ' This function sets a segement's information
    Private Sub ButtonSetSegment_Click(sender As Object, e As EventArgs) Handles ButtonSetSegment.Click

        Dim rx() As Byte = New Byte(256) {}

        ' The two combo boxes send their SelectedIndex as codes. Opening the port sets both to 0.
        Dim result As String = Serial.Instance.SetSegmentFendelia(NumericUpDownSegNo.Value, ComboBoxSegType.SelectedIndex, NumericUpDownParam.Value, NumericUpDownSetPoint.Value, ComboBoxUserIO.SelectedIndex, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If

    End Sub


    ' This function gets a segments information
    Private Sub ButtonGetSegment_Click(sender As Object, e As EventArgs) Handles ButtonGetSegment.Click

        Dim rx() As Byte = New Byte(256) {}

        Dim segmentType As Integer
        Dim param As Double
        Dim setPoint As Double
        Dim userIO As Integer

        Dim result As String = Serial.Instance.GetSegmentFendelia(NumericUpDownSegNo.Value, segmentType, param, setPoint, userIO, rx)
        Select Case result
            Case ""
                ' Each returned value must fit its control. A combo index past the item count, or
                ' a number outside a NumericUpDown's Minimum to Maximum, makes the setter throw.
                ComboBoxSegType.SelectedIndex = segmentType
                NumericUpDownParam.Value = param
                NumericUpDownSetPoint.Value = setPoint
                ComboBoxUserIO.SelectedIndex = userIO
                Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

                For Each b As Byte In rx
                    sb.Append(Hex(b).PadLeft(2, "0"c))
                    sb.Append(" ")
                Next

                TextBoxResponseHex.Text = sb.ToString()
                TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)

            Case Else
                MsgBox(result, vbOKOnly, "Error")
                TextBoxLastError.Text = result
        End Select

    End Sub


    ' This function instructs to save a profile into the CRF
    Private Sub ButtonSaveSetup_Click(sender As Object, e As EventArgs) Handles ButtonSaveSetup.Click

        Dim rx() As Byte = New Byte(256) {}
        If TextBoxProfileName.TextLength < 1 Then
            MsgBox("The profile name has to be at least one letter!", vbOKOnly + MsgBoxStyle.Exclamation, "Error")
        End If
        ' Only the reply buffer is passed here. The profile number and name on the form are not
        ' arguments to CheckProfileFendelia.
        Dim result As String = Serial.Instance.CheckProfileFendelia(rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If

    End Sub


    ' This function sets all the profile information of the CRF
    Private Sub ButtonSetProfile_Click(sender As Object, e As EventArgs) Handles ButtonSetProfile.Click

        Dim rx() As Byte = New Byte(256) {}
        ' The call is made only when a name has been entered.
        If TextBoxProfileProfileName.TextLength < 1 Then
            MsgBox("The profile name has to be at least one letter!", vbOKOnly + MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' Sends profile number, head, name and the short-form checkbox state as a flag.
        Dim result As String = Serial.Instance.SetProfileFendelia(NumericUpDownProfileNo.Value, NumericUpDownProfileHead.Value, TextBoxProfileProfileName.Text, CheckBoxShortForm.Checked, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            Dim sb As StringBuilder = New StringBuilder(rx.Length * 2)

            For Each b As Byte In rx
                sb.Append(Hex(b).PadLeft(2, "0"c))
                sb.Append(" ")
            Next

            TextBoxResponseHex.Text = sb.ToString()
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If

    End Sub


End Class
