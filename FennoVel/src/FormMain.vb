' Implements the application's main window: it guards against a second running copy, loads or
' creates the configuration files, scans serial ports for a device, builds every page and shows
' the login before the user can work. Seven page controls are created once and held in NavList,
' whose order matches the navigation button tags and the NAV_ constants, so a button click swaps
' the matching page into PanelMain. Connecting runs a fixed sequence on the shared Serial and
' Status singletons: set the port, open it, read device details, then show the program loader
' dialog. Status panels are refreshed from those singletons, and events raised on other threads
' are marshalled back to the UI thread before any control is touched.
Option Compare Text
Option Explicit On

Imports System.IO
Imports System.IO.Ports
Imports System.Collections
Imports Recipe
Imports CRF1
Imports Comms
Imports Utilities
Imports System.Threading

Public Class FormMain

#Region "Constants"
    Const msgFailedToReadApp As String = "Failed to read application file. Default file created"
    Const msgFailedToReadAddrs As String = "Failed to read address file. Default File Created"
    Const msgFailedToReadRange As String = "Failed to read range file. Default File Created"
    Const msgNoComsPresent As String = "No Comms Ports found on PC"
    Const msgAppRunning As String = "Application is already running!"
    ''' <summary>
    ''' Page indexes in NavList: these must stay in step with the order of the NavList.Add calls in
    ''' the constructor and with each navigation button's Tag.
    ''' </summary>
    Const NAV_MONITOR As Integer = 0
    Const NAV_REPORT As Integer = 1
    Const NAV_EDITOR As Integer = 2
    Const NAV_REPORTDESIGNER As Integer = 3
    Const NAV_APPCONFIG As Integer = 4
    Const NAV_USERCONFIG As Integer = 5
    Const NAV_DIAGNOSTICS As Integer = 6
    ''' <summary>
    ''' Read and write timeout in milliseconds, applied to the port by both ConnectCRFT and
    ''' ConnectCRF1 before the port is opened.
    ''' </summary>
    Const CommsTimeOutms As Integer = 300
#End Region
#Region "Declarations"
    ''' <summary>
    ''' The page controls stay Nothing until the constructor creates them, which is why
    ''' FormMain_Resize checks UCMonitor before sizing anything.
    ''' </summary>
    Dim UCMonitor As UC_Monitor = Nothing
    Dim UCReport As UC_Report = Nothing
    Dim UCDiagnostics As UC_Diagnostics = Nothing
    Dim UCProfileEditor As UC_ProfileEditor = Nothing
    Dim UCReportDesigner As UC_ReportDesigner = Nothing
    Dim UCSoftwareConfig As UC_SoftwareConfig = Nothing
    Dim UCUserConfig As UC_UserConfig = Nothing
    ''' <summary>
    ''' Holds the page controls in navigation order, so ButtonClick can turn a button's numeric Tag
    ''' straight into a list index.
    ''' </summary>
    Dim NavList As New List(Of Windows.Forms.Control)
    ''' <summary>
    ''' A named mutex, so a second process that builds this form opens the same kernel object; the
    ''' constructor waits on it, and FormMain_Closed releases it on the same UI thread.
    ''' </summary>
    Private instanceMutex As Mutex = New Mutex(False, "CRFController")
#End Region
#Region "FormMain Delegates"

    Private Delegate Sub UpdateCommsStatusDelegateType()
    Private Delegate Sub UpdateCloneFileStatusDelegateType()
    Private Delegate Sub UpdateDeviceInfoDelegateType()
    Private Delegate Sub UpdateNavButtonsDelegateType(ByVal sender As Object, ByVal lock As Boolean)
    Private Delegate Sub ShowReportPanelDelegateType()
    Private Delegate Sub ReconnectCRF1DelegateType()
    Private Delegate Sub UpdateProfileNameDelegateType(ByVal indx As Integer)
    Public Delegate Sub DisplaySegTimeRemainDelegate()

