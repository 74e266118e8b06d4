Imports System.Threading
Imports System.Runtime.InteropServices
Imports NationalInstruments
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Utilities
Imports Microsoft.VisualBasic.DateAndTime


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UC_Diagnostics
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelFPSC5 As System.Windows.Forms.Label
    ''' <summary>
    ''' TimerUpdate_Tick passes LabelFPSC1 to LabelFPSC8 to ByteToBitLabels in numeric order, so
    ''' LabelFPSC1 shows bit 0 of FPSCStatus and LabelFPSC8 shows bit 7.
    ''' </summary>
    Friend WithEvents LabelFPSC1 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents TabPageCRFT As System.Windows.Forms.TabPage
    Friend WithEvents ButtonHeadUpdate As System.Windows.Forms.Button
    Friend WithEvents ButtonGatherInfo As System.Windows.Forms.Button
    Friend WithEvents ButtonCopySupportToClip As System.Windows.Forms.Button
    ''' <summary>
    ''' ButtonGatherInfo_Click fills this box and ButtonCopySupportToClip_Click copies it, so
    ''' copying before gathering copies whatever text the box already holds.
    ''' </summary>
    Friend WithEvents TextBoxSupportInformation As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxCanResize As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HdrText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumnMaxRateCooling As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinRateCooling As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxRateHeating As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinRateHeating As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumericUpDownMaxRateHeadHeating As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Head As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This column field hides System.Version within the class in the same way, so a version value
    ''' declared here must be written as System.Version.
    ''' </summary>
    Friend WithEvents Version As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinTemp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxTemp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxRateCool As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxRateHeat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownStatus As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' ButtonMiscCommand_Click sends this control's Value as the command, so its Minimum and
    ''' Maximum bound which commands can be sent.
    ''' </summary>
    Friend WithEvents NumericUpDownMiscCmd As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonMiscCommand As System.Windows.Forms.Button
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownSentD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label65 As System.Windows.Forms.Label

    ''' <summary>
    ''' This field is not declared WithEvents, unlike the controls above, so no Handles clause can
    ''' bind to it. Any handler for it must be attached with AddHandler and removed with
    ''' RemoveHandler.
    ''' </summary>
    Private txtData As TextBox

    ''' <summary>
    ''' Also declared without WithEvents, so its events are only reachable through AddHandler.
    ''' </summary>
    Private LblAddrs As Windows.Forms.Label


    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so raising this event is harmless when
    ''' the control is hosted without a listener. Handlers must match the signature of
    ''' ReconnectCRF1Delegate.
    ''' </summary>
    Public Event ReconnectCRF1 As ReconnectCRF1Delegate

    ''' <summary>
    ''' ReconnectCRF1 uses this parameterless type, and BtnSerialWr_Click raises that event only
    ''' after WriteDevice returns without throwing.
    ''' </summary>
    Public Delegate Sub ReconnectCRF1Delegate()
    ''' <summary>
    ''' UpdateEventStatusPanel builds this delegate with AddressOf itself before calling Invoke, so
    ''' the signature must match that method exactly, ByRef included.
    ''' </summary>
    Public Delegate Sub UpdateEventDelegateType(ByVal sender As Object, ByRef EventStr As String)
    ''' <summary>
    ''' UpdateStatusPanel and UpdatePermissions both use this delegate, since each is a
    ''' parameterless Sub that re-enters itself through Invoke.
    ''' </summary>
    Public Delegate Sub UpdateStatusPanelDelegate()

    Private Sub ButtonMiscCommand_Click(sender As Object, e As EventArgs) Handles ButtonMiscCommand.Click
        ' 257 bytes, the same size as the other command handlers use, so the hex dump below always
        ' lists 257 entries.
        Dim rx() As Byte = New Byte(256) {}
        ' As with the other Fendelia calls, an empty result is success and any other text is
        ' reported in both a message box and TextBoxLastError.
        Dim result As String = Comms.Serial.Instance.MiscCommandFendelia(NumericUpDownMiscCmd.Value, rx)
        If result <> "" Then
            MsgBox(result, vbOKOnly, "Error")
            TextBoxLastError.Text = result
        Else
            ' Joining with spaces and adding one more gives the same text as the StringBuilder
            ' loops elsewhere: every byte as two uppercase hex digits followed by a space, e.g.
            ' {10, 255} becomes "0A FF ".
            TextBoxResponseHex.Text = String.Join(" ", rx.Select(Function(b) Hex(b).PadLeft(2, "0"c))) & " "
            TextBoxResponseDec.Text = Utilities.ByteArrayToString.Convert(rx)
        End If
    End Sub

    ''' <summary>
    ''' Checked, the screen grows and shrinks with the main window.
    ''' </summary>
    Private Sub CheckBoxCanResize_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxCanResize.CheckedChanged
        ' Top and Left are kept in both states, and Right and Bottom are added only when checked.
        ' AnchorStyles.None is zero, so when unchecked the Or adds nothing.
        TabControlCtrlType.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or If(CheckBoxCanResize.Checked, AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles.None)
        ' Fill makes the control cover its parent's client area. None returns it to its own Size
        ' and Location.
        Dock = If(CheckBoxCanResize.Checked, DockStyle.Fill, DockStyle.None)
    End Sub

    Private Sub ButtonGatherInfo_Click(sender As Object, e As EventArgs) Handles ButtonGatherInfo.Click
        Dim s As New Text.StringBuilder
        ' Device is read once here, and the lines below take their fields from this local.
        Dim device As CRF1.Status.Device_t = CRF1.Status.Instance.Device
        s.AppendLine("Software version: " & My.Application.Info.Version.ToString())
        s.AppendLine("User: " & CRF1.Config.Instance.User.ID)
        ' The connected or disconnected text reflects IsOpen at the moment of the click, not a
        ' stored state.
        s.AppendLine("Port: " & CRF1.Config.Instance.Application.Comms.Port & " at " & CRF1.Config.Instance.Application.Comms.Baud & " baud, " & If(Comms.Serial.Instance.Port.IsOpen, "connected", "disconnected"))
        s.AppendLine("Unit: " & device.UnitType & " serial " & device.SerialNumberPrefix & device.SerialNumber & ", firmware " & device.FirmwareVersion)
        s.AppendLine("Head fitted: " & device.HeadFitted & " " & device.UnitDescription & ", head profile " & device.HeadProfile)
        s.AppendLine("Clone file: " & device.CloneFilePartNo & " issue " & device.CloneFilePartIssue)
        ' CInt writes the numeric value of ProgramStatus rather than its name.
        s.AppendLine("Unit state: " & CInt(CRF1.Status.Instance.ProgramStatus) & ", plate " & CRF1.Status.Instance.PlateTemperature & ", set " & CRF1.Status.Instance.SetTemperature)
        ' Refreshes every list walked below, as UpdateSystemInfoPanel also does. A list with no
        ' entries adds no lines for that section.
        SysInfo.Read(Utilities.SysInfo.GetInfo.All)
        For Each os As Utilities.OS In SysInfo.OSList
            s.AppendLine("Operating system: " & os.Name & " " & os.Version)
        Next
        For Each cpu As Utilities.Processor In SysInfo.ProcList
            s.AppendLine("Processor " & cpu.DeviceID & ": " & cpu.Name & ", " & cpu.ClockSpeed & " MHz")
        Next
        For Each board As Utilities.MB In SysInfo.MBList
            s.AppendLine("Board: " & board.Manufacturer & " " & board.Product)
        Next
        ' Every disk is listed, with Remain and Size as raw byte counts. ReadDiskSpace shows only
        ' the first disk, in GB.
        For Each disk As Utilities.HardDisk In SysInfo.HDList
            s.AppendLine("Disk " & disk.ID & ": " & disk.Remain & " of " & disk.Size & " bytes free")
        Next
        s.AppendLine("Event log:")
        ' These entries were added by UpdateStatusPanel's companion UpdateEventStatusPanel. A
        ' click runs on the UI thread, so Items can be read without Invoke.
        For Each entry As Object In Lb_EventLog.Items
            s.AppendLine("  " & entry.ToString())
        Next
        ' Replaces any earlier report rather than appending to it.
        TextBoxSupportInformation.Text = s.ToString()
    End Sub

    Private Sub ButtonCopySupportToClip_Click(sender As Object, e As EventArgs) Handles ButtonCopySupportToClip.Click
        ' Clipboard calls need the UI thread, which a click handler runs on.
        Clipboard.Clear()
        ' With the single-argument overload the text is not kept after the application exits.
        Clipboard.SetDataObject(TextBoxSupportInformation.Text)
    End Sub

    Private Sub ButtonCopyToClipHeads_Click(sender As Object, e As EventArgs) Handles ButtonCopyToClipHeads.Click
        ' Both tables share CopyGridToClipboard, so they produce the same tab-separated layout.
        CopyGridToClipboard(DataGridViewHeads)
    End Sub

    Private Sub ButtonCopyToClipRanges_Click(sender As Object, e As EventArgs) Handles ButtonCopyToClipRanges.Click
        CopyGridToClipboard(DataGridViewRangeHeads)
    End Sub

    ''' <summary>
    ''' The table as tab-separated lines, its headers first.
    ''' </summary>
    Private Sub CopyGridToClipboard(ByVal grid As DataGridView)
        Dim s As New Text.StringBuilder
        ' Columns are taken in collection index order, not display order, so a column the user
        ' dragged elsewhere still lines up with its own cells below.
        s.AppendLine(String.Join(vbTab, grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)))
        For Each row As DataGridViewRow In grid.Rows
            ' IsNewRow skips the blank entry row at the bottom. Convert.ToString turns Nothing or
            ' DBNull into an empty string, e.g. cells 1, empty, "A" give "1", tab, tab, "A".
            If Not row.IsNewRow Then s.AppendLine(String.Join(vbTab, row.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
        Next
        Clipboard.Clear()
        ' The clipboard is cleared first, so a copy that throws while setting leaves it empty
        ' rather than holding older content.
        Clipboard.SetDataObject(s.ToString())
    End Sub

    ''' <summary>
    ''' Shows the eight bits of value on eight labels, bit 0 on l1: onColour when set, offColour
    ''' when clear.
    ''' </summary>
    Private Sub ByteToBitLabels(ByVal value As Byte, ByVal l1 As Label, ByVal l2 As Label, ByVal l3 As Label, ByVal l4 As Label,
                                ByVal l5 As Label, ByVal l6 As Label, ByVal l7 As Label, ByVal l8 As Label,
                                ByVal onColour As Color, ByVal offColour As Color)
        ' The array follows argument order, so each index equals the bit number it shows.
        Dim labels As Label() = {l1, l2, l3, l4, l5, l6, l7, l8}
        For bit As Integer = 0 To 7
            ' 1 << bit masks one bit at a time. For example, value 5 (00000101) gives l1 and l3
            ' onColour, and the other six labels offColour.
            labels(bit).BackColor = If((value And (1 << bit)) <> 0, onColour, offColour)
        Next
    End Sub

End Class
