' A diagnostics user control that shows system information and an event log, and lets the user
' read and write a block of device registers over the serial link. The register grid is a set of
' labels and text boxes inside GB_Registers, and each one's Tag holds a zero-based slot index.
' Only slots below NLength are active, and their labels show consecutive addresses counting up
' from the start address. Reading fills a UInt16 buffer through Serial.Instance.ReadDevice and
' shows each slot as hex, while writing parses every active box as hex into a Short buffer before
' a single WriteDevice call.
Imports System.Text
Imports System.IO.Ports

Imports System.Globalization.CultureInfo

Imports Comms

Imports System.ComponentModel


Partial Public Class UC_Diagnostics
    Inherits System.Windows.Forms.UserControl

    Public WithEvents SysInfo As Utilities.SysInfo = New Utilities.SysInfo

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler Serial.Instance._connStatus, AddressOf ConnectionStateEvent
        AddHandler FrmLoadAllPrograms._loadAllProgramEvent, AddressOf LoadAllProgramsCompleted
        AddHandler EventLog._updateEventLogGUIPDF, AddressOf UpdateEventStatusPanel
        SetAllControlVariables()
        ReadDiskSpace()
    End Sub


    Public Sub ConnectionStateEvent(sender As Object, connected As Boolean)

        ' Only the read buttons follow the connection state here; the write button is not touched.
        BtnReadData.Enabled = connected
        BtnSerialRd.Enabled = connected

        UpdatePermissions()

        ' The extra group is shown only when the device is a CRF1 and the link is up; for any
        ' other device it stays hidden even while connected.
        If CRF1.Status.Instance.Device.IsCRF1 Then
            GroupBox2.Visible = connected
        Else

            GroupBox2.Visible = False
        End If

    End Sub

    Private Sub LoadAllProgramsCompleted(sender As Object)
        UpdateStatusPanel()
    End Sub

    Private Sub BtnCopySysInfo_Click(sender As Object, e As EventArgs) Handles BtnCopySysInfo.Click
        Clipboard.Clear()
        Clipboard.SetDataObject(TbSysInfo.Text)
    End Sub


    Private Sub BtnCopyEventLog_Click(sender As Object, e As EventArgs) Handles BtnCopyEventLog.Click
        Dim sb As New StringBuilder()
        Clipboard.Clear()
        ' Each event log entry becomes one clipboard line.
        For Each entry In Lb_EventLog.Items

            sb.Append(entry.ToString)
            sb.AppendLine()
        Next

        Clipboard.SetDataObject(sb.ToString())
    End Sub

    Private Sub BtnRegisterCopy_Click(sender As Object, e As EventArgs) Handles BtnRegisterCopy.Click
        Dim regRd As New StringBuilder()
        Dim ptr As Integer = 0
        Try
            Clipboard.Clear()
            ' Nothing is copied if the start address is not an integer, but the clipboard has
            ' already been cleared.
            If Integer.TryParse(txtStartAdress.Text, ptr) Then
                For Each ctl As Control In GB_Registers.Controls

                    If TypeOf ctl Is TextBox Then
                        ' Convert.ToInt16 throws on a non-numeric Tag, and the Catch below reports
                        ' that as a copy error.
                        Dim reg As Integer = Convert.ToInt16(ctl.Tag)
                        If (reg < NLength.Value) Then
                            ' Each line has the form "address,text", for example "100,00FF" for
                            ' the first active box when the start is 100. The address increases in
                            ' Controls collection order, not in Tag order.
                            regRd.Append(ptr.ToString & "," & ctl.Text)
                            regRd.AppendLine()
                            ptr = ptr + 1
                        End If
                    End If
                Next
                Clipboard.SetDataObject(regRd.ToString())
            End If
        Catch ex As Exception
            MessageBox.Show("Copy Error - " + ex.Message, "Copy Data", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub BtnReadData_Click(sender As Object, e As EventArgs) Handles BtnReadData.Click
        ' A VB array bound is the upper index, so NLength 8 gives 8 elements (0 to 7). Because the
        ' buffer is typed As Object, RegBuffer(reg) is resolved at run time.
        Dim RegBuffer As Object = New UInt16(CInt(NLength.Value - 1)) {}
        Dim ptr As Integer
        Try
            If Integer.TryParse(txtStartAdress.Text, ptr) Then
                Serial.Instance.ReadDevice(ptr, CInt(NLength.Value), RegBuffer)


                For Each ctl As Control In GB_Registers.Controls

                    If TypeOf ctl Is TextBox Then
                        Dim reg As Integer = Convert.ToInt16(ctl.Tag)
                        If (reg < NLength.Value) Then
                            ' The format pads to four hex digits, so a register value of 255 is
                            ' shown as "00FF".
                            ctl.Text = String.Format("{0:X4}", RegBuffer(reg))

                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Read Error - " & ex.Message, caption:="Read Data", buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Error)
            Utilities.cEventLog.Write("Read Error - " & ex.Message, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try

    End Sub

    Private Sub BtnWriteData_Click(sender As Object, e As EventArgs) Handles BtnWriteData.Click
        ' Short.Parse with HexNumber accepts up to four hex digits, and values above 7FFF wrap to
        ' negative, so "FFFF" is stored as -1.
        Dim WriteBfr As Object = New Short(CInt(NLength.Value - 1)) {}
        Dim ptr As Integer
        If Integer.TryParse(txtStartAdress.Text, ptr) Then

            For Each ctl As Control In GB_Registers.Controls

                If TypeOf ctl Is TextBox Then
                    Dim reg As Integer = Convert.ToInt16(ctl.Tag)
                    If (reg < NLength.Value) Then
                        Try
                            WriteBfr(reg) = Short.Parse(ctl.Text, Globalization.NumberStyles.HexNumber)
                            ctl.Enabled = True
                        Catch ex As Exception
                            ' The box number is shown one-based. The first invalid entry aborts
                            ' the whole write, and boxes visited before it keep their enabled
                            ' state.
                            Dim Msg As String = String.Format("Invalid data entry in box {0}. Unable to write data", reg + 1)
                            MessageBox.Show(text:=Msg, caption:="Invalid Data", buttons:=MessageBoxButtons.OK)
                            Utilities.cEventLog.Write(Msg, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
                            Exit Sub
                        End Try

                    Else
                        ' Boxes beyond the active length are disabled and their slots are not put
                        ' in the buffer.
                        ctl.Enabled = False
                    End If

                End If
            Next

            Try
                Dim length As Integer = CInt(NLength.Value)
                ' All active registers are sent in one call, starting at the parsed address.
                Serial.Instance.WriteDevice(ptr, CInt(NLength.Value), WriteBfr)


            Catch ex As Exception
                MessageBox.Show("Write Error - " & ex.Message, caption:="Write Data", buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Error)
                Utilities.cEventLog.Write("Write Error - " & ex.Message, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' When the length changes, the labels are renumbered and every box is enabled or disabled to
    ''' match. The same loop also runs in the start-address handler below.
    ''' </summary>
    Private Sub NLength_ValueChanged(sender As Object, e As EventArgs) Handles NLength.ValueChanged
        Dim ptr As Integer
        If Integer.TryParse(txtStartAdress.Text, ptr) Then

            For Each ctl As Control In GB_Registers.Controls
                If TypeOf ctl Is Label Then
                    Dim reg As Integer = Convert.ToInt16(ctl.Tag)
                    If (reg < NLength.Value) Then
                        ctl.Text = ptr.ToString
                        ctl.Visible = True
                        ptr = ptr + 1
                    Else
                        ctl.Visible = False
                    End If
                End If

            Next
            For Each ctl As Control In GB_Registers.Controls
                If TypeOf ctl Is TextBox Then
                    Dim reg As Integer = Convert.ToInt16(ctl.Tag)
                    If (reg < NLength.Value) Then
                        ctl.Enabled = True
                    Else
                        ctl.Enabled = False
                        ' Inactive boxes are emptied, so stale values don't reappear if the length
                        ' is raised again.
                        ctl.Text = String.Empty
                    End If
                End If

            Next

        End If
    End Sub

    ''' <summary>
    ''' Only the address labels are refreshed here, because the set of active boxes depends on
    ''' NLength alone.
    ''' </summary>
    Private Sub txtStartAdress_TextChanged(sender As Object, e As EventArgs) Handles txtStartAdress.TextChanged
        Dim ptr As Integer
        If Integer.TryParse(txtStartAdress.Text, ptr) Then
            For Each ctl As Control In GB_Registers.Controls

                If TypeOf ctl Is Label Then
                    Dim reg As Integer = Convert.ToInt16(ctl.Tag)
                    If (reg < NLength.Value) Then
                        ctl.Text = ptr.ToString
                        ctl.Visible = True
                        ptr = ptr + 1
                    Else
                        ctl.Visible = False

                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the displayed list is cleared; entries already written through cEventLog are left as
    ''' they are.
    ''' </summary>
    Private Sub Cb_ClearEventLog_Click(sender As Object, e As EventArgs) Handles Cb_ClearEventLog.Click
        Lb_EventLog.Items.Clear()
    End Sub


End Class