#End Region
    ''' <summary>
    ''' Shows the profile name of program indx; it is raised by UCMonitor._showProfileName, possibly
    ''' from another thread, so it first re-enters itself on the UI thread through Invoke.
    ''' </summary>
    Private Sub UpdateProfileName(ByVal indx As Integer)
        Try
            If Me.InvokeRequired Then
                Dim d As UpdateProfileNameDelegateType = New UpdateProfileNameDelegateType(AddressOf UpdateProfileName)
                Me.Invoke(d, New Object() {indx})
            Else
                ' indx is a zero-based index into AllPrograms.Instance.Program, and an index out
                ' of range lands in the catch below and only logs a warning.
                LblProfile.Text = AllPrograms.Instance.Program(indx).Profile.Name
            End If
        Catch ex As Exception
            cEventLog.Write("ShowReportPanel:-" & ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try
    End Sub

#Region "Upon delegate event return"
    ''' <summary>
    ''' Raised by UCMonitor._showReportForm; a simulated click sends the request through
    ''' ButtonClick, so the button highlighting and the page swap follow the same path as a user
    ''' click.
    ''' </summary>
    Private Sub ShowReportPanel()
        Try
            If Me.InvokeRequired Then
                Dim d As ShowReportPanelDelegateType = New ShowReportPanelDelegateType(AddressOf ShowReportPanel)
                Me.Invoke(d)
            Else
                BtnReport.PerformClick()
            End If
        Catch ex As Exception
            cEventLog.Write("ShowReportPanel:-" & ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Raised by Serial.NavButtonsLock and also called from BtnLogOut_Click. True makes the level's
    ''' buttons visible and False hides them, so the value works as "allowed" rather than "locked".
    ''' </summary>
    Private Sub LockNavigationButtons(ByVal sender As Object, ByVal lock As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim d As UpdateNavButtonsDelegateType = New UpdateNavButtonsDelegateType(AddressOf LockNavigationButtons)
                Me.Invoke(d, New Object() {sender, [lock]})
            Else
                ' Each level affects only the buttons it may use, so a Basic user never has the
                ' configuration buttons shown here; BtnDiag and BtnMonitor are not touched in any
                ' case.
                Select Case Config.Instance.User.Level
                    Case Users.UserLevel.Basic
                        BtnReport.Visible = [lock]
                    Case Users.UserLevel.Service
                        BtnReport.Visible = [lock]
                        BtnProfile.Visible = [lock]
                        BtnReportDesign.Visible = [lock]
                    Case Users.UserLevel.Admin
                        BtnReport.Visible = [lock]
                        BtnProfile.Visible = [lock]
                        BtnUserConfig.Visible = [lock]
                        BtnAppConfig.Visible = [lock]
                        BtnReportDesign.Visible = [lock]
                    Case Users.UserLevel.SystemAdmin
                        BtnReport.Visible = [lock]
                        BtnProfile.Visible = [lock]
                        BtnUserConfig.Visible = [lock]
                        BtnAppConfig.Visible = [lock]
                        BtnReportDesign.Visible = [lock]
                End Select
            End If
        Catch ex As Exception
            cEventLog.Write("LockNavigationButtons:-" & ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Handler for Serial._connStatus: it writes a connect or disconnect entry to the event log and
    ''' flips the connect button caption; UpdateCommsStatusPanel marshals itself to the UI thread.
    ''' </summary>
    Private Sub ConnectionStateEvent(ByVal sender As Object, ByVal [connected] As Boolean)
        Dim evlog As EventLog
        If [connected] Then
            evlog = New EventLog(Config.Instance.User.ID, EventLog.EventID.CRF1Connected)
            EventLog.WriteEventLog(evlog)
            BtnConnect.Text = "Disconnect"
        Else
            evlog = New EventLog(Config.Instance.User.ID, EventLog.EventID.CRF1Disconnected)
            EventLog.WriteEventLog(evlog)
            BtnConnect.Text = "Connect"
            ' After a disconnect the device type returns to the configured default variant, so
            ' later range checks and displays no longer use the disconnected unit's type.
            Status.Instance.DefaultDeviceType(Config.Instance.Application.Profile.DefaultVariant)
        End If
        UpdateCommsStatusPanel()
    End Sub

    ''' <summary>
    ''' Raised through the FrmLoadAllPrograms._loadAllProgramEvent event once the device's programs
    ''' are loaded; it refreshes the panels from the device details now held in Status.
    ''' </summary>
    Private Sub LoadAllProgramsCompleted(ByVal sender As Object)
        UpdateCloneFileStatusPanel()
        UpdateDeviceInfoPanel()
    End Sub
#End Region
#Region "FormMain Methods"
#Region "Intial Formload code and subroutines"
    ''' <summary>
    ''' The order of steps matters: the controls must exist before anything touches them, the
    ''' folders must exist before the configuration is read, the configuration must be read before
    ''' the default device type is applied, and the pages must be built before their events are
    ''' wired.
    ''' </summary>
    Public Sub New()
        Dim portList As List(Of String)
        Dim currentPort As String
        Dim foundCRFT As Boolean
        Dim frmlog As Frmlogin

        ' Waits up to one second for the single-instance mutex; if another running copy holds it,
        ' the Else branch reports this and ends the process.
        If instanceMutex.WaitOne(1000, True) Then
            foundCRFT = False

            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            Dim splash As New FrmSplash
            splash.Show()
            splash.Refresh()
            ' These calls create the base, config, events, log, reports and template folders so
            ' the file reads and writes below have somewhere to go.
            FileControl.CheckFolderExists(DefaultPaths.DefaultBasePath)
            FileControl.CheckFolderExists(DefaultPaths.DefaultConfigPath)
            FileControl.CheckFolderExists(DefaultPaths.DefaultEventsPath)
            FileControl.CheckFolderExists(DefaultPaths.DefaultLogPath)
            FileControl.CheckFolderExists(DefaultPaths.DefaultReportsPath)
            FileControl.CheckFolderExists(DefaultPaths.DefaultTemplatePath)


            Try
                ' Each Read* function returns False when its file was missing and a default was
                ' written, or when loading failed, so a warning here does not stop startup.
                If Not ReadAppConfig() Then cEventLog.Write(msgFailedToReadApp, cEventLog.EventID.General, EventLogEntryType.Warning)
                If Not ReadAddressConfig() Then cEventLog.Write(msgFailedToReadAddrs, cEventLog.EventID.General, EventLogEntryType.Warning)
                If Not ReadRangeConfig() Then cEventLog.Write(msgFailedToReadRange, cEventLog.EventID.General, EventLogEntryType.Warning)
                ' DefaultVariant comes from App.xml, so this check must follow ReadAppConfig and
                ' ReadRangeConfig.
                If Not Status.Instance.DefaultDeviceType(Config.Instance.Application.Profile.DefaultVariant) Then
                    MessageBox.Show("The default device type is not compatable with the current range file", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    cEventLog.Write("The default device type is not compatable with the current range file", cEventLog.EventID.General, EventLogEntryType.Warning)
                End If
                ' With no serial port on the PC the connect button is disabled and the port scan
                ' below is skipped.
                If Not Serial.Instance.PortAvailiable Then
                    MessageBox.Show(msgNoComsPresent, "Error - Comms", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    cEventLog.Write(msgNoComsPresent, cEventLog.EventID.General, EventLogEntryType.Warning)
                    BtnConnect.Enabled = False
                End If

                UCMonitor = New UC_Monitor
                UCReport = New UC_Report
                UCDiagnostics = New UC_Diagnostics
                UCProfileEditor = New UC_ProfileEditor
                UCReportDesigner = New UC_ReportDesigner
                UCSoftwareConfig = New UC_SoftwareConfig
                UCUserConfig = New UC_UserConfig

                ' Removes the first tab page of the diagnostics control type tab before the page
                ' is ever shown.
                UCDiagnostics.TabControlCtrlType.TabPages.Remove(UCDiagnostics.TabControlCtrlType.TabPages(0))
                'location of ctrl type tab page

                If Serial.Instance.PortAvailiable Then
                    Serial.Instance.ListPort()
                    portList = Serial.Instance.ListPorts
                    splash.LabelLocatingCommPort.Visible = True
                    splash.ProgressBarCommPort.Visible = True
                    splash.ProgressBarCommPort.Maximum = portList.Count
                    splash.ProgressBarCommPort.Value = 0
                    splash.Refresh()

                    ' Ports are tried in the order ListPorts returns them, and the first one that
                    ' IsThisCRFTComPort accepts is saved into the application config and ends the
                    ' scan. For example, with four ports and a match on the third, the progress
                    ' bar has advanced twice when the loop exits.
                    For Each currentPort In portList
                        splash.LabelLocatingCommPort.Text = "Locating CRFT, trying " & currentPort & "..."
                        splash.Refresh()
                        If Serial.Instance.IsThisCRFTComPort(currentPort) Then
                            splash.LabelLocatingCommPort.Text = "Found CRFT on " & currentPort
                            splash.Refresh()
                            Config.Instance.Application.Comms.Port = currentPort
                            foundCRFT = True
                            Exit For
                        End If
                        splash.ProgressBarCommPort.Value += 1
                        splash.ProgressBarCommPort.Refresh()
                    Next currentPort

                    ' The connect button is disabled if no port answered, so the user cannot try
                    ' to connect to an unconfirmed port.
                    If Not foundCRFT Then
                        MessageBox.Show("A CRFT was not located on any commport", "Error - Comms", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        cEventLog.Write(msgNoComsPresent, cEventLog.EventID.General, EventLogEntryType.Warning)
                        BtnConnect.Enabled = False
                    End If
                End If

                ' Keeps the splash screen on view for two seconds; this blocks the UI thread,
                ' which is acceptable because the main form is not shown yet.
                Thread.Sleep(2000)
                splash.Close()

                'Handle the events
                AddHandler Serial.Instance._connStatus, AddressOf ConnectionStateEvent
                AddHandler Serial.Instance.NavButtonsLock, AddressOf LockNavigationButtons
                AddHandler FrmLoadAllPrograms._loadAllProgramEvent, AddressOf LoadAllProgramsCompleted
                AddHandler UCMonitor._showReportForm, AddressOf ShowReportPanel
                AddHandler UCMonitor._showProfileName, AddressOf UpdateProfileName
                AddHandler UCDiagnostics.ReconnectCRF1, AddressOf ReconnectCRF1


                'Added in the Controls holder
                NavList.Add(UCMonitor)
                NavList.Add(UCReport)
                NavList.Add(UCProfileEditor)
                NavList.Add(UCReportDesigner)
                NavList.Add(UCSoftwareConfig)
                NavList.Add(UCUserConfig)
                NavList.Add(UCDiagnostics)

                'Default Panels 
                ResetStatusArea()

                'Default to Monitor Control
                BtnMonitor.BackColor = Color.LawnGreen
                ' The Monitor page is the starting page, and its button is coloured to match
                ' because no click has gone through ButtonClick yet.
                PanelMain.Controls.Add(UCMonitor)
                'Update combobox head ID after user has made any changes to them through the Options
                UpdateComboBoxHeadText(UCMonitor.ComboBoxHead)
                UpdateComboBoxHeadText(UCProfileEditor.ComboBoxHead)

                ' The main form is shown before the login dialog so the dialog opens over it.
                Me.Show()
                MaximizeBox = True
                SizeGripStyle = Windows.Forms.SizeGripStyle.Show
                FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

            Catch ex As Exception
                ' Any failure while building the form is fatal: the message and stack trace are
                ' shown, and End stops the process at once without running the form's close
                ' handlers.
                MsgBox(ex.Message & vbCr & vbCr & ex.StackTrace, MsgBoxStyle.Critical, "Critical Error")
                End
            End Try

            ' The program status is set to Startup before login, so DeviceStatus and the timer see
            ' a defined state until a device reports its own.
            Status.Instance.ProgramStatus = CRF1.Status.Status_enum.Startup
            frmlog = New Frmlogin()
            ' Cancelling the first login ends the process; later logins from BtnLogOut_Click hide
            ' the exit button instead.
            If frmlog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                End
            End If

            UCDiagnostics.UpdatePermissions()
            ' Only a SystemAdmin can change the baud rate; the other pages take their permissions
            ' from UpdatePermissions and from UpdateUserStatusPanel below.
            If Config.Instance.User.Level = Users.UserLevel.SystemAdmin Then
                UCSoftwareConfig.CBBaudRate.Enabled = True
            Else
                UCSoftwareConfig.CBBaudRate.Enabled = False
            End If

            UpdateUserStatusPanel()
            UpdateCommsStatusPanel()
        Else
            MessageBox.Show(msgAppRunning, "Unable to start", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cEventLog.Write(msgAppRunning, cEventLog.EventID.General, EventLogEntryType.Warning)
            End
        End If
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Runs after FormMain_Closing has allowed the close, which it only does while the port is
    ''' closed. It logs the logout, closes the port if still open, lets pages that keep state save
    ''' or close before each page is disposed, and finally releases the mutex taken in the
    ''' constructor.
    ''' </summary>
    Private Sub FormMain_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        Dim evLog As New EventLog(Config.Instance.User.ID, EventLog.EventID.UserLoggedOut, Config.Instance.User.ID)
        Dim UC As Windows.Forms.Control

        EventLog.WriteEventLog(evLog)
        Try
            If Serial.Instance.Port.IsOpen Then
                Serial.Instance.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Every entry is disposed, including pages not currently in PanelMain, because the form
        ' only disposes controls it contains.
        For Each UC In NavList
            If Not UC Is Nothing Then
                If UC Is UCSoftwareConfig Then
                    UCSoftwareConfig.ForceSave()
                ElseIf UC Is UCReport Then
                    UCReport.Closing()
                ElseIf UC Is UCReportDesigner Then
                    UCReportDesigner.Closing()
                End If
                UC.Dispose()
            End If
        Next UC
        instanceMutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Closing is refused while the port is open, so the user must disconnect first; otherwise the
    ''' user is asked to confirm, and answering No cancels.
    ''' </summary>
    Private Sub FormMain_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not Serial.Instance.Port.IsOpen Then
            If MessageBox.Show("Are You Sure You Want To Quit ?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        Else
            MessageBox.Show("Please Disconnect before trying to close the application", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Timer Tick Events"
    ''' <summary>
    ''' Each tick updates the clock, the process state text and the waiting-for-plate-temperature
    ''' label; the catch ignores errors from that label, such as UCMonitor not existing yet.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        LblTime.Text = DateTime.Now.ToString("HH:mm:ss")
        LblLogStatus.Text = DeviceStatus()
        Try
            If Status.Instance.ProgramStatus = CRF1.Status.Status_enum.StartSampling Then
                UCMonitor.LabelWaitingForPlateTemp.Visible = True
            Else
                UCMonitor.LabelWaitingForPlateTemp.Visible = False
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "ConnectCRFT()"
    ''' <summary>
    ''' Returns whether the configuration holds a range file, the same test that ConnectCRF1 applies
    ''' to CRF1 devices.
    ''' </summary>
    Private Function CheckRangefile() As Boolean
        If Not Config.Instance.RangeExists Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Connect path used by the connect button: it sets 8 data bits, no parity, one stop bit, the
    ''' configured port and baud and the shared timeout, opens the port and clears the previous
    ''' device details so the panels show blanks until new data arrives.
    ''' </summary>
    Private Sub ConnectCRFT()
        Dim devLoadedProgramsForm As FrmLoadAllPrograms

        Serial.Instance.Port.PortName = Config.Instance.Application.Comms.Port
        Serial.Instance.Port.BaudRate = Config.Instance.Application.Comms.Baud
        Serial.Instance.Port.DataBits = 8
        Serial.Instance.Port.Parity = Parity.None
        Serial.Instance.Port.StopBits = StopBits.One
        Serial.Instance.Port.ReadTimeout = CommsTimeOutms
        Serial.Instance.Port.WriteTimeout = CommsTimeOutms
        If Serial.Instance.Open() Then
            Status.Instance.ClearDeviceInfo()
            UpdateCloneFileStatusPanel()
            UpdateDeviceInfoPanel()

            ' A non-empty string from GetCRFTInfo means the device did not answer as expected.
            ' Only an empty string continues the connect.
            If (Serial.Instance.GetCRFTInfo(Status.Instance.Device)) <> "" Then
                MessageBox.Show("Unable to connect to device, Please ensure that the device is connected to " + Config.Instance.Application.Comms.Port, "Comms Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cEventLog.Write("Unable to connect to device, Please ensure that the device is connected to " + Config.Instance.Application.Comms.Port, cEventLog.EventID.General, EventLogEntryType.Warning)
                Serial.Instance.Close()
                Exit Sub
            End If


            ' The loader dialog reads the device's programs; only an OK result reports a
            ' connection to the diagnostics page, and any other result closes the port again.
            devLoadedProgramsForm = New FrmLoadAllPrograms()

            If devLoadedProgramsForm.ShowDialog() = DialogResult.OK Then
                'Call the generic connection event
                UCDiagnostics.ConnectionStateEvent(Me, True)
            Else
                Serial.Instance.Close()
            End If

            ' These steps run whether or not the loader dialog returned OK, so the head display
            ' and the firmware label always reflect the latest Status.
            UCMonitor.UpdateCRFTHeadAndTextDisplay()

            UpdateUserStatusPanel()

            ' Blocks the UI thread for two seconds before returning to BtnConnect_Click, which
            ' then reads Status.ProgramStatus.
            Thread.Sleep(2000)

        Else
            MessageBox.Show("Unable to connect to device, Please ensure that the device is connected to " + Config.Instance.Application.Comms.Port, "Comms Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cEventLog.Write("Unable to connect to device, Please ensure that the device is connected to " + Config.Instance.Application.Comms.Port, cEventLog.EventID.General, EventLogEntryType.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Reconnect path used by ReconnectCRF1: it uses the same port settings as ConnectCRFT, but
    ''' reads firmware, clone file and device info separately and then checks the range file before
    ''' loading programs.
    ''' </summary>
    Private Sub ConnectCRF1()
        Dim devLoadedProgramsForm As FrmLoadAllPrograms

        Serial.Instance.Port.PortName = Config.Instance.Application.Comms.Port
        Serial.Instance.Port.BaudRate = Config.Instance.Application.Comms.Baud
        Serial.Instance.Port.DataBits = 8
        Serial.Instance.Port.Parity = Parity.None
        Serial.Instance.Port.StopBits = StopBits.One
        Serial.Instance.Port.ReadTimeout = CommsTimeOutms
        Serial.Instance.Port.WriteTimeout = CommsTimeOutms

        If Serial.Instance.Open() Then
            Status.Instance.ClearDeviceInfo()
            UpdateCloneFileStatusPanel()
            UpdateDeviceInfoPanel()
            'Firmware number
            Serial.Instance.GetFirmwareVersion(Status.Instance.Device)
            'Clone file
            Serial.Instance.GetCloneFileInfo(Status.Instance.Device)
            'Device information
            Serial.Instance.GetDeviceInfo(Status.Instance.Device)
            'now validate the range file against the device
            If Status.Instance.Device.IsCRF1 Then
                If Not Config.Instance.RangeExists Then
                    MessageBox.Show("Incompatablility - Range file not compatable with Device", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cEventLog.Write("Incompatablility - Range file not compatable with Device", cEventLog.EventID.General, EventLogEntryType.Warning)
                    Serial.Instance.Close()
                    Exit Sub
                End If
            End If

            devLoadedProgramsForm = New FrmLoadAllPrograms()

            If devLoadedProgramsForm.ShowDialog() = DialogResult.OK Then
                'Call the generic connection event
                UCDiagnostics.ConnectionStateEvent(Me, True)
            Else
                Serial.Instance.Close()
            End If

        Else
            MessageBox.Show("Unable to connect to device, Please ensure that the device is connected to " + Config.Instance.Application.Comms.Port, "Comms Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cEventLog.Write("Unable to connect to device, Please ensure that the device is connected to " + Config.Instance.Application.Comms.Port, cEventLog.EventID.General, EventLogEntryType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Serial.Close returning False means the port could not be closed, so the waiting label keeps
    ''' its state and an error is shown and logged.
    ''' </summary>
    Private Sub DisconnectCRF1()
        If Serial.Instance.Close() Then
            UCMonitor.LabelWaitingForPlateTemp.Visible = False
        Else
            MessageBox.Show("Unable to close comms port", "Comms Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cEventLog.Write("Unable to close comms port", cEventLog.EventID.General, EventLogEntryType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Raised by UCDiagnostics.ReconnectCRF1; once on the UI thread it closes the port, pauses half
    ''' a second, and reopens it through the ConnectCRF1 path.
    ''' </summary>
    Private Sub ReconnectCRF1()
        If Me.InvokeRequired Then
            Dim d As ReconnectCRF1DelegateType = New ReconnectCRF1DelegateType(AddressOf ReconnectCRF1)
            Me.Invoke(d)
        Else
            DisconnectCRF1()
            Thread.Sleep(500)
            ConnectCRF1()
        End If

    End Sub
#End Region

#Region "Form Controls Events (Buttons)"
    ''' <summary>
    ''' A single button toggles the link: with the port closed it connects, and with it open it
    ''' sends a MiscCommandFendelia command with argument 0 and then disconnects.
    ''' </summary>
    Private Sub BtnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConnect.Click
        ' Declares 257 bytes, indices 0 to 256, as the buffer passed to MiscCommandFendelia.
        Dim buf(256) As Byte

        Try
            If Not Serial.Instance.Port.IsOpen Then
                ConnectCRFT()
                ' If the device is already running a program when it connects, the user either
                ' stops it through the monitor's start/stop button or takes over its display at
                ' the current point.
                If Status.Instance.ProgramStatus = Status.Status_enum.Run Then
                    If MsgBox("Stop the current program?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                        UCMonitor.ButtonStartStop.PerformClick()
                    Else
                        UCMonitor.StartLog(False)
                        System.Windows.Forms.Application.DoEvents()
                        ' Program IDs are one-based and the combo box is zero-based, so program ID
                        ' 3 selects index 2, and the same index reads the program's segments
                        ' below.
                        Dim indx As Integer = CInt(Status.Instance.CurrentProgramID - 1)
                        UCMonitor.ComboBoxProfile.SelectedIndex = indx
                        UCMonitor.UpdateAdditionalValues()
                        Dim profileLen As TimeSpan = UCProfileEditor.ProfileGraphControl1.ProfileLength(AllPrograms.Instance.Program(indx).Segments)
                        ' Elapsed time is the profile length minus the time the device reports
                        ' remaining; for example, a 2 h profile with 45 min remaining puts the
                        ' monitor at 1 h 15 min.
                        Dim elapsed As TimeSpan = profileLen.Subtract(Status.Instance.ProgramTimeRemaining)
                        UCMonitor.SelectProfileUpdate(elapsed)

                    End If
                End If
            Else
                Serial.Instance.MiscCommandFendelia(0, buf)
                DisconnectCRF1()
            End If
        Catch ex As Exception ' catch all errors
            MessageBox.Show("Unable to connect to device, Please ensure that the device is connected to " + Config.Instance.Application.Comms.Port, "Comms Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cEventLog.Write(ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
            ' Any error while connecting or disconnecting closes the port, so the form never stays
            ' with a half-open link.
            Serial.Instance.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Shared handler for all navigation buttons: every other button in PanelCntrl is un-clicked,
    ''' so each control in that panel must be a NavigationButton or the cast throws.
    ''' </summary>
    Private Sub ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDiag.Click, BtnUserConfig.Click _
                                                        , BtnAppConfig.Click, BtnReportDesign.Click, BtnProfile.Click _
                                                        , BtnReport.Click, BtnMonitor.Click
        Dim bt As NavigationButton = CType(sender, NavigationButton)
        Dim indx As Short
        Dim ctrl As Control

        For Each ctrl In Me.PanelCntrl.Controls
            If Not CType(sender, Control).Equals(ctrl) Then
                CType(ctrl, NavigationButton).UnClick()
            End If
        Next
        ' The Tag must parse as a Short and be a valid NavList index; a Tag that does not parse
        ' leaves the current page in place.
        If Short.TryParse(CStr(bt.Tag), indx) Then
            PanelMain.Controls.Clear()
            PanelMain.Controls.Add(NavList(indx))
        End If

    End Sub

    ''' <summary>
    ''' Logs the current user out, returns to the Monitor page and shows the login dialog without an
    ''' exit button, so the dialog can only end with a login. The new user's buttons are then set,
    ''' and are hidden again while a program is running.
    ''' </summary>
    Private Sub BtnLogOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnLogOut.Click
        Dim evLog As EventLog
        Dim frmlog As Frmlogin

        evLog = New EventLog(Config.Instance.User.ID, EventLog.EventID.UserLoggedOut, Config.Instance.User.ID)
        EventLog.WriteEventLog(evLog)

        If PanelMain.Controls(0) IsNot UCMonitor Then 'not on the monitor screen
            BtnMonitor.PerformClick()
        End If

        ' The segment-time-remaining field is hidden for every user here; UpdateUserStatusPanel
        ' shows it again through ConfigureNavigationButtons when the new user is a SystemAdmin.
        UCMonitor.DisplaySegTimeRemainFieldEvent(False)

        frmlog = New Frmlogin()
        frmlog.ShowExitButton = False
        frmlog.ShowDialog()
        UpdateUserStatusPanel()
        UCMonitor.UpdateProfileNameList()
        If Status.Instance.ProgramStatus = Status.Status_enum.Run Then
            LockNavigationButtons(Me, False)
        Else
            LockNavigationButtons(Me, True)
        End If

        UCDiagnostics.UpdatePermissions()
    End Sub

#End Region

#Region "Read Configuration files App, Addresses, Ranges"

    ''' <summary>
    ''' Returns the result of loading App.xml when it exists. Otherwise it writes the current
    ''' in-memory application settings as the new file and returns False, which the constructor logs
    ''' as a warning.
    ''' </summary>
    Private Function ReadAppConfig() As Boolean
        Dim appPath As String = DefaultPaths.DefaultConfigPath & "App.xml"

        If File.Exists(appPath) Then
            Return FileControl.LoadDataXml(appPath, Config.Instance.Application)
        Else
            FileControl.SaveDataXml(appPath, Config.Instance.Application)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern as ReadAppConfig, except that a missing Address.xml is first filled by
    ''' DefaultEurothermConfig.Create before being saved.
    ''' </summary>
    Private Function ReadAddressConfig() As Boolean
        Dim addressPath As String = DefaultPaths.DefaultConfigPath & "Address.xml"

        If File.Exists(addressPath) Then
            Return FileControl.LoadDataXml(addressPath, Config.Instance.EurothermList)
        Else
            Dim defaultAddress As DefaultEurothermConfig = New DefaultEurothermConfig
            defaultAddress.Create(Config.Instance.EurothermList)
            FileControl.SaveDataXml(addressPath, Config.Instance.EurothermList)
        End If
        Return False
    End Function

    ''' <summary>
    ''' The range file lives in the application folder's Resources rather than the config folder; if
    ''' it is missing, a DefaultRange list is created and saved there.
    ''' </summary>
    Private Function ReadRangeConfig() As Boolean
        Dim rangePath As String = DefaultPaths.AppFolder & "Resources/Range.xml"

        If File.Exists(rangePath) Then
            Return FileControl.LoadDataXml(rangePath, Config.Instance.RangeList)
        Else
            Dim defaultRange As DefaultRange = New DefaultRange
            defaultRange.Create(Config.Instance.RangeList)
            FileControl.SaveDataXml(rangePath, Config.Instance.RangeList)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sets the buttons each user level may see; Monitor and Report are never hidden here. For a
    ''' SystemAdmin it also shows the monitor's segment-time-remaining field, which BtnLogOut_Click
    ''' hides before each login.
    ''' </summary>
    Private Sub ConfigureNavigationButtons(ByVal Level As Users.UserLevel)
        Select Case Level
            Case Users.UserLevel.Basic
                BtnProfile.Visible = False
                BtnDiag.Visible = False
                BtnUserConfig.Visible = False
                BtnAppConfig.Visible = False
                BtnReportDesign.Visible = False
            Case Users.UserLevel.Service
                BtnProfile.Visible = True
                BtnDiag.Visible = False
                BtnUserConfig.Visible = False
                BtnAppConfig.Visible = False
                BtnReportDesign.Visible = True
            Case Users.UserLevel.Admin
                BtnProfile.Visible = True
                BtnDiag.Visible = True
                BtnUserConfig.Visible = True
                BtnAppConfig.Visible = True
                BtnReportDesign.Visible = True
            Case Users.UserLevel.SystemAdmin
                BtnProfile.Visible = True
                BtnDiag.Visible = True
                BtnUserConfig.Visible = True
                BtnAppConfig.Visible = True
                BtnReportDesign.Visible = True
                UCMonitor.DisplaySegTimeRemainFieldEvent(True)
        End Select
    End Sub

#End Region

#Region "FormMain Status Panel routines"
    ''' <summary>
    ''' Errors are swallowed so that an incomplete Status, for example with no device read yet,
    ''' cannot break the login flow that calls this.
    ''' </summary>
    Private Sub UpdateUserStatusPanel()
        Try
            LblUser.Text = Config.Instance.User.ID
            LblLevel.Text = Config.Instance.User.Level.ToString()
            ConfigureNavigationButtons(Config.Instance.User.Level)
            LabelSoftwareVersion.Text = "V" & My.Application.Info.Version.ToString()
            ' Under Option Compare Text this compares case-insensitively; an empty firmware
            ' version, as after ClearDeviceInfo, blanks the label instead of showing a bare "V".
            If Status.Instance.Device.FirmwareVersion = "" Then
                LabelFirmwareVersion.Text = ""
            Else
                LabelFirmwareVersion.Text = "V" & Status.Instance.Device.FirmwareVersion
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Marshals to the UI thread itself, because it is reached both from the connect code and from
    ''' the loader's completion event.
    ''' </summary>
    Private Sub UpdateCloneFileStatusPanel()
        Try
            If Me.InvokeRequired Then
                Dim d As UpdateCloneFileStatusDelegateType = New UpdateCloneFileStatusDelegateType(AddressOf UpdateCloneFileStatusPanel)
                Me.Invoke(d)
            Else
                LblPartNo.Text = Status.Instance.Device.CloneFilePartNo
                LblIssueNo.Text = Status.Instance.Device.CloneFilePartIssue
                Me.Refresh()
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Public and thread-safe through Invoke, so it can be called from outside the form.
    ''' </summary>
    Public Sub UpdateDeviceInfoPanel()
        Try
            If Me.InvokeRequired Then
                Dim d As UpdateDeviceInfoDelegateType = New UpdateDeviceInfoDelegateType(AddressOf UpdateDeviceInfoPanel)
                Me.Invoke(d)
            Else
                ' Builds the serial label from the first two characters of UnitType,
                ' SerialNumberPrefix from its third character on, and SerialNumber padded with
                ' zeros to three digits; for example, a serial number of "7" gets "00" in front. A
                ' serial number longer than three characters gives Mid a negative length, which
                ' throws, and the catch leaves the labels unchanged.
                LblSerialNo.Text = Mid(Status.Instance.Device.UnitType, 1, 2) & Mid(Status.Instance.Device.SerialNumberPrefix, 3) & Mid("000", 1, 3 - Status.Instance.Device.SerialNumber.Length) & Status.Instance.Device.SerialNumber
                ' A head value of "99" is shown as Special; any other value is appended after "
                ' H", so unit type X with head "3" reads "X H3".
                If Status.Instance.Device.HeadFitted.Equals("99") Then
                    LblUnitType.Text = Status.Instance.Device.UnitType & " Special"
                Else
                    LblUnitType.Text = Status.Instance.Device.UnitType & " H" & Status.Instance.Device.HeadFitted
                End If
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' While the port is open only the connection text changes; once it is closed, all device
    ''' labels are cleared and the text reads Disconnected.
    ''' </summary>
    Private Sub UpdateCommsStatusPanel()
        Try
            If Me.InvokeRequired Then
                Dim d As UpdateCommsStatusDelegateType = New UpdateCommsStatusDelegateType(AddressOf UpdateCommsStatusPanel)
                Me.Invoke(d)
            Else
                LblPort.Text = Config.Instance.Application.Comms.Port
                If Serial.Instance.Port.IsOpen Then
                    LblCommStatus.Text = "Connected"
                Else
                    ResetDeviceStatusArea()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Full reset used once at startup before login; unlike ResetDeviceStatusArea it also clears
    ''' the user labels.
    ''' </summary>
    Private Sub ResetStatusArea()
        'User Group
        LblUser.Text = String.Empty
        LblLevel.Text = String.Empty
        'CRFT Status group
        LblPartNo.Text = String.Empty
        LblIssueNo.Text = String.Empty
        LblPartNo.Text = String.Empty
        LblIssueNo.Text = String.Empty
        'CRFT Comms group
        LblPort.Text = Config.Instance.Application.Comms.Port
        LblCommStatus.Text = "Disconnected"
        'CRFT Log status group
        LblProfile.Text = String.Empty
        LblLogStatus.Text = String.Empty
        'CRFT group
        LblUnitType.Text = String.Empty
        LblIssueNo.Text = String.Empty
        LblSerialNo.Text = String.Empty
    End Sub
    ''' <summary>
    ''' Clears only the device, comms and log labels, so the user's identity stays visible after a
    ''' disconnect.
    ''' </summary>
    Private Sub ResetDeviceStatusArea()
        'CRFT Status group
        LblPartNo.Text = String.Empty
        LblIssueNo.Text = String.Empty
        'CRFT Comms group
        LblPort.Text = Config.Instance.Application.Comms.Port
        LblCommStatus.Text = "Disconnected"
        'CRFT Log status group
        LblProfile.Text = String.Empty
        LblLogStatus.Text = String.Empty
        'CRFT group
        LblUnitType.Text = String.Empty
        LblIssueNo.Text = String.Empty
        LblSerialNo.Text = String.Empty
    End Sub


    ''' <summary>
    ''' Returns an empty string while the port is closed, so the log status label is blank when
    ''' disconnected; otherwise it maps the program status to display text and writes its numeric
    ''' value and the ReadyToStart value to LabelStatus.
    ''' </summary>
    Private Function DeviceStatus() As String
        Dim ProcessState As String = "Unknown"

        If Not Serial.Instance.Port.IsOpen Then
            Return String.Empty
        Else
            Select Case Status.Instance.ProgramStatus
                Case Status.Status_enum.Ready
                    ProcessState = "Ready"
                Case Status.Status_enum.Run
                    ProcessState = "Run"
                Case Status.Status_enum.AwaitingSelection
                    ProcessState = "Awaiting selection"
                Case Status.Status_enum.[End]
                    ProcessState = "End"
                Case Status.Status_enum.Holdback
                    ProcessState = "Hold back"
                Case Status.Status_enum.[Continue]
                    ProcessState = "Continue"
                Case Status.Status_enum.Diagnostic
                    ProcessState = "Diagnostics"
                Case Status.Status_enum.StartSampling
                    ProcessState = "Initialising"
                Case Status.Status_enum.Stopped
                    ProcessState = "Stopped"
                Case Else
                    ProcessState = "Unknown State"
            End Select
            ' The numbers are the raw enum values, kept for diagnosis next to the readable state.
            LabelStatus.Text = CInt(Status.Instance.ProgramStatus).ToString & " (" & CInt(Status.Instance.ReadyToStart).ToString & ")"

            Return ProcessState
        End If

    End Function

    ''' <summary>
    ''' Fills a head combo box from the ten range-file heads, skipping any whose text is "[UNUSED]"
    ''' (compared case-insensitively). The value stored is the head number, not the list position;
    ''' for example, with only heads 0 and 2 in use the items are (Head0, 0) and (Head2, 2) at
    ''' indexes 0 and 1.
    ''' </summary>
    Public Sub UpdateComboBoxHeadText(ByVal cbHeadNo As ComboBox)
        'This can only be applied for Monitor ComboBoxHead & ProfileEditor ComboBoxHead 
        cbHeadNo.Items.Clear()
        cbHeadNo.DisplayMember = "Key"
        cbHeadNo.ValueMember = "Value"
        If Config.Instance.RangeList.Head0.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head0.Text, 0))
        End If
        If Config.Instance.RangeList.Head1.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head1.Text, 1))
        End If
        If Config.Instance.RangeList.Head2.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head2.Text, 2))
        End If
        If Config.Instance.RangeList.Head3.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head3.Text, 3))
        End If
        If Config.Instance.RangeList.Head4.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head4.Text, 4))
        End If
        If Config.Instance.RangeList.Head5.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head5.Text, 5))
        End If
        If Config.Instance.RangeList.Head6.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head6.Text, 6))
        End If
        If Config.Instance.RangeList.Head7.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head7.Text, 7))
        End If
        If Config.Instance.RangeList.Head8.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head8.Text, 8))
        End If
        If Config.Instance.RangeList.Head9.Text <> "[UNUSED]" Then
            cbHeadNo.Items.Add(New DictionaryEntry(Config.Instance.RangeList.Head9.Text, 9))
        End If
        ' At least one head must be in use, since setting SelectedIndex on an empty list throws.
        cbHeadNo.SelectedIndex = 0 'update the text
    End Sub

#End Region

#Region "Resize"
    ''' <summary>
    ''' Resize can fire during InitializeComponent before the pages exist, hence the early exit.
    ''' Sizes are fixed offsets from the form size; for example, a 1024 by 768 form gives PanelMain
    ''' 867 by 650 and the Monitor page 873 by 655.
    ''' </summary>
    Private Sub FormMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If IsNothing(UCMonitor) Then Exit Sub

        Try
            PanelMain.Height = Me.Height - 118
            PanelMain.Width = Me.Width - 157
            UCMonitor.Width = Me.Width - 151
            UCMonitor.Height = Me.Height - 113
            UCProfileEditor.Width = Me.Width - 151
            UCProfileEditor.Height = Me.Height - 113
            UCReport.Width = Me.Width - 151 - 6
            UCReport.Height = Me.Height - 113
            UCReportDesigner.Width = Me.Width - 151 - 6
            UCReportDesigner.Height = Me.Height - 113

            UCMonitor.GroupBoxGraphDataType.Height = Me.Height - 277
            UCMonitor.GroupBoxGraphDataType.Width = PanelMain.Width - 3
            ' The run-cycles group is moved to sit six pixels below the graph group after the
            ' graph's height changes.
            UCMonitor.GroupBoxRunCycles.Top = UCMonitor.GroupBoxGraphDataType.Height + UCMonitor.GroupBoxGraphDataType.Top + 6


            'ProfileEditor tabpage
            UCProfileEditor.GbProfileGraph.Height = PanelMain.Height - 378
            UCProfileEditor.GbProfileGraph.Width = PanelMain.Width - 127
            ' The report pages size their own content through SetSize, from the panel size less
            ' 148 pixels of height.
            UCReport.SetSize(PanelMain.Width, PanelMain.Height - 148)
            UCReportDesigner.SetSize(PanelMain.Width, PanelMain.Height - 148)

        Catch
            'do nothing
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' All startup work is done in the constructor, so this handler has nothing to do.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

#End Region

End Class
