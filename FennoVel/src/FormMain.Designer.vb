<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GbType As System.Windows.Forms.GroupBox
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.LblSerialNo = New System.Windows.Forms.Label()
        Me.LblUnitType = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelCntrl = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GBLogStatus = New System.Windows.Forms.GroupBox()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.LblProfile = New System.Windows.Forms.Label()
        Me.LblLogStatus = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GBCommStatus = New System.Windows.Forms.GroupBox()
        Me.LblCommStatus = New System.Windows.Forms.Label()
        Me.LblPort = New System.Windows.Forms.Label()
        Me.GBUser = New System.Windows.Forms.GroupBox()
        Me.LblLevel = New System.Windows.Forms.Label()
        Me.LblUser = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GBCloneFile = New System.Windows.Forms.GroupBox()
        Me.GBSoftwareStatus = New System.Windows.Forms.GroupBox()
        Me.LabelSoftwareVersion = New System.Windows.Forms.Label()
        Me.LabelFirmwareVersion = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblIssueNo = New System.Windows.Forms.Label()
        Me.LblPartNo = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblTime = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.BtnLogOut = New FennoVel.StandardButton()
        Me.BtnMonitor = New FennoVel.NavigationButton()
        Me.BtnReport = New FennoVel.NavigationButton()
        Me.BtnProfile = New FennoVel.NavigationButton()
        Me.BtnReportDesign = New FennoVel.NavigationButton()
        Me.BtnAppConfig = New FennoVel.NavigationButton()
        Me.BtnUserConfig = New FennoVel.NavigationButton()
        Me.BtnDiag = New FennoVel.NavigationButton()
        Me.BtnConnect = New FennoVel.StandardButton()
        GbType = New System.Windows.Forms.GroupBox()
        GbType.SuspendLayout()
        Me.PanelCntrl.SuspendLayout()
        Me.GBLogStatus.SuspendLayout()
        Me.GBCommStatus.SuspendLayout()
        Me.GBUser.SuspendLayout()
        Me.GBCloneFile.SuspendLayout()
        Me.GBSoftwareStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'GbType
        '
        GbType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        GbType.BackColor = System.Drawing.Color.White
        GbType.Controls.Add(Me.LblSerialNo)
        GbType.Controls.Add(Me.LblUnitType)
        GbType.Controls.Add(Me.Label4)
        GbType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GbType.Location = New System.Drawing.Point(5, 627)
        GbType.Name = "GbType"
        GbType.Size = New System.Drawing.Size(146, 70)
        GbType.TabIndex = 25
        GbType.TabStop = False
        GbType.Text = "CRFT Type"
        '
        'LblSerialNo
        '
        Me.LblSerialNo.AutoSize = True
        Me.LblSerialNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSerialNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblSerialNo.Location = New System.Drawing.Point(51, 44)
        Me.LblSerialNo.Name = "LblSerialNo"
        Me.LblSerialNo.Size = New System.Drawing.Size(73, 13)
        Me.LblSerialNo.TabIndex = 9
        Me.LblSerialNo.Text = "<LblSerialNo>"
        Me.LblSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblUnitType
        '
        Me.LblUnitType.AutoSize = True
        Me.LblUnitType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnitType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblUnitType.Location = New System.Drawing.Point(11, 22)
        Me.LblUnitType.Name = "LblUnitType"
        Me.LblUnitType.Size = New System.Drawing.Size(108, 16)
        Me.LblUnitType.TabIndex = 8
        Me.LblUnitType.Text = "<LblUnitType>"
        Me.LblUnitType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Serial:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelMain
        '
        Me.PanelMain.BackColor = System.Drawing.Color.White
        Me.PanelMain.Location = New System.Drawing.Point(1, 2)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(889, 624)
        Me.PanelMain.TabIndex = 16
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'PanelCntrl
        '
        Me.PanelCntrl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCntrl.BackColor = System.Drawing.Color.White
        Me.PanelCntrl.Controls.Add(Me.BtnMonitor)
        Me.PanelCntrl.Controls.Add(Me.BtnReport)
        Me.PanelCntrl.Controls.Add(Me.BtnProfile)
        Me.PanelCntrl.Controls.Add(Me.BtnReportDesign)
        Me.PanelCntrl.Controls.Add(Me.BtnAppConfig)
        Me.PanelCntrl.Controls.Add(Me.BtnUserConfig)
        Me.PanelCntrl.Controls.Add(Me.BtnDiag)
        Me.PanelCntrl.Location = New System.Drawing.Point(891, 90)
        Me.PanelCntrl.Name = "PanelCntrl"
        Me.PanelCntrl.Size = New System.Drawing.Size(124, 536)
        Me.PanelCntrl.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(4, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Status:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(4, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Profile:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GBLogStatus
        '
        Me.GBLogStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GBLogStatus.BackColor = System.Drawing.Color.White
        Me.GBLogStatus.Controls.Add(Me.LabelStatus)
        Me.GBLogStatus.Controls.Add(Me.LblProfile)
        Me.GBLogStatus.Controls.Add(Me.LblLogStatus)
        Me.GBLogStatus.Controls.Add(Me.Label8)
        Me.GBLogStatus.Controls.Add(Me.Label9)
        Me.GBLogStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBLogStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GBLogStatus.Location = New System.Drawing.Point(157, 627)
        Me.GBLogStatus.Name = "GBLogStatus"
        Me.GBLogStatus.Size = New System.Drawing.Size(146, 70)
        Me.GBLogStatus.TabIndex = 22
        Me.GBLogStatus.TabStop = False
        Me.GBLogStatus.Text = "CRFT Status"
        '
        'LabelStatus
        '
        Me.LabelStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelStatus.Location = New System.Drawing.Point(108, 9)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(32, 15)
        Me.LabelStatus.TabIndex = 5
        Me.LabelStatus.Text = "Status"
        Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelStatus.Visible = False
        '
        'LblProfile
        '
        Me.LblProfile.AutoSize = True
        Me.LblProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblProfile.Location = New System.Drawing.Point(49, 24)
        Me.LblProfile.Name = "LblProfile"
        Me.LblProfile.Size = New System.Drawing.Size(62, 13)
        Me.LblProfile.TabIndex = 5
        Me.LblProfile.Text = "<LblProfile>"
        Me.LblProfile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblLogStatus
        '
        Me.LblLogStatus.AutoSize = True
        Me.LblLogStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLogStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblLogStatus.Location = New System.Drawing.Point(49, 44)
        Me.LblLogStatus.Name = "LblLogStatus"
        Me.LblLogStatus.Size = New System.Drawing.Size(81, 13)
        Me.LblLogStatus.TabIndex = 6
        Me.LblLogStatus.Text = "<LblLogStatus>"
        Me.LblLogStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(7, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Status:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(7, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Port:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GBCommStatus
        '
        Me.GBCommStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GBCommStatus.BackColor = System.Drawing.Color.White
        Me.GBCommStatus.Controls.Add(Me.LblCommStatus)
        Me.GBCommStatus.Controls.Add(Me.LblPort)
        Me.GBCommStatus.Controls.Add(Me.Label10)
        Me.GBCommStatus.Controls.Add(Me.Label11)
        Me.GBCommStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBCommStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GBCommStatus.Location = New System.Drawing.Point(309, 627)
        Me.GBCommStatus.Name = "GBCommStatus"
        Me.GBCommStatus.Size = New System.Drawing.Size(146, 70)
        Me.GBCommStatus.TabIndex = 23
        Me.GBCommStatus.TabStop = False
        Me.GBCommStatus.Text = "Comms Status"
        '
        'LblCommStatus
        '
        Me.LblCommStatus.AutoSize = True
        Me.LblCommStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCommStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblCommStatus.Location = New System.Drawing.Point(51, 44)
        Me.LblCommStatus.Name = "LblCommStatus"
        Me.LblCommStatus.Size = New System.Drawing.Size(92, 13)
        Me.LblCommStatus.TabIndex = 7
        Me.LblCommStatus.Text = "<LblCommStatus>"
        Me.LblCommStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPort
        '
        Me.LblPort.AutoSize = True
        Me.LblPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPort.Location = New System.Drawing.Point(51, 24)
        Me.LblPort.Name = "LblPort"
        Me.LblPort.Size = New System.Drawing.Size(52, 13)
        Me.LblPort.TabIndex = 6
        Me.LblPort.Text = "<LblPort>"
        Me.LblPort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GBUser
        '
        Me.GBUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GBUser.BackColor = System.Drawing.Color.White
        Me.GBUser.Controls.Add(Me.LblLevel)
        Me.GBUser.Controls.Add(Me.LblUser)
        Me.GBUser.Controls.Add(Me.Label17)
        Me.GBUser.Controls.Add(Me.Label18)
        Me.GBUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBUser.Location = New System.Drawing.Point(613, 627)
        Me.GBUser.Name = "GBUser"
        Me.GBUser.Size = New System.Drawing.Size(146, 70)
        Me.GBUser.TabIndex = 24
        Me.GBUser.TabStop = False
        Me.GBUser.Text = "User"
        '
        'LblLevel
        '
        Me.LblLevel.AutoSize = True
        Me.LblLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLevel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblLevel.Location = New System.Drawing.Point(49, 44)
        Me.LblLevel.Name = "LblLevel"
        Me.LblLevel.Size = New System.Drawing.Size(59, 13)
        Me.LblLevel.TabIndex = 13
        Me.LblLevel.Text = "<LblLevel>"
        Me.LblLevel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblUser
        '
        Me.LblUser.AutoSize = True
        Me.LblUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblUser.Location = New System.Drawing.Point(49, 24)
        Me.LblUser.Name = "LblUser"
        Me.LblUser.Size = New System.Drawing.Size(55, 13)
        Me.LblUser.TabIndex = 12
        Me.LblUser.Text = "<LblUser>"
        Me.LblUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(11, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 13)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "User:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(11, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(42, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Level:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GBCloneFile
        '
        Me.GBCloneFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GBCloneFile.BackColor = System.Drawing.Color.White
        Me.GBCloneFile.Controls.Add(Me.GBSoftwareStatus)
        Me.GBCloneFile.Controls.Add(Me.LblIssueNo)
        Me.GBCloneFile.Controls.Add(Me.LblPartNo)
        Me.GBCloneFile.Controls.Add(Me.Label5)
        Me.GBCloneFile.Controls.Add(Me.Label6)
        Me.GBCloneFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBCloneFile.Location = New System.Drawing.Point(461, 627)
        Me.GBCloneFile.Name = "GBCloneFile"
        Me.GBCloneFile.Size = New System.Drawing.Size(146, 70)
        Me.GBCloneFile.TabIndex = 26
        Me.GBCloneFile.TabStop = False
        Me.GBCloneFile.Text = "Firmware Status"
        '
        'GBSoftwareStatus
        '
        Me.GBSoftwareStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GBSoftwareStatus.BackColor = System.Drawing.Color.White
        Me.GBSoftwareStatus.Controls.Add(Me.LabelSoftwareVersion)
        Me.GBSoftwareStatus.Controls.Add(Me.LabelFirmwareVersion)
        Me.GBSoftwareStatus.Controls.Add(Me.Label3)
        Me.GBSoftwareStatus.Controls.Add(Me.Label7)
        Me.GBSoftwareStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBSoftwareStatus.Location = New System.Drawing.Point(0, 0)
        Me.GBSoftwareStatus.Name = "GBSoftwareStatus"
        Me.GBSoftwareStatus.Size = New System.Drawing.Size(146, 70)
        Me.GBSoftwareStatus.TabIndex = 29
        Me.GBSoftwareStatus.TabStop = False
        Me.GBSoftwareStatus.Text = "Software Status"
        '
        'LabelSoftwareVersion
        '
        Me.LabelSoftwareVersion.AutoSize = True
        Me.LabelSoftwareVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSoftwareVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelSoftwareVersion.Location = New System.Drawing.Point(63, 44)
        Me.LabelSoftwareVersion.Name = "LabelSoftwareVersion"
        Me.LabelSoftwareVersion.Size = New System.Drawing.Size(54, 13)
        Me.LabelSoftwareVersion.TabIndex = 11
        Me.LabelSoftwareVersion.Text = "<Version>"
        Me.LabelSoftwareVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelFirmwareVersion
        '
        Me.LabelFirmwareVersion.AutoSize = True
        Me.LabelFirmwareVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFirmwareVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFirmwareVersion.Location = New System.Drawing.Point(63, 24)
        Me.LabelFirmwareVersion.Name = "LabelFirmwareVersion"
        Me.LabelFirmwareVersion.Size = New System.Drawing.Size(54, 13)
        Me.LabelFirmwareVersion.TabIndex = 10
        Me.LabelFirmwareVersion.Text = "<Version>"
        Me.LabelFirmwareVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Firmare:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Software:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblIssueNo
        '
        Me.LblIssueNo.AutoSize = True
        Me.LblIssueNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIssueNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblIssueNo.Location = New System.Drawing.Point(63, 44)
        Me.LblIssueNo.Name = "LblIssueNo"
        Me.LblIssueNo.Size = New System.Drawing.Size(72, 13)
        Me.LblIssueNo.TabIndex = 11
        Me.LblIssueNo.Text = "<LblIssueNo>"
        Me.LblIssueNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPartNo
        '
        Me.LblPartNo.AutoSize = True
        Me.LblPartNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPartNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPartNo.Location = New System.Drawing.Point(63, 24)
        Me.LblPartNo.Name = "LblPartNo"
        Me.LblPartNo.Size = New System.Drawing.Size(66, 13)
        Me.LblPartNo.TabIndex = 10
        Me.LblPartNo.Text = "<LblPartNo>"
        Me.LblPartNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Part No:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Issue No:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblTime
        '
        Me.LblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTime.AutoSize = True
        Me.LblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTime.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblTime.Location = New System.Drawing.Point(923, 674)
        Me.LblTime.Name = "LblTime"
        Me.LblTime.Size = New System.Drawing.Size(96, 25)
        Me.LblTime.TabIndex = 27
        Me.LblTime.Text = "00:00:00"
        Me.LblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel22
        '
        Me.Panel22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel22.BackgroundImage = CType(resources.GetObject("Panel22.BackgroundImage"), System.Drawing.Image)
        Me.Panel22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel22.Location = New System.Drawing.Point(891, 2)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(130, 82)
        Me.Panel22.TabIndex = 13
        '
        'BtnLogOut
        '
        Me.BtnLogOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLogOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLogOut.Location = New System.Drawing.Point(891, 632)
        Me.BtnLogOut.Name = "BtnLogOut"
        Me.BtnLogOut.Selected = False
        Me.BtnLogOut.Size = New System.Drawing.Size(124, 35)
        Me.BtnLogOut.TabIndex = 28
        Me.BtnLogOut.Text = "Log Out"
        Me.BtnLogOut.UseVisualStyleBackColor = False
        '
        'BtnMonitor
        '
        Me.BtnMonitor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMonitor.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.BtnMonitor.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnMonitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMonitor.ForeColor = System.Drawing.Color.White
        Me.BtnMonitor.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BtnMonitor.Location = New System.Drawing.Point(0, 3)
        Me.BtnMonitor.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BtnMonitor.Name = "BtnMonitor"
        Me.BtnMonitor.Selected = True
        Me.BtnMonitor.Size = New System.Drawing.Size(124, 70)
        Me.BtnMonitor.TabIndex = 10
        Me.BtnMonitor.Tag = "0"
        Me.BtnMonitor.Text = "Monitor"
        Me.BtnMonitor.UseVisualStyleBackColor = False
        '
        'BtnReport
        '
        Me.BtnReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnReport.BackColor = System.Drawing.Color.White
        Me.BtnReport.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnReport.ForeColor = System.Drawing.Color.Black
        Me.BtnReport.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BtnReport.Location = New System.Drawing.Point(0, 79)
        Me.BtnReport.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BtnReport.Name = "BtnReport"
        Me.BtnReport.Selected = False
        Me.BtnReport.Size = New System.Drawing.Size(124, 70)
        Me.BtnReport.TabIndex = 11
        Me.BtnReport.Tag = "1"
        Me.BtnReport.Text = "Report"
        Me.BtnReport.UseVisualStyleBackColor = False
        '
        'BtnProfile
        '
        Me.BtnProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnProfile.BackColor = System.Drawing.Color.White
        Me.BtnProfile.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnProfile.ForeColor = System.Drawing.Color.Black
        Me.BtnProfile.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BtnProfile.Location = New System.Drawing.Point(0, 155)
        Me.BtnProfile.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BtnProfile.Name = "BtnProfile"
        Me.BtnProfile.Selected = False
        Me.BtnProfile.Size = New System.Drawing.Size(124, 70)
        Me.BtnProfile.TabIndex = 12
        Me.BtnProfile.Tag = "2"
        Me.BtnProfile.Text = "Profile Editor"
        Me.BtnProfile.UseVisualStyleBackColor = False
        '
        'BtnReportDesign
        '
        Me.BtnReportDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnReportDesign.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnReportDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnReportDesign.Location = New System.Drawing.Point(0, 231)
        Me.BtnReportDesign.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BtnReportDesign.Name = "BtnReportDesign"
        Me.BtnReportDesign.Selected = False
        Me.BtnReportDesign.Size = New System.Drawing.Size(124, 70)
        Me.BtnReportDesign.TabIndex = 13
        Me.BtnReportDesign.Tag = "3"
        Me.BtnReportDesign.Text = "Report Designer"
        Me.BtnReportDesign.UseVisualStyleBackColor = False
        '
        'BtnAppConfig
        '
        Me.BtnAppConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAppConfig.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnAppConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAppConfig.Location = New System.Drawing.Point(0, 307)
        Me.BtnAppConfig.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BtnAppConfig.Name = "BtnAppConfig"
        Me.BtnAppConfig.Selected = False
        Me.BtnAppConfig.Size = New System.Drawing.Size(124, 70)
        Me.BtnAppConfig.TabIndex = 14
        Me.BtnAppConfig.Tag = "4"
        Me.BtnAppConfig.Text = "Software Config"
        Me.BtnAppConfig.UseVisualStyleBackColor = False
        '
        'BtnUserConfig
        '
        Me.BtnUserConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnUserConfig.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnUserConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnUserConfig.Location = New System.Drawing.Point(0, 383)
        Me.BtnUserConfig.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BtnUserConfig.Name = "BtnUserConfig"
        Me.BtnUserConfig.Selected = False
        Me.BtnUserConfig.Size = New System.Drawing.Size(124, 70)
        Me.BtnUserConfig.TabIndex = 15
        Me.BtnUserConfig.Tag = "5"
        Me.BtnUserConfig.Text = "Users"
        Me.BtnUserConfig.UseVisualStyleBackColor = False
        '
        'BtnDiag
        '
        Me.BtnDiag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDiag.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnDiag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDiag.Location = New System.Drawing.Point(0, 459)
        Me.BtnDiag.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BtnDiag.Name = "BtnDiag"
        Me.BtnDiag.Selected = False
        Me.BtnDiag.Size = New System.Drawing.Size(124, 70)
        Me.BtnDiag.TabIndex = 16
        Me.BtnDiag.Tag = "6"
        Me.BtnDiag.Text = "Diagnostics"
        Me.BtnDiag.UseVisualStyleBackColor = False
        '
        'BtnConnect
        '
        Me.BtnConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnConnect.BackColor = System.Drawing.Color.White
        Me.BtnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnConnect.Location = New System.Drawing.Point(766, 632)
        Me.BtnConnect.Name = "BtnConnect"
        Me.BtnConnect.Selected = False
        Me.BtnConnect.Size = New System.Drawing.Size(124, 65)
        Me.BtnConnect.TabIndex = 0
        Me.BtnConnect.Text = "Connect"
        Me.BtnConnect.UseVisualStyleBackColor = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1020, 699)
        Me.Controls.Add(Me.GBLogStatus)
        Me.Controls.Add(GbType)
        Me.Controls.Add(Me.BtnLogOut)
        Me.Controls.Add(Me.LblTime)
        Me.Controls.Add(Me.GBCommStatus)
        Me.Controls.Add(Me.GBCloneFile)
        Me.Controls.Add(Me.GBUser)
        Me.Controls.Add(Me.PanelCntrl)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.Panel22)
        Me.Controls.Add(Me.BtnConnect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1040, 742)
        Me.Name = "FormMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fendelia CRFT Software - Version 1.1"
        GbType.ResumeLayout(False)
        GbType.PerformLayout()
        Me.PanelCntrl.ResumeLayout(False)
        Me.GBLogStatus.ResumeLayout(False)
        Me.GBLogStatus.PerformLayout()
        Me.GBCommStatus.ResumeLayout(False)
        Me.GBCommStatus.PerformLayout()
        Me.GBUser.ResumeLayout(False)
        Me.GBUser.PerformLayout()
        Me.GBCloneFile.ResumeLayout(False)
        Me.GBCloneFile.PerformLayout()
        Me.GBSoftwareStatus.ResumeLayout(False)
        Me.GBSoftwareStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents BtnConnect As FennoVel.StandardButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanelCntrl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BtnDiag As FennoVel.NavigationButton
    Friend WithEvents BtnUserConfig As FennoVel.NavigationButton
    Friend WithEvents BtnAppConfig As FennoVel.NavigationButton
    Friend WithEvents BtnReportDesign As FennoVel.NavigationButton
    Friend WithEvents BtnProfile As FennoVel.NavigationButton
    Friend WithEvents BtnReport As FennoVel.NavigationButton
    Friend WithEvents BtnMonitor As FennoVel.NavigationButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GBLogStatus As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GBCommStatus As System.Windows.Forms.GroupBox
    Friend WithEvents GBUser As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GBCloneFile As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LblProfile As System.Windows.Forms.Label
    Friend WithEvents LblLogStatus As System.Windows.Forms.Label
    Friend WithEvents LblCommStatus As System.Windows.Forms.Label
    Friend WithEvents LblPort As System.Windows.Forms.Label
    Friend WithEvents LblLevel As System.Windows.Forms.Label
    Friend WithEvents LblUser As System.Windows.Forms.Label
    Friend WithEvents LblIssueNo As System.Windows.Forms.Label
    Friend WithEvents LblPartNo As System.Windows.Forms.Label
    Friend WithEvents LblSerialNo As System.Windows.Forms.Label
    Friend WithEvents LblUnitType As System.Windows.Forms.Label
    Friend WithEvents LblTime As System.Windows.Forms.Label
    Friend WithEvents BtnLogOut As FennoVel.StandardButton
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents GBSoftwareStatus As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSoftwareVersion As System.Windows.Forms.Label
    Friend WithEvents LabelFirmwareVersion As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
