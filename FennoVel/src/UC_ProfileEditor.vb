' Edits the programs stored on the device. Ten profile buttons pick a program index, the grid and
' graph show that program's segments, and button handlers load, save, back up, restore,
' factory-restore and clear programs. Each change is made first in Recipe.AllPrograms.Instance.
' When the serial port is open, it is then sent to the device through UpdateProfile and
' UpdateAllSegments, which write the program at _selectedProfile. Operations that touch several
' programs loop over indexes, set _selectedProfile and the grid's selected profile for each, and
' put program 0 or the earlier selection back at the end. Restores pause status polling with
' PauseStatusInfo and resume it before each return. Option Compare Text makes the file's = and
' Select Case string comparisons case-insensitive.
Option Compare Text

Imports DataGridViewColumns
Imports System.IO
Imports Utilities
Imports System.Security.AccessControl
Imports CRF1

''' <summary>
''' Hosts the ten profile buttons, the segment grid and the graph. UpdateProfile, UpdateAllSegments,
''' UpdateSegmentFendelia and SaveProfileEdit all act on _selectedProfile, so any loop that writes
''' other profiles has to set _selectedProfile to that index first.
''' </summary>
Public Class UC_ProfileEditor
    ''' <summary>
    ''' Zero-based and matching the button Tag values "0" to "9". Device-facing numbers are one
    ''' higher, as in CopyProfileFendelia and the error text.
    ''' </summary>
    Private _selectedProfile As Short = 0
    Private CancelHeadChange As Boolean = True
    Private HeadLastIndex As Integer = 0

    ''' <summary>
    ''' initilize the control
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Handlers are attached here for connection changes, profile-button title edits and
        ' reloads of all programs. Two grid events are also attached: one refreshes the button
        ' titles, and the other redraws the graph from a segment list.
        AddHandler Comms.Serial.Instance._connStatus, AddressOf ConnectionStateEvent
        AddHandler ProfileButton.TitleChanged, AddressOf ProfileButtonTextChangeEvent
        AddHandler FrmLoadAllPrograms._loadAllProgramEvent, AddressOf LoadAllProgramsEvent
        AddHandler ProfileGridControl1.UpdateButtonNames, AddressOf UpdateButtonNames
        AddHandler ProfileGridControl1.UpdateProfileSegment, AddressOf UpdateProfileSegment
        ' ApplyRanges runs here and again after each change this file makes to the device type
        ' (DefaultDeviceType) or the head profile (SetHeadProfile in the combo-box code).
        ProfileGridControl1.ApplyRanges()

    End Sub

    ''' <summary>
    ''' sets up the control once loaded
    ''' </summary>
    Private Sub UC_ProfileEditor_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Marks program 0 as selected and runs the same click path a user click would. The grid,
        ' the graph and the Recipe.Program selection therefore all start on index 0.
        ButtonProfile1.Selected = True
        ButtonProfile1.Refresh()
        Button_Click(ButtonProfile1, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Matches LoadAllProgramsEvent1's signature, so Invoke can call it on the form's thread with
    ''' sender as its only argument.
    ''' </summary>
    Private Delegate Sub LoadAllProgramsEventDelegate(ByVal sender As Object)


    ''' <summary>
    '''  Update the ranges of the grid in a thread safe manner, begin the process of refreshing the profile buttons and editor (only on this file)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub LoadAllProgramsEvent(ByVal sender As Object)
        Try
            ' May be raised off the UI thread. Invoke runs the reload synchronously on the form's
            ' thread. Any exception, including a failed cast of sender, is shown to the user.
            CType(sender, FrmLoadAllPrograms).Invoke(New LoadAllProgramsEventDelegate(AddressOf LoadAllProgramsEvent1), New Object() {sender})
        Catch ex As Exception
            ' The reload is not retried. The user only sees the exception text under this caption.
            MessageBox.Show(ex.Message, "Profile Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The grid passes a segment list and the graph is redrawn from it, with the same TimeSpan.Zero
    ''' that every other graph refresh in this file passes.
    ''' </summary>
    Private Sub UpdateProfileSegment(segment As List(Of Recipe.Segments))
        ProfileGraphControl1.UpdateProfile(segment, TimeSpan.Zero)
    End Sub

    ''' <summary>
    ''' Full refresh after programs are reloaded, and order matters here. Button_Click sets
    ''' _selectedProfile to 0 before UpdateButtonNames runs, so the head combo box follows program
    ''' 0's HeadNumber. HideEditingDetail(True) then decides visibility by device type whatever the
    ''' port state. UC_ProfileEditor_ParentChanged repeats that call with the real port state.
    ''' </summary>
    Private Sub LoadAllProgramsEvent1(ByVal sender As Object)
        ProfileGridControl1.ApplyRanges()
        ButtonProfile1.Selected = True
        ButtonProfile1.Refresh()
        Button_Click(ButtonProfile1, New System.EventArgs)
        UpdateButtonNames()
        UpdateProfileButtons()
        HideEditingDetail(True)
    End Sub

    ''' <summary>
    ''' While the port is open, shows the first NumberOfPrograms buttons in PanelButtons.Controls
    ''' order and hides the rest. For example, with NumberOfPrograms 6, six buttons are shown and
    ''' four hidden. With the port closed, the counter never moves and no visibility changes.
    ''' </summary>
    Private Sub UpdateProfileButtons()
        Dim cnt As Integer
        For Each btn As Control In PanelButtons.Controls
            If Comms.Serial.Instance.Port.IsOpen Then
                If cnt < CRF1.Status.Device_t.NumberOfPrograms Then
                    btn.Visible = True
                Else
                    btn.Visible = False
                End If
                cnt = cnt + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' With connected True, the three editing group boxes are shown only when the device reports
    ''' IsCRF1; otherwise LblDisableMsg is shown in their place. With connected False, every group
    ''' box is shown and the message hidden, so the editor stays usable offline.
    ''' </summary>
    Private Sub HideEditingDetail(ByVal connected As Boolean)
        If connected Then
            Dim val As Boolean = CRF1.Status.Instance.Device.IsCRF1
            GbProfileManagement.Visible = val
            GbProfileGraph.Visible = val
            GbProfileEditior.Visible = val
            LblDisableMsg.Visible = Not val
        Else
            GbProfileManagement.Visible = True
            GbProfileGraph.Visible = True
            GbProfileEditior.Visible = True
            LblDisableMsg.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' profile editor status changes update the ui status
    ''' </summary>
    ''' <param name="connected"></param>
    ''' <remarks></remarks>
    Sub ConnectionStateEvent(ByVal sender As Object, ByVal connected As Boolean)
        If Not connected Then
            ClearAllSegments()
            CRF1.Status.Instance.DefaultDeviceType(CRF1.Config.Instance.Application.Profile.DefaultVariant)
            ProfileGridControl1.ApplyRanges()
            ' The port is already closed here, so UpdateProfileButtons changes no visibility and
            ' the buttons keep what was shown while connected.
            UpdateProfileButtons()
            HideEditingDetail(connected)
            ButtonLoadProfile.Text = "Load Profile From Computer"
        Else
            ButtonLoadProfile.Text = "Load Profile To CRF"
        End If

    End Sub

    ''' <summary>
    ''' event trigged when profile name is changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub ProfileButtonTextChangeEvent(ByVal sender As Object)
        Dim btn As ProfileButton = sender   'sender as button
        Dim index As Integer
        If Integer.TryParse(btn.Tag, index) Then
            ' An empty title is not kept. The titles are re-read from the programs, which puts the
            ' previous name back on the button.
            If btn.Text = String.Empty Then
                UpdateButtonNames()
            Else
                ' The new name is stored on the program given by the Tag, then UpdateProfile sends
                ' the Profile part of the program at _selectedProfile.
                Recipe.AllPrograms.Instance.Program(index).Profile.Name = btn.Text
                UpdateProfile()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Updates the profile names when changes occur
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UC_ProfileEditor_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Runs both when the control is placed on a parent and when it is removed; only placement
        ' triggers the reload.
        If Not Parent Is Nothing Then
            ' Repeats the full reload, then reapplies ranges and button visibility.
            ' HideEditingDetail is called with the real port state, replacing the True that
            ' LoadAllProgramsEvent1 passed.
            LoadAllProgramsEvent1(Me)
            ProfileGridControl1.ApplyRanges()
            UpdateProfileButtons()
            HideEditingDetail(Comms.Serial.Instance.Port.IsOpen)

        End If
    End Sub


    ''' <summary>
    ''' Selects the the selected profile in the ui
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonProfile1.Click, ButtonProfile2.Click, ButtonProfile3.Click, ButtonProfile4.Click, ButtonProfile5.Click, ButtonProfile6.Click, ButtonProfile7.Click, ButtonProfile8.Click, ButtonProfile9.Click, ButtonProfile10.Click
        Dim btn As ProfileButton = sender

        'rotate through all the segment buttons
        For Each control As Control In PanelButtons.Controls
            If Not sender.Equals(control) Then
                CType(control, ProfileButton).UnClick()
            End If
        Next

        Dim index As Short
        ' If the Tag does not parse as Short, the other buttons are still unclicked but the
        ' selection stays as it was.
        If Short.TryParse(btn.Tag, index) Then
            'get index
            _selectedProfile = index
            ' The grid, Recipe.Program and this control each keep a selected index. All three are
            ' set to the same value before the grid and graph are refreshed from it.
            ProfileGridControl1.SelectProfile(_selectedProfile)
            Recipe.Program.SelectProgID(_selectedProfile)
            ProfileGridControl1.RefreshAllSegments()
            ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments, TimeSpan.Zero)
        End If
    End Sub


    ''' <summary>
    ''' save all profiles to a .bck file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonBackup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonBackup.Click
        'directory must be available, got this error, must be a timing issue
        If Not Directory.Exists(DefaultPaths.DefaultBackupPath()) Then
            ' Creates the backup folder on first use and adds a FullControl Allow rule to it
            ' through FileControl.AddFolderSecurity before the dialog opens there.
            Directory.CreateDirectory(DefaultPaths.DefaultBackupPath())
            FileControl.AddFolderSecurity(DefaultPaths.DefaultBackupPath(), FileSystemRights.FullControl, AccessControlType.Allow)
        End If


        ' Builds a suggested file name from whichever device fields are set, then saves every
        ' program to the chosen .bck file. Example: UnitType "A", HeadProfile "02", prefix "SN",
        ' serial "123" and no clone part fields give Backup_A02_SN123__, then the date from
        ' Format.Convert, then _14_05.bck for 14:05.
        Dim sv As New SaveFileDialog()
        sv.Filter = String.Format("CRF Backup (*.{0})|*.{0}", "bck")
        'this line remembers the folder that was last used
        sv.RestoreDirectory = True
        sv.InitialDirectory = DefaultPaths.DefaultBackupPath()

        'use a date to give the name a constant format
        Dim dt As DateTime = DateTime.Now
        Dim sb As Text.StringBuilder = New System.Text.StringBuilder
        sb.Append("Backup")
        sb.Append("_")

        'append the unit type
        If Not CRF1.Status.Instance.Device.UnitType Is Nothing Or Not CRF1.Status.Instance.Device.HeadProfile Is Nothing Then
            ' A HeadProfile of "99" is written as the word Special after the unit type; otherwise
            ' the two strings are joined. Because the block is entered when either field is set, a
            ' Nothing on one side adds nothing, as VB's + treats it as an empty string.
            If "99".Equals(CRF1.Status.Instance.Device.HeadProfile) Then
                sb.Append(CRF1.Status.Instance.Device.UnitType + "Special")
            Else
                sb.Append(CRF1.Status.Instance.Device.UnitType + CRF1.Status.Instance.Device.HeadProfile)
            End If
            sb.Append("_")
        End If

        'append the serial number
        If Not CRF1.Status.Instance.Device.SerialNumberPrefix Is Nothing Or Not CRF1.Status.Instance.Device.SerialNumber Is Nothing Then
            ' The prefix is written whenever this block runs. The serial number is added only when
            ' it is set and does not start with "N/A".
            sb.Append(CRF1.Status.Instance.Device.SerialNumberPrefix)
            If Not CRF1.Status.Instance.Device.SerialNumber Is Nothing Then
                If Not CRF1.Status.Instance.Device.SerialNumber.StartsWith("N/A") Then
                    sb.Append(CRF1.Status.Instance.Device.SerialNumber)
                End If
            End If
            sb.Append("_")
        End If

        'append the clone file
        If Not CRF1.Status.Instance.Device.CloneFilePartNo Is Nothing Then
            sb.Append(CRF1.Status.Instance.Device.CloneFilePartNo)
            sb.Append("_")
        End If

        If Not CRF1.Status.Instance.Device.CloneFilePartIssue Is Nothing Then
            sb.Append(CRF1.Status.Instance.Device.CloneFilePartIssue)
            sb.Append("_")
        End If

        ' Every block above ends with "_", as does "Backup_" itself, so this adds a second
        ' underscore and the name always has a double underscore before the date.
        sb.Append("_")
        sb.Append(CRF1.Config.Instance.Application.Format.Convert(dt, "_"))
        sb.Append("_")
        ' Hour and minute are zero-padded, so 9:05 becomes 09_05.
        sb.Append(String.Format("{0:00}_{1:00}", dt.Hour, dt.Minute))
        sb.Append(".")
        sb.Append("bck")
        sv.FileName = sb.ToString
        If (sv.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Refresh()
            ' Only an OK result saves all programs from Recipe.AllPrograms.Instance and logs a
            ' BackupProfiles event under the current user's ID.
            Recipe.AllPrograms.SaveData(sv.FileName, Recipe.AllPrograms.Instance)
            Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.BackupProfiles)
            EventLog.WriteEventLog(ev)
        End If
    End Sub

    ''' <summary>
    ''' select a backup file and restores it to the CRF
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonRestore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRestore.Click
        'directory must be available, got this error, must be a timing issue
        If Not Directory.Exists(DefaultPaths.DefaultBackupPath()) Then
            ' Same folder preparation as the backup handler, done before the open dialog points at
            ' the folder.
            Directory.CreateDirectory(DefaultPaths.DefaultBackupPath())
            FileControl.AddFolderSecurity(DefaultPaths.DefaultBackupPath(), FileSystemRights.FullControl, AccessControlType.Allow)
        End If
        ' Status polling is paused before the dialog and the file load. PauseStatusInfo is set
        ' back to False on each path out of this sub, including the final lines.
        Comms.Serial.Instance.PauseStatusInfo = True
        Threading.Thread.Sleep(100)

        Dim op As New OpenFileDialog()
        op.Filter = String.Format("CRF Backup (*.{0})|*.{0}", "bck")
        'this line remembers the folder that was last used
        op.RestoreDirectory = True
        op.InitialDirectory = DefaultPaths.DefaultBackupPath()

        If (op.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim sb As Text.StringBuilder = New System.Text.StringBuilder
            ' Programs are loaded into a separate AllPrograms first, so memory changes only if the
            ' file loads and the user confirms a selection.
            Dim tempAllPrograms As New Recipe.AllPrograms()

            If Recipe.AllPrograms.LoadData(op.FileName, tempAllPrograms) Then
                Threading.Thread.Sleep(100)
                ' Polling resumes while FrmRestoreSelection is open. It is paused again only after
                ' a selection is confirmed.
                Comms.Serial.Instance.PauseStatusInfo = False

                Dim frm As New FrmRestoreSelection
                If (frm.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                    ' Holds the start temperature from segment 0 of the first program written to
                    ' the device. After the loop, that value is sent to segment 0 of each program
                    ' by UpdateStartTemperatureOnAllProfiles.
                    Dim newTemp As Decimal = 0
                    Refresh()
                    Comms.Serial.Instance.PauseStatusInfo = True
                    ' _selectedProfile is set before UpdateProfile and UpdateAllSegments because
                    ' both write the selected index. The whole Program object from the file
                    ' replaces the current one. The first device write that fails ends the sub,
                    ' with status polling resumed.
                    For idx As Integer = 0 To Status.Device_t.NumberOfPrograms - 1
                        ' Only indexes for which the selection form's default indexer returns True
                        ' are restored; the rest keep their current programs.
                        If frm(idx) Then
                            _selectedProfile = idx
                            ProfileGridControl1.SelectProfile(_selectedProfile)
                            Recipe.AllPrograms.Instance.Program(_selectedProfile) = tempAllPrograms.Program(_selectedProfile)
                            If Comms.Serial.Instance.Port.IsOpen Then
                                If Not UpdateProfile() OrElse Not UpdateAllSegments() Then
                                    Comms.Serial.Instance.PauseStatusInfo = False
                                    Exit Sub
                                End If
                                If newTemp = 0 Then
                                    newTemp = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(0).TargetSP
                                End If
                            End If
                            ' Names of restored programs are collected for the event log text
                            ' whether or not the port is open, each followed by " - ".
                            sb.Append(tempAllPrograms.Program(_selectedProfile).Profile.Name)
                            sb.Append(" - ")
                        End If
                    Next
                    If Comms.Serial.Instance.Port.IsOpen Then
                        UpdateStartTemperatureOnAllProfiles(newTemp)
                    End If

                    ' Polling resumes before the UI is reset to program 0.
                    Comms.Serial.Instance.PauseStatusInfo = False
                    'they should only change the first profile
                    _selectedProfile = 0
                    ProfileGridControl1.SelectProfile(_selectedProfile)
                    'make sure the button press is (Un)checked
                    For Each obj As Control In PanelButtons.Controls
                        If (CType(obj, ProfileButton).Equals(ButtonProfile1)) Then
                            CType(obj, ProfileButton).ForceClick()
                        Else
                            CType(obj, ProfileButton).UnClick()
                        End If
                    Next

                    ProfileGridControl1.RefreshAllSegments()
                    'update graph
                    ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments, TimeSpan.Zero)

                    ' Button titles are refreshed because the restored programs carry their own
                    ' names. This call also sets the head combo box from program 0's HeadNumber.
                    UpdateButtonNames()
                    sb.Remove((sb.Length - 2), 2)
                    ' The RestoreProfiles entry lists the restored program names in brackets.
                    Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.RestoreProfiles, "(" + sb.ToString + ")")
                    EventLog.WriteEventLog(ev)
                End If
            End If
        End If
        ' Reached after a cancel, a failed file load, a cancelled selection or a completed
        ' restore, so polling is always resumed here.
        Comms.Serial.Instance.PauseStatusInfo = False
        Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Attempt to locate a manufacturing restore file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonFactorRestore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonFactorRestore.Click
        ' After a Yes, all programs are replaced from a factory restore file chosen by the fitted
        ' head code. If the grouped file under "00,01,03,07,08" exists, two-digit codes pick one
        ' of two group folders. Otherwise each code, with or without a leading zero, picks its own
        ' folder. Example: HeadFitted "05" gives the "02,04,05,06" folder in grouped mode and
        ' "Factory Restore/05" otherwise.
        Dim result As DialogResult = MessageBox.Show("Device profiles will be restored back to factory defaults", "Profile Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            Dim tempAllPrograms As New Recipe.AllPrograms
            ' Default path, kept when no case below matches the fitted head, for example a
            ' one-digit code such as "5" in grouped mode.
            Dim backupFilename As String = DefaultPaths.AppFolder & "FactoryRestore.rst"
            'first try to find the file by the head profile for the month, error checking is enough for the factory restore
            If File.Exists(DefaultPaths.AppFolder & "Factory Restore/00,01,03,07,08/FactoryRestore.rst") Then
                Select Case CRF1.Status.Instance.Device.HeadFitted
                    Case "00", "01", "03", "07", "08"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/00,01,03,07,08/FactoryRestore.rst"
                    Case "02", "04", "05", "06"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/02,04,05,06/FactoryRestore.rst"
                End Select
            Else
                Select Case CRF1.Status.Instance.Device.HeadFitted
                    Case "0", "00"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/00/FactoryRestore.rst"
                    Case "1", "01"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/01/FactoryRestore.rst"
                    Case "2", "02"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/02/FactoryRestore.rst"
                    Case "3", "03"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/03/FactoryRestore.rst"
                    Case "4", "04"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/04/FactoryRestore.rst"
                    Case "5", "05"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/05/FactoryRestore.rst"
                    Case "6", "06"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/06/FactoryRestore.rst"
                    Case "7", "07"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/07/FactoryRestore.rst"
                    Case "8", "08"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/08/FactoryRestore.rst"
                    Case "9", "09"
                        backupFilename = DefaultPaths.AppFolder & "Factory Restore/09/FactoryRestore.rst"
                End Select
            End If
            Refresh()
            Comms.Serial.Instance.PauseStatusInfo = True
            Threading.Thread.Sleep(100)
            ' No selection form is shown here. Every index from 0 to NumberOfPrograms - 1 is
            ' overwritten in memory and, when the port is open, written to the device. The first
            ' failed write ends the sub with polling resumed.
            If Recipe.AllPrograms.LoadData(backupFilename, tempAllPrograms) Then
                Comms.Serial.Instance.PauseStatusInfo = True
                For idx As Integer = 0 To Status.Device_t.NumberOfPrograms - 1
                    _selectedProfile = idx
                    ProfileGridControl1.SelectProfile(_selectedProfile)
                    Recipe.AllPrograms.Instance.Program(_selectedProfile) = tempAllPrograms.Program(_selectedProfile)
                    If Comms.Serial.Instance.Port.IsOpen Then
                        If Not UpdateProfile() OrElse Not UpdateAllSegments() Then
                            Comms.Serial.Instance.PauseStatusInfo = False
                            Exit Sub
                        End If
                    End If
                Next
                Comms.Serial.Instance.PauseStatusInfo = False
                'they should only change the first profile
                _selectedProfile = 0
                ProfileGridControl1.SelectProfile(_selectedProfile)

                ' The grid and graph are refreshed for program 0 only. The button titles and the
                ' head combo box are not updated in this handler.
                ProfileGridControl1.RefreshAllSegments()
                'update graph
                ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments, TimeSpan.Zero)


                ' The FactoryRestore event is reached only after every program write succeeded,
                ' because a failed write exits earlier.
                Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.FactoryRestore)
                EventLog.WriteEventLog(ev)

            Else
                ' Shown when LoadData returns False. The caption includes the fitted head code,
                ' and the message shows which path was tried.
                MessageBox.Show("Unable to locate the factory restore file: " + backupFilename, "Restore Error " + CRF1.Status.Instance.Device.HeadFitted, MessageBoxButtons.OK, MessageBoxIcon.Error)
                cEventLog.Write("Unable to locate the factory restore file", cEventLog.EventID.General, EventLogEntryType.Warning)
            End If
            Threading.Thread.Sleep(100)
            Comms.Serial.Instance.PauseStatusInfo = False
        End If
    End Sub


    ''' <summary>
    ''' adds a segment to a profile
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonAddSegment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddSegment.Click
        ProfileGridControl1.AddRow()
    End Sub

    Private Sub ButtonDeleteSegment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDeleteSegment.Click
        ProfileGridControl1.DelRow()
    End Sub

    ''' <summary>
    ''' load a profile from file, this is a single profile file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonLoadProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLoadProfile.Click
        ' Replaces only the selected program with a single-program .pro file. The Profile part is
        ' copied and sent first; then the segment list is rebuilt and each segment written.
        Dim op As New OpenFileDialog()
        op.Filter = String.Format("CRF Profiles (*.{0})|*.{0}", "pro")
        'this line remembers the folder that was last used
        op.RestoreDirectory = True
        op.InitialDirectory = CRF1.Config.Instance.Application.Profile.DefaultDir
        If (op.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim tempAllPrograms As New Recipe.Program
            If Recipe.Program.LoadData(op.FileName, tempAllPrograms) Then

                ' The current start temperature is read before the Profile part is replaced.
                Dim originalTemp As Decimal = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(0).TargetSP
                Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile = tempAllPrograms.Profile
                'To reduce the users communication with the CRF - Profile name Head number then segments
                UpdateProfile()
                Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments().Clear()
                For Each seg As Recipe.Segments In tempAllPrograms.Segments()
                    Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments().Add(seg)
                    ' Segments are copied up to and including the first Terminate, and anything
                    ' after it in the file is dropped. Example: six file segments with Terminate
                    ' at index 3 give a four-segment program.
                    If seg.SegType = Recipe.Segments.SegmentType.Terminate Then Exit For
                Next
                ' Each segment write is followed by SaveProfileEdit inside UpdateSegmentFendelia.
                UpdateAllSegments()
                ProfileGridControl1.RefreshAllSegments()
                'Graph
                ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments, TimeSpan.Zero)

                Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.ProfileLoaded)
                EventLog.WriteEventLog(ev)
            Else
                ' Shown when Program.LoadData returns False. The selected program is left
                ' untouched, since all assignments happen in the success branch.
                MessageBox.Show("Unable to load profile", "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cEventLog.Write("Unable to load profile", cEventLog.EventID.General, EventLogEntryType.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' save the current profile to file, this is a single profile file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonSaveProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSaveProfile.Click
        ' Saves only the selected program. The suggested name is Profile_, the program name, a
        ' double underscore, the formatted date and the zero-padded time, for example
        ' Profile_Test__ then the date then _08_30.pro.
        Dim sv As New SaveFileDialog()
        sv.Filter = String.Format("CRF Profiles (*.{0})|*.{0}", "pro")
        'this line remembers the folder that was last used
        sv.RestoreDirectory = True
        ' Falls back to DefaultPaths.DefaultProfilePath when the configured profile folder does
        ' not exist.
        If Not FileControl.CheckFolderExists(CRF1.Config.Instance.Application.Profile.DefaultDir) Then
            sv.InitialDirectory = DefaultPaths.DefaultProfilePath()
        Else
            sv.InitialDirectory = CRF1.Config.Instance.Application.Profile.DefaultDir
        End If


        Dim sb As Text.StringBuilder = New System.Text.StringBuilder
        'use a date to give the name a constant format
        Dim dt As DateTime = DateTime.Now
        sb.Append("Profile")
        sb.Append("_")
        sb.Append(Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile.Name)
        sb.Append("__")
        sb.Append(CRF1.Config.Instance.Application.Format.Convert(dt, "_"))
        sb.Append("_")
        sb.Append(String.Format("{0:00}_{1:00}", dt.Hour, dt.Minute))
        sb.Append(".")
        sb.Append("pro")
        sv.FileName = sb.ToString
        If (sv.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            ' Program.SaveData's result decides between logging ProfileSaved and showing an error
            ' that is also written to cEventLog.
            If Recipe.Program.SaveData(sv.FileName, Recipe.AllPrograms.Instance.Program(_selectedProfile)) Then
                Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.ProfileSaved)
                EventLog.WriteEventLog(ev)
            Else
                MessageBox.Show("Unable to save profile", "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cEventLog.Write("Unable to save profile", cEventLog.EventID.General, EventLogEntryType.Warning)
            End If
        End If
    End Sub

    Private Sub ButtonClearProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonClearProfile.Click

        ' After confirmation, the selected program is cut back to its first and last segments and
        ' renamed, then the head combo box is set to the fitted head.
        Dim result As DialogResult = MessageBox.Show("Are you sure you want to clear the profile", "Profile Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            ClearSegments(_selectedProfile)
            ' HeadFitted is passed to an Integer parameter, so a code such as "05" becomes 5
            ' through VB's implicit conversion.
            SetComboBoxHeadToUnitVarient(CRF1.Status.Instance.Device.HeadFitted)

            ' The name read here is already the reset name, for example "Profile3" for index 2.
            Dim line As String = Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile.Name + " - Clear Profile"
            Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.ProfileEditied, line)
            EventLog.WriteEventLog(ev)
        End If
    End Sub

    ''' <summary>
    ''' clear all segments on a profile, leave the first && last segment
    ''' </summary>
    ''' <param name="idx"></param>
    ''' <remarks></remarks>
    Private Sub ClearSegments(ByVal idx As Integer)
        ' Keeps segment 0 and the last segment and removes everything between them. Example: with
        ' five segments, RemoveRange(1, 3) drops indexes 1 to 3, and the old index 4 becomes index
        ' 1. The writes below go to _selectedProfile; ButtonClearProfile_Click passes that same
        ' index, which keeps them on idx.
        Dim lastIdx As Integer
        lastIdx = Recipe.AllPrograms.Instance.Program(idx).Segments.Count
        ' A list of two or fewer segments is left as it is.
        If lastIdx > 2 Then
            Recipe.AllPrograms.Instance.Program(idx).Segments().RemoveRange(1, lastIdx - 2)
        End If

        ' Renamed with the one-based index, and PlatenHeaterOn is cleared on both remaining
        ' segments.
        Recipe.AllPrograms.Instance.Program(idx).Profile.Name = "Profile" + (idx + 1).ToString
        Recipe.AllPrograms.Instance.Program(idx).Segments(0).EventOuts.ClearValue(Recipe.EventOut.BitOffsets.PlatenHeaterOn)
        Recipe.AllPrograms.Instance.Program(idx).Segments(1).EventOuts.ClearValue(Recipe.EventOut.BitOffsets.PlatenHeaterOn)
        ' Segments are written before the Profile part here, the reverse of the order used by the
        ' load handler.
        UpdateAllSegments()
        UpdateProfile()
        ProfileGridControl1.RefreshAllSegments()
        'update graph
        ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(idx).Segments, TimeSpan.Zero)
    End Sub

    ''' <summary>
    ''' Clamps each segment's TargetSP to TemperatureRange and its RampRate to RateRange(0).
    ''' Example: with a range maximum of 100, a TargetSP of 120 becomes 100. The writes go to
    ''' _selectedProfile, and the head change handler passes _selectedProfile as idx.
    ''' </summary>
    Private Sub CheckSegmentsWithinRange(ByVal idx As Integer)


        Dim ActiveSegs As Integer = Recipe.AllPrograms.Instance.Program(idx).Segments.Count
        Dim counter As Integer
        Dim changeMade As Boolean = False
        For counter = 0 To ActiveSegs - 1
            If Recipe.AllPrograms.Instance.Program(idx).Segments(counter).TargetSP > CRF1.Config.Instance.Range.TemperatureRange().Max Then
                Recipe.AllPrograms.Instance.Program(idx).Segments(counter).TargetSP = CRF1.Config.Instance.Range.TemperatureRange().Max
                changeMade = True
            ElseIf Recipe.AllPrograms.Instance.Program(idx).Segments(counter).TargetSP < CRF1.Config.Instance.Range.TemperatureRange().Min Then
                Recipe.AllPrograms.Instance.Program(idx).Segments(counter).TargetSP = CRF1.Config.Instance.Range.TemperatureRange().Min
                changeMade = True
            End If
            If Recipe.AllPrograms.Instance.Program(idx).Segments(counter).RampRate > CRF1.Config.Instance.Range.RateRange(0).Max Then
                Recipe.AllPrograms.Instance.Program(idx).Segments(counter).RampRate = CRF1.Config.Instance.Range.RateRange(0).Max
                changeMade = True
            ElseIf Recipe.AllPrograms.Instance.Program(idx).Segments(counter).RampRate < CRF1.Config.Instance.Range.RateRange(0).Min Then
                Recipe.AllPrograms.Instance.Program(idx).Segments(counter).RampRate = CRF1.Config.Instance.Range.RateRange(0).Min
                changeMade = True
            End If
        Next
        ' Without a clamp, nothing is sent to the device or redrawn.
        If changeMade Then
            UpdateAllSegments()
            UpdateProfile()
            ProfileGridControl1.RefreshAllSegments()
            'update graph
            ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(idx).Segments, TimeSpan.Zero)
        End If
    End Sub

    ''' <summary>
    ''' Clears all segments (called from ConnectionStateEvent)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearAllSegments()
        ' Rebuilds each program as a minimal pair: a FirstSeg with TargetSP 0 and PlatenHeaterOn
        ' cleared, followed by a Terminate. Names reset to "Profile1", "Profile2" and so on. Only
        ' memory, the grid and the graph change; nothing is sent to the device.
        For idx As Integer = 0 To CRF1.Status.Device_t.NumberOfPrograms - 1
            Recipe.AllPrograms.Instance.Program(idx).Profile.Name = "Profile" + (idx + 1).ToString
            Recipe.AllPrograms.Instance.Program(idx).Segments().Clear()
            Dim seg As New Recipe.Segments
            seg.SegType = Recipe.Segments.SegmentType.FirstSeg
            seg.TargetSP = 0
            seg.EventOuts.ClearValue(Recipe.EventOut.BitOffsets.PlatenHeaterOn)
            Recipe.AllPrograms.Instance.Program(idx).Segments().Insert(0, seg)
            seg = New Recipe.Segments
            seg.SegType = Recipe.Segments.SegmentType.Terminate
            ' Terminate goes at index 1, giving the same first-and-last shape that ClearSegments
            ' keeps.
            Recipe.AllPrograms.Instance.Program(idx).Segments().Insert(1, seg)
        Next

        ' The graph shows program 0 whatever _selectedProfile holds.
        ProfileGridControl1.RefreshAllSegments()
        'update graph
        ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(0).Segments, TimeSpan.Zero)
    End Sub


    ''' <summary>
    ''' send the selected profile to the CRF-1, success = true
    ''' refresh UI
    ''' </summary>
    ''' <remarks></remarks>
    Private Function UpdateProfile() As Boolean
        ' Sends the Profile part of the program at _selectedProfile, passing its zero-based index,
        ' with the wait cursor shown during the exchange.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim errMsg As String = String.Empty
        ' A True result from UpdateFendelia is handled as failure: errMsg is shown and logged, and
        ' False is returned.
        If (Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile.UpdateFendelia(_selectedProfile, errMsg)) Then
            Dim lineError As String = "Update Profile Error: Profile " + (_selectedProfile + 1).ToString
            ' The caption is fixed. The errMsg text filled by UpdateFendelia is what the user
            ' reads and what is logged.
            MessageBox.Show(errMsg, "Profile Update Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cEventLog.Write(errMsg, cEventLog.EventID.General, EventLogEntryType.Warning)
            Return False
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    '''loops through all segments to update to comms
    ''' </summary>
    ''' <remarks></remarks>
    Private Function UpdateAllSegments() As Boolean
        ' Writes segments in index order and stops at the first failure, which
        ' UpdateSegmentFendelia has already reported. An empty segment list returns True without
        ' any write.
        For idx As Integer = 0 To Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments.Count - 1
            If Not UpdateSegmentFendelia(idx) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' sends the selected segment to the CRF-1, success == true
    ''' </summary>
    ''' <param name="segIndex"></param>
    ''' <remarks></remarks>
    Private Function UpdateSegmentFendelia(ByVal segIndex As Integer) As Boolean
        'send serial port command
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' A True result from WriteFendelia is treated as failure. After each successful write,
        ' SaveProfileEdit runs once per segment, so a five-segment profile makes five check and
        ' copy exchanges.
        Dim WorkingSegment = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(segIndex)
        Dim errMsg As String = String.Empty
        If WorkingSegment.WriteFendelia(segIndex, errMsg) Then
            ' Numbers in the message are one-based: profile index 0 with segment index 2 reads
            ' "Profile 1, Segment 3".
            Dim lineError As String = "Update Segment Error: Profile " + (_selectedProfile + 1).ToString + ", Segment " + (segIndex + 1).ToString
            MessageBox.Show(lineError, "Segment Update Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cEventLog.Write(lineError, cEventLog.EventID.General, EventLogEntryType.Warning)
            Return False
        Else
            ' SaveProfileEdit reports its own errors only by message box, so this function still
            ' returns True after it.
            SaveProfileEdit()

        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return True
    End Function

    Private Function UpdateSegment(ByVal segIndex As Integer) As Boolean
        'send serial port command
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim WorkingSegment = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(segIndex)
        Dim errMsg As String = String.Empty
        If WorkingSegment.Write(segIndex, errMsg) Then
            Dim lineError As String = "Update Segment Error: Profile " + (_selectedProfile + 1).ToString + ", Segment " + (segIndex + 1).ToString
            MessageBox.Show(lineError, "Segment Update Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cEventLog.Write(lineError, cEventLog.EventID.General, EventLogEntryType.Warning)
            Return False
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' Button titles come from programs 0 to 9 in fixed order, with ButtonProfile1 showing program
    ''' 0.
    ''' </summary>
    Private Sub UpdateButtonNames()
        ButtonProfile1.Text = Recipe.AllPrograms.Instance.Program(0).Profile.Name
        ButtonProfile2.Text = Recipe.AllPrograms.Instance.Program(1).Profile.Name
        ButtonProfile3.Text = Recipe.AllPrograms.Instance.Program(2).Profile.Name
        ButtonProfile4.Text = Recipe.AllPrograms.Instance.Program(3).Profile.Name
        ButtonProfile5.Text = Recipe.AllPrograms.Instance.Program(4).Profile.Name
        ButtonProfile6.Text = Recipe.AllPrograms.Instance.Program(5).Profile.Name
        ButtonProfile7.Text = Recipe.AllPrograms.Instance.Program(6).Profile.Name
        ButtonProfile8.Text = Recipe.AllPrograms.Instance.Program(7).Profile.Name
        ButtonProfile9.Text = Recipe.AllPrograms.Instance.Program(8).Profile.Name
        ButtonProfile10.Text = Recipe.AllPrograms.Instance.Program(9).Profile.Name
        ' Selects the head combo item for the selected program's HeadNumber, which also sets the
        ' head profile and reapplies grid ranges.
        SetComboBoxHeadToUnitVarient(Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile.HeadNumber)
    End Sub

    Private Sub GetMaxMinTempOfStep(ByRef _previous As Decimal, ByRef _next As Decimal)
        _previous = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(0).TargetSP
        _next = CRF1.Config.Instance.Range.TemperatureRange.Min
        For i As Integer = ProfileGridControl1.GetSelectedRow - 1 To 0 Step -1
            If Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(i).SegType <> Recipe.Segments.SegmentType.BackTrack Then
                _previous = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(i).TargetSP
                Exit For
            End If
        Next
        For i As Integer = ProfileGridControl1.GetSelectedRow + 1 To Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments.Count - 1
            If (Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(i).SegType <> Recipe.Segments.SegmentType.BackTrack) And
                    (Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(i).SegType <> Recipe.Segments.SegmentType.Terminate) Then
                _next = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(i).TargetSP
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' change the start temprature
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonChangeStartTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonChangeStartTemp.Click
        ' The dialog opens with the selected program's current start temperature.
        Dim frm As New FrmSetStartTemp()
        frm.NewValue = Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(0).TargetSP
        If (frm.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Refresh()
            'record event log before updating
            If Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(0).TargetSP <> frm.NewValue Then
                Dim line As String = "Start Temp (Old=" + Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments(0).TargetSP.ToString + "- New=" + frm.NewValue.ToString + ")"
                Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.ProfileEditied, line)
                EventLog.WriteEventLog(ev)
            End If
            UpdateStartTemperature(frm.NewValue)
            ' The graph is redrawn here; the grid row is refreshed inside UpdateStartTemperature.
            ProfileGraphControl1.UpdateProfile(Recipe.AllPrograms.Instance.Program(_selectedProfile).Segments, TimeSpan.Zero)
        End If
    End Sub

    ''' <summary>
    ''' Updates the temprature on the arrayed profile
    ''' </summary>
    ''' <param name="_indx"></param>
    ''' <param name="_newValue"></param>
    ''' <remarks>Only on this file, see references</remarks>
    Private Sub UpdateStartTempForProfile(ByVal _indx As Integer, ByVal _newValue As Decimal)
        ' The value is stored in memory before the write. UpdateSegmentFendelia writes segment 0 of
        ' _selectedProfile, not of _indx, so callers set _selectedProfile to _indx before calling.
        Recipe.AllPrograms.Instance.Program(_indx).Segments(0).TargetSP = _newValue
        Recipe.Program.SelectProgID(_indx)
        UpdateSegmentFendelia(0)
    End Sub

    ''' <summary>
    ''' Writes a new start temperature to the selected program, subject to the slot's usage for the
    ''' device's clone part number and issue. User and None slots are written for any user. Service
    ''' and Manufacture slots need a user level not below that level, and Development slots need
    ''' exactly the Development level. With the port closed, the write is made without the check.
    ''' </summary>
    Private Sub UpdateStartTemperature(ByVal newValue As Decimal)
        Dim curSelProfile As Integer = _selectedProfile
        'u check to see if you can write to this profile
        Dim idx As Integer = _selectedProfile
        _selectedProfile = CType(idx, Short)
        If Comms.Serial.Instance.Port.IsOpen() Then
            Select Case CRF1.AvailableProfiles.Instance.GetUsage(CRF1.Status.Instance.Device.CloneFilePartNo, CRF1.Status.Instance.Device.CloneFilePartIssue, idx)
                Case AvailableProfiles.Usage.User
                    UpdateStartTempForProfile(idx, newValue)
                Case AvailableProfiles.Usage.Service
                    If Not CRF1.Config.Instance.User.Level < Users.UserLevel.Service Then
                        UpdateStartTempForProfile(idx, newValue)
                    End If
                Case AvailableProfiles.Usage.Manufacture
                    If Not CRF1.Config.Instance.User.Level < Users.UserLevel.Manufacture Then
                        UpdateStartTempForProfile(idx, newValue)
                    End If
                Case AvailableProfiles.Usage.Development
                    If CRF1.Config.Instance.User.Level = Users.UserLevel.Development Then
                        UpdateStartTempForProfile(idx, newValue)
                    End If
                Case AvailableProfiles.Usage.None
                    UpdateStartTempForProfile(idx, newValue)
            End Select
        Else
            UpdateStartTempForProfile(idx, newValue)
        End If
        ' The selection is put back and only row 0 of the grid is refreshed.
        _selectedProfile = CType(curSelProfile, Short)
        ProfileGridControl1.SelectProfile(_selectedProfile)
        ProfileGridControl1.RefreshSingleSegment(0, Recipe.AllPrograms.Instance.Program(curSelProfile).Segments(0))

        ' Devices that do not report IsCRF1 also get the value written to the StartTemperature
        ' comms address.
        If Not CRF1.Status.Instance.Device.IsCRF1 Then
            Comms.Serial.Instance.SetData(CRF1.Config.Instance.CommsAddrs.StartTemperature, newValue)
        End If

    End Sub

    ''' <summary>
    ''' Updates the start temp of profile 0-10
    ''' </summary>
    ''' <param name="newValue"></param>
    ''' <remarks></remarks>
    Private Sub UpdateStartTemperatureOnAllProfiles(ByVal newValue As Decimal)
        'check comm port is connected
        'u check to see if you can write to this profile
        Dim curSelProfile As Integer = _selectedProfile
        ' Covers every program. Each pass sets _selectedProfile
        ' first because UpdateStartTempForProfile writes through it. The caller's selection is put
        ' back afterwards.
        For idx As Integer = 0 To CRF1.Status.Device_t.NumberOfPrograms - 1
            _selectedProfile = CType(idx, Short)
            If Comms.Serial.Instance.Port.IsOpen() Then
                ' Usage is looked up per index, so each program passes or fails the level check on
                ' its own.
                Select Case CRF1.AvailableProfiles.Instance.GetUsage(CRF1.Status.Instance.Device.CloneFilePartNo, CRF1.Status.Instance.Device.CloneFilePartIssue, idx)
                    Case AvailableProfiles.Usage.User
                        UpdateStartTempForProfile(idx, newValue)
                    Case AvailableProfiles.Usage.Service
                        If Not CRF1.Config.Instance.User.Level < Users.UserLevel.Service Then
                            UpdateStartTempForProfile(idx, newValue)
                        End If
                    Case AvailableProfiles.Usage.Manufacture
                        If Not CRF1.Config.Instance.User.Level < Users.UserLevel.Manufacture Then
                            UpdateStartTempForProfile(idx, newValue)
                        End If
                    Case AvailableProfiles.Usage.Development
                        If CRF1.Config.Instance.User.Level = Users.UserLevel.Development Then
                            UpdateStartTempForProfile(idx, newValue)
                        End If
                    Case AvailableProfiles.Usage.None
                        'not allowed to see or edit this profile, don't update it
                End Select
            Else
                UpdateStartTempForProfile(idx, newValue)
            End If
        Next
        _selectedProfile = CType(curSelProfile, Short)
        ' Only segment 0 of the previously selected program is refreshed in the grid; the graph is
        ' left as it was.
        ProfileGridControl1.SelectProfile(_selectedProfile)
        ProfileGridControl1.RefreshSingleSegment(0, Recipe.AllPrograms.Instance.Program(curSelProfile).Segments(0))
    End Sub

#Region "ComboBox"

    ''' <summary>
    ''' Raised only for user changes, not when SetComboBoxHeadToUnitVarient sets SelectedIndex. The
    ''' new head number is stored on the selected program, and the user is warned when it differs
    ''' from the fitted head. The head profile and grid ranges then follow the new head, and
    ''' CheckSegmentsWithinRange clamps any segment values outside the range.
    ''' </summary>
    Private Sub ComboBoxHead_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxHead.SelectionChangeCommitted
        MsgBox("Changing the head type may alter the profile ranges, any values outside the range will be adjusted accordingly", MsgBoxStyle.Exclamation, "Warning")
        Recipe.AllPrograms.Instance.Program(CInt(_selectedProfile)).Profile.HeadNumber = Me.GetComboBoxHeadNumber
        If Comms.Serial.Instance.Port.IsOpen Then
            ' The fitted head is compared only while the port is open, so offline any head can be
            ' picked without this second warning.
            If Me.GetComboBoxHeadNumber <> CRF1.Status.Instance.Device.HeadFitted Then
                MsgBox("The head selected for this profile is not the same as fitted so you won't be able to run this profile", MsgBoxStyle.Exclamation, "Warning")
            End If
        End If
        CRF1.Status.Instance.SetHeadProfile(CInt(Recipe.AllPrograms.Instance.Program(CInt(_selectedProfile)).Profile.HeadNumber))

        ProfileGridControl1.ApplyRanges()
        ' Clamping runs last, after SetHeadProfile and ApplyRanges. Any device write happens only
        ' if a value was clamped.
        CheckSegmentsWithinRange(_selectedProfile)
        'record event log before updating
        Dim line As String = Recipe.AllPrograms.Instance.Program(CInt(_selectedProfile)).Profile.Name + " - Change Head"
        Dim ev As New EventLog(CRF1.Config.Instance.User.ID, EventLog.EventID.ProfileEditied, line)
        ' The ProfileEditied entry pairs the program name with " - Change Head".
        EventLog.WriteEventLog(ev)
    End Sub

    Private Sub SetHeadNumberAndProfileName(ByVal ProfileNumber As Integer)
        Dim errBuf(256) As Byte
        Dim fendeliaBuf(256) As Byte
        Dim errorMsg As String = Comms.Serial.Instance.SetProfileFendelia(ProfileNumber, Recipe.AllPrograms.Instance.Program(CInt(_selectedProfile)).Profile.HeadNumber, Recipe.AllPrograms.Instance.Program(CInt(_selectedProfile)).Profile.Name, False, errBuf)
        If errorMsg <> "" Then
            MsgBox(errorMsg)
            Exit Sub
        End If
        SaveProfileEdit()
        CRF1.Status.Instance.SetHeadProfile(CInt(Recipe.AllPrograms.Instance.Program(CInt(_selectedProfile)).Profile.HeadNumber))
    End Sub

    ''' <summary>
    ''' Runs CheckProfileFendelia, then passes 0, the selected program's one-based number and its
    ''' name to CopyProfileFendelia. For example, _selectedProfile 2 sends 3. Nothing happens while
    ''' the port is closed. A non-empty error string from either call is shown and stops the
    ''' sequence; no result is returned to the caller.
    ''' </summary>
    Private Sub SaveProfileEdit()
        Dim errBuf(256) As Byte
        Dim errorMsg As String = ""
        If Not Comms.Serial.Instance.Port.IsOpen Then Exit Sub
        errorMsg = Comms.Serial.Instance.CheckProfileFendelia(errBuf)
        If errorMsg <> "" Then
            MsgBox(errorMsg)
            Exit Sub
        End If
        errorMsg = Comms.Serial.Instance.CopyProfileFendelia(0, _selectedProfile + 1, Recipe.AllPrograms.Instance.Program(_selectedProfile).Profile.Name, errBuf)
        If errorMsg <> "" Then
            MsgBox(errorMsg)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' set the head profile and the corresponding change in ui
    ''' </summary>
    ''' <param name="HeadNumber"></param>
    ''' <remarks></remarks>
    Private Sub SetComboBoxHeadToUnitVarient(ByVal HeadNumber As Integer)
        For index As Integer = 0 To ComboBoxHead.Items.Count - 1
            ' The first matching item wins, and its head number is passed to SetHeadProfile. When
            ' nothing matches, the selection and ranges stay unchanged.
            If ComboBoxHead.Items(index).Value = HeadNumber Then
                ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, so the
                ' head-change warnings and clamping do not run here.
                ComboBoxHead.SelectedIndex = index
                CRF1.Status.Instance.SetHeadProfile(HeadNumber)
                ProfileGridControl1.ApplyRanges()
                Exit Sub
            End If
        Next
    End Sub


    ''' <summary>
    ''' finds the selected combox index
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetComboBoxHeadNumber() As Integer
        ' Reads Value from the selected item by late binding and converts it to Integer on return.
        Return ComboBoxHead.Items(ComboBoxHead.SelectedIndex).Value
    End Function

#End Region

    Private Sub ComboBoxHead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxHead.Click
        HeadLastIndex = ComboBoxHead.SelectedIndex
    End Sub

    Private Sub ComboBoxHead_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxHead.SelectedIndexChanged

    End Sub
End Class
