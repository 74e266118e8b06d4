Imports System.IO
Imports System.Reflection
Imports CRF1
Imports Comms
Imports Xunit

''' <summary>
''' The diagnostics screen against the device stand-in, as a sysadmin (who sees every tab).
''' </summary>
<Collection("Program")>
Public Class DiagnosticsTests
    ''' <summary>
    ''' The fixture is shared by every test in the "Program" collection, so the state each test
    ''' leaves on the form carries over to the next.
    ''' </summary>
    Private ReadOnly _p As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        _p = fixture
    End Sub

    ''' <summary>
    ''' The screen as a sysadmin sees it after logging in first; a lower level's login removes
    ''' tabs for good, so they are put back.
    ''' </summary>
    Private Function Diagnostics() As UC_Diagnostics
        ' Clicking the button replaces the main panel's content, and the diagnostics screen is
        ' then its first control. The Contains check stops a page from being added twice.
        _p.Form.BtnDiag.PerformClick()
        Dim d As UC_Diagnostics = CType(_p.Form.PanelMain.Controls(0), UC_Diagnostics)
        For Each page As TabPage In {d.TabPageFendelia, d.TabPage1, d.FendeliaRanges}
            If Not d.TabControlCtrlType.TabPages.Contains(page) Then d.TabControlCtrlType.TabPages.Add(page)
        Next
        Return d
    End Function

    <Fact>
    Public Sub FendeliaTabSendsEachCommandAndShowsTheReply()
        _p.Run(Sub()
                   Dim d As UC_Diagnostics = Diagnostics()
                   d.TabControlCtrlType.SelectedTab = d.TabPageFendelia
                   d.ButtonOpenCommPort.PerformClick()
                   d.ButtonSendXCommand.PerformClick()
                   ' The reply to the X command is decoded into the decimal box.
                   Assert.StartsWith("Model:CZ Year of manufacture:2015", d.TextBoxResponseDec.Text)
                   d.NumericUpDownState.Value = 4
                   d.ButtonSetState.PerformClick()
                   Assert.StartsWith("53 04", d.TextBoxResponseHex.Text)
                   d.ButtonSetState.PerformClick()
                   Assert.EndsWith("(Error:21)", d.TextBoxLastError.Text)
                   d.NumericUpDownMiscCmd.Value = 0
                   d.ButtonMiscCommand.PerformClick()
                   ' 6D is "m" in ASCII, which echoes the misc command with its argument 0.
                   Assert.StartsWith("6D 00", d.TextBoxResponseHex.Text)
                   d.TabControlCtrlType.SelectedTab = d.TabPage1
                   d.ButtonMeter.PerformClick()
                   ' Each click on Meter adds one data row. Clear empties the grid but leaves the
                   ' saved CSV, which is checked after Run returns.
                   Assert.Equal(1, d.DataGridViewMeter.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   d.ButtonSaveAsCSV.PerformClick()
                   d.ButtonClear.PerformClick()
                   Assert.Equal(0, d.DataGridViewMeter.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   d.TabControlCtrlType.SelectedTab = d.TabPageFendelia
                   d.ButtonCloseCommPort.PerformClick()
               End Sub)
        Assert.False(Serial.Instance.Port.IsOpen)
        ' Single requires exactly one file in the FendeliaMeter folder, so no earlier run may have
        ' left a CSV there.
        Dim csv As String = Directory.GetFiles(DefaultPaths.DefaultBasePath & "FendeliaMeter").Single()
        Dim lines As String() = File.ReadAllLines(csv)
        Assert.StartsWith("""Time""", lines(0))
        ' The first data row must have 17 comma-separated fields.
        Assert.Equal(17, lines(1).Split(","c).Length)
    End Sub

    <Fact>
    Public Sub EntriesThatAreNotValidAreRefusedBeforeAnythingIsSent()
        ' The message list is cleared so that the assertion below sees only this test's dialogs.
        _p.Driver.Messages.Clear()
        _p.Run(Sub()
                   Dim d As UC_Diagnostics = Diagnostics()
                   d.TabControlCtrlType.SelectedTab = d.TabPageFendelia
                   d.ButtonOpenCommPort.PerformClick()
                   ' The hex box is emptied first, so an empty box at the end shows that none of
                   ' the three buttons got a reply.
                   d.TextBoxResponseHex.Text = ""
                   d.TextBoxProfileProfileName.Text = ""
                   d.ButtonSetProfile.PerformClick()
                   d.RichTextBoxSlope.Text = "abc"
                   d.ButtonSetData.PerformClick()
                   d.TabControlCtrlType.SelectedTab = d.FendeliaRanges
                   d.RichTextBoxX2Head.Text = ""
                   d.ButtonSetHead.PerformClick()
                   Assert.Equal("", d.TextBoxResponseHex.Text)
                   d.TabControlCtrlType.SelectedTab = d.TabPageFendelia
                   d.ButtonCloseCommPort.PerformClick()
               End Sub)
        ' The three messages come in click order: the empty profile name, the non-numeric slope
        ' and the empty head field.
        Assert.Equal({"The profile name has to be at least one letter!", "Invalid data entry, please ensure all fields are correct",
                      "Invalid data entry, please ensure all fields are correct"}, _p.Driver.Messages)
    End Sub

    <Fact>
    Public Sub SerialNumberBoxesTakeDigitsAndRaiseTheirKeyEvents()
        _p.Run(Sub()
                   Dim box As NumericTextBox = Diagnostics().NtbUnit
                   Dim raised As New List(Of String)
                   AddHandler box.KeyDown, Sub(sender, e) raised.Add("down " & e.KeyCode.ToString())
                   AddHandler box.KeyPress, Sub(sender, e) raised.Add("press " & e.KeyChar & " " & e.Handled.ToString())
                   ' OnKeyDown and OnKeyPress are not public, so they are invoked through
                   ' reflection to simulate typing without giving the box focus. Keys.D5 is 53, so
                   ' ChrW gives "5". Keys.A is 65, which gives "A", lowered to "a". The digit is
                   ' left unhandled and the letter is handled.
                   Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                   For Each key As Keys In {Keys.D5, Keys.A}
                       GetType(NumericTextBox).GetMethod("OnKeyDown", flags).Invoke(box, {New KeyEventArgs(key)})
                       GetType(NumericTextBox).GetMethod("OnKeyPress", flags).Invoke(box, {New KeyPressEventArgs(Char.ToLower(ChrW(key)))})
                   Next
                   Assert.Equal({"down D5", "press 5 False", "down A", "press a True"}, raised)
               End Sub)
    End Sub

    <Fact>
    Public Sub HeadsAreReadUpdatedFromTheRangeFileAndCopied()
        _p.Run(Sub()
                   Dim d As UC_Diagnostics = Diagnostics()
                   d.TabControlCtrlType.SelectedTab = d.TabPageFendelia
                   d.ButtonOpenCommPort.PerformClick()
                   Dim r(256) As Byte
                   ' Head 4 is written on the unit directly before Head Update reads the heads.
                   ' The message "Heads updated: 4" is checked once Run returns.
                   Assert.Equal("", Serial.Instance.SetHeadFendelia(4, 1, 1, 2, 12.34F, -60, 25, 5, 5, r))
                   d.TabControlCtrlType.SelectedTab = d.TabPageCRFT
                   d.ButtonHeadUpdate.PerformClick()
                   d.TabControlCtrlType.SelectedTab = d.FendeliaRanges
                   Assert.Equal(10, d.DataGridViewHeads.Rows.Cast(Of DataGridViewRow).Count(Function(row) Not row.IsNewRow))
                   d.ButtonCopyToClipRanges.PerformClick()
                   Assert.Contains("Flat", Clipboard.GetText())
                   d.ButtonCopyToClipHeads.PerformClick()
                   ' The copied heads text has 11 lines, one more than the grid's 10 rows.
                   Assert.Equal(11, Clipboard.GetText().Trim().Split({vbLf}, StringSplitOptions.None).Length)
                   d.TabControlCtrlType.SelectedTab = d.TabPageFendelia
                   d.ButtonCloseCommPort.PerformClick()
               End Sub)
        Assert.Contains("Heads updated: 4", _p.Driver.Messages)
    End Sub

    ''' <summary>
    ''' FormMain removes the register tab from the screen; the test puts it back to use it.
    ''' </summary>
    <Fact>
    Public Sub RegistersAreReadAndTheSerialNumberWrittenThenReconnected()
        _p.Connected(True)
        _p.Run(Sub()
                   Dim d As UC_Diagnostics = Diagnostics()
                   ' The register page is inserted for this test only and removed at the end, so
                   ' later tests see the tab set that FormMain leaves.
                   d.TabControlCtrlType.TabPages.Insert(0, d.TabPageEurotherm)
                   d.TabControlCtrlType.SelectedTab = d.TabPageEurotherm
                   ' Find searches all nested controls by name. The boxes are ordered by their
                   ' Tag, 0 to 5, and each shows a register as four hex digits.
                   d.GB_Registers.Parent.Controls.Find("txtStartAdress", True)(0).Text = "4964"
                   d.NLength.Value = 6
                   d.BtnReadData.PerformClick()
                   Dim values As String() = d.GB_Registers.Controls.OfType(Of TextBox).Where(Function(t) CInt(t.Tag) < 6).OrderBy(Function(t) CInt(t.Tag)).Select(Function(t) t.Text).ToArray()
                   Assert.Equal({"0001", "0003", "000F", "001F", "002A", "0000"}, values)
                   d.BtnSerialRd.PerformClick()
                   ' The unit part of the serial number reads as "042", and writing 77 turns
                   ' Device.SerialNumber from "1531042" into "1531077".
                   Assert.Equal("042", d.NtbUnit.Text)
                   d.NtbUnit.Text = "77"
                   d.BtnSerialWr.PerformClick()
                   d.TabControlCtrlType.TabPages.Remove(d.TabPageEurotherm)
               End Sub)
        ' The port is open again after the serial number write.
        Assert.True(Serial.Instance.Port.IsOpen)
        _p.Run(Sub() Assert.Equal("1531077", Status.Instance.Device.SerialNumber))
        _p.Connected(False)
    End Sub

    <Fact>
    Public Sub SystemSupportAndEventLogInformation()
        _p.Run(Sub()
                   Dim d As UC_Diagnostics = Diagnostics()
                   d.TabControlCtrlType.SelectedTab = d.TabPageCRFT
                   Assert.EndsWith("GB", d.TbDiskSpace.Text)
                   Assert.Contains("Operating System", d.TbSysInfo.Text)
                   EventLog.WriteEventLog(New EventLog("sysadmin", EventLog.EventID.ProfileSaved, "diagnostics test"))
                   ' The entry written by the test appears in the list without any refresh click.
                   ' Gather Info then includes it in the support text.
                   Assert.Contains(d.Lb_EventLog.Items.Cast(Of String), Function(line) line.EndsWith("diagnostics test"))
                   d.ButtonGatherInfo.PerformClick()
                   Assert.Contains("Processor", d.TextBoxSupportInformation.Text)
                   Assert.Contains("diagnostics test", d.TextBoxSupportInformation.Text)
                   d.ButtonCopySupportToClip.PerformClick()
                   Assert.Equal(d.TextBoxSupportInformation.Text, Clipboard.GetText())
                   d.Cb_ClearEventLog.PerformClick()
                   Assert.Equal(0, d.Lb_EventLog.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub BitLabelsFollowTheMeterReply()
        _p.Connected(True)
        Dim r(256) As Byte
        ' The state and register are written on the unit directly. The 4 s sleep gives the status
        ' polling time to pick them up before the labels are checked.
        Serial.Instance.SetStateFendelia(5, r)
        Serial.Instance.WriteDevice(2, -8000S)
        Threading.Thread.Sleep(4000)
        _p.Run(Sub()
                   Dim d As UC_Diagnostics = Diagnostics()
                   Assert.Equal(1, Status.Instance.FPSCStatus)
                   Assert.Equal(Drawing.Color.Red, d.LabelFPSC1.BackColor)
                   Assert.Equal(Drawing.Color.Green, d.LabelFPSC2.BackColor)
                   Assert.Equal(Drawing.Color.Green, d.LabelErrorFlag1.BackColor)
               End Sub)
        _p.Connected(False)
    End Sub
End Class
