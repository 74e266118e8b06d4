Partial Class UC_Diagnostics
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Lb_EventLog = New System.Windows.Forms.ListBox()
        Me.Cb_ClearEventLog = New System.Windows.Forms.Button()
        Me.BtnCopyEventLog = New System.Windows.Forms.Button()
        Me.TbCloneFile = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBSensorStatus = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.BtnCopySysInfo = New System.Windows.Forms.Button()
        Me.TbSysInfo = New System.Windows.Forms.TextBox()
        Me.GB_Status = New System.Windows.Forms.GroupBox()
        Me.LabelFPSC8 = New System.Windows.Forms.Label()
        Me.LabelFPSC4 = New System.Windows.Forms.Label()
        Me.LabelFPSC6 = New System.Windows.Forms.Label()
        Me.LabelFPSC2 = New System.Windows.Forms.Label()
        Me.LabelFPSC7 = New System.Windows.Forms.Label()
        Me.LabelFPSC3 = New System.Windows.Forms.Label()
        Me.LabelFPSC5 = New System.Windows.Forms.Label()
        Me.LabelFPSC1 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TBFCoolerPower = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag8 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag4 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag6 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag2 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag7 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag3 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag5 = New System.Windows.Forms.Label()
        Me.LabelErrorFlag1 = New System.Windows.Forms.Label()
        Me.Tb_FirmwareVersion = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TBFHeaterPower = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbDiskSpace = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5minute = New System.Windows.Forms.Timer(Me.components)
        Me.TabControlCtrlType = New System.Windows.Forms.TabControl()
        Me.TabPageEurotherm = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.NtbVariant = New FennoVel.NumericTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Cb_SubAssembly = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.NtbModel = New FennoVel.NumericTextBox()
        Me.NtbUnit = New FennoVel.NumericTextBox()
        Me.NTbWeek = New FennoVel.NumericTextBox()
        Me.NTbYear = New FennoVel.NumericTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BtnSerialWr = New System.Windows.Forms.Button()
        Me.BtnSerialRd = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnRegisterCopy = New System.Windows.Forms.Button()
        Me.NLength = New System.Windows.Forms.NumericUpDown()
        Me.BtnWriteData = New System.Windows.Forms.Button()
        Me.BtnReadData = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtStartAdress = New System.Windows.Forms.TextBox()
        Me.GB_Registers = New System.Windows.Forms.GroupBox()
        Me.TabPageCRFT = New System.Windows.Forms.TabPage()
        Me.ButtonGatherInfo = New System.Windows.Forms.Button()
        Me.ButtonCopySupportToClip = New System.Windows.Forms.Button()
        Me.TextBoxSupportInformation = New System.Windows.Forms.TextBox()
        Me.ButtonHeadUpdate = New System.Windows.Forms.Button()
        Me.TabPageFendelia = New System.Windows.Forms.TabPage()
        Me.NumericUpDownSentD = New System.Windows.Forms.NumericUpDown()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.NumericUpDownMiscCmd = New System.Windows.Forms.NumericUpDown()
        Me.ButtonMiscCommand = New System.Windows.Forms.Button()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.NumericUpDownStatus = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxCanResize = New System.Windows.Forms.CheckBox()
        Me.CheckBoxPauseStatusUpdate = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShortForm = New System.Windows.Forms.CheckBox()
        Me.RichTextBoxOffset = New System.Windows.Forms.RichTextBox()
        Me.RichTextBoxSlope = New System.Windows.Forms.RichTextBox()
        Me.NumericUpDownDuration = New System.Windows.Forms.NumericUpDown()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBoxProfileProfileName = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.NumericUpDownProfileHead = New System.Windows.Forms.NumericUpDown()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.NumericUpDownProfileNo = New System.Windows.Forms.NumericUpDown()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.ButtonGetProfile = New System.Windows.Forms.Button()
        Me.ButtonSetProfile = New System.Windows.Forms.Button()
        Me.ButtonGetData = New System.Windows.Forms.Button()
        Me.ButtonGetHardware = New System.Windows.Forms.Button()
        Me.ButtonGetSegment = New System.Windows.Forms.Button()
        Me.ButtonSendXCommand = New System.Windows.Forms.Button()
        Me.NumericUpDownSaveHead = New System.Windows.Forms.NumericUpDown()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBoxLastError = New System.Windows.Forms.TextBox()
        Me.NumericUpDownSentI = New System.Windows.Forms.NumericUpDown()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.NumericUpDownSentP = New System.Windows.Forms.NumericUpDown()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.NumericUpDownPIDirection = New System.Windows.Forms.NumericUpDown()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBoxSaveProfileName = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.NumericUpDownSaveProfile = New System.Windows.Forms.NumericUpDown()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.ButtonSetPandI = New System.Windows.Forms.Button()
        Me.ButtonSaveSetup = New System.Windows.Forms.Button()
        Me.ComboBoxUserIO = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSegType = New System.Windows.Forms.ComboBox()
        Me.NumericUpDownSetPoint = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownParam = New System.Windows.Forms.NumericUpDown()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.NumericUpDownSegNo = New System.Windows.Forms.NumericUpDown()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Type = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.NumericUpDownSegProfile = New System.Windows.Forms.NumericUpDown()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ButtonSetSegment = New System.Windows.Forms.Button()
        Me.TextBoxIDText = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.NumericUpDownHead = New System.Windows.Forms.NumericUpDown()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ButtonSetHardware = New System.Windows.Forms.Button()
        Me.NumericUpDownSN = New System.Windows.Forms.NumericUpDown()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.NumericUpDownWeek = New System.Windows.Forms.NumericUpDown()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.NumericUpDownYear = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBoxName = New System.Windows.Forms.TextBox()
        Me.ButtonSetData = New System.Windows.Forms.Button()
        Me.NumericUpDownState = New System.Windows.Forms.NumericUpDown()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ButtonSetState = New System.Windows.Forms.Button()
        Me.TextBoxProfileName = New System.Windows.Forms.TextBox()
        Me.NumericUpDownProfile = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownDirection = New System.Windows.Forms.NumericUpDown()
        Me.ButtonCopyProfile = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxResponseDec = New System.Windows.Forms.TextBox()
        Me.LabelProfileName = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ButtonCloseCommPort = New System.Windows.Forms.Button()
        Me.ButtonOpenCommPort = New System.Windows.Forms.Button()
        Me.TextBoxCommand = New System.Windows.Forms.TextBox()
        Me.ButtonSendCommamd = New System.Windows.Forms.Button()
        Me.TextBoxResponseHex = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ButtonUpdateNames = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.ComboBoxMeterProfileToRun = New System.Windows.Forms.ComboBox()
        Me.ButtonMeterSetProfile = New System.Windows.Forms.Button()
        Me.ComboBoxMeterState = New System.Windows.Forms.ComboBox()
        Me.ButtonMeterSetState = New System.Windows.Forms.Button()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.CheckBoxMeterContinuously = New System.Windows.Forms.CheckBox()
        Me.DataGridViewMeter = New System.Windows.Forms.DataGridView()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SetPoint = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MeasuredTemp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrentSeg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ready = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Nucleate = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Cycle = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Heater = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Alarm = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FPSC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HeaterPower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoolingPower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.State = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Profile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Segment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProfileTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SegmentTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonSaveAsCSV = New System.Windows.Forms.Button()
        Me.ButtonMeter = New System.Windows.Forms.Button()
        Me.ProfileGraphControlFendelia = New FennoVel.ProfileGraphControl()
        Me.FendeliaRanges = New System.Windows.Forms.TabPage()
        Me.NumericUpDownMaxRateHeadHeating = New System.Windows.Forms.NumericUpDown()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.ButtonCopyToClipHeads = New System.Windows.Forms.Button()
        Me.ButtonCopyToClipRanges = New System.Windows.Forms.Button()
        Me.ButtonSetHead = New System.Windows.Forms.Button()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.DataGridViewRangeHeads = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HdrText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumnMaxRateCooling = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MinRateCooling = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaxRateHeating = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MinRateHeating = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonGetAllHead = New System.Windows.Forms.Button()
        Me.DataGridViewHeads = New System.Windows.Forms.DataGridView()
        Me.Head = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Version = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MinTemp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaxTemp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaxRateCool = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaxRateHeat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumericUpDownMaxRateHeadCooling = New System.Windows.Forms.NumericUpDown()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.NumericUpDownMaxTempHead = New System.Windows.Forms.NumericUpDown()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.NumericUpDownMinTempHead = New System.Windows.Forms.NumericUpDown()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.RichTextBoxCHead = New System.Windows.Forms.RichTextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.RichTextBoxXHead = New System.Windows.Forms.RichTextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.RichTextBoxX2Head = New System.Windows.Forms.RichTextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.NumericUpDownRangeVersion = New System.Windows.Forms.NumericUpDown()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.NumericUpDownRangeHead = New System.Windows.Forms.NumericUpDown()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.ButtonGetHead = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GB_Status.SuspendLayout()
        Me.TabControlCtrlType.SuspendLayout()
        Me.TabPageEurotherm.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCRFT.SuspendLayout()
        Me.TabPageFendelia.SuspendLayout()
        CType(Me.NumericUpDownSentD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMiscCmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownProfileHead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownProfileNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSaveHead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSentI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSentP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownPIDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSaveProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSetPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownParam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSegNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSegProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridViewMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FendeliaRanges.SuspendLayout()
        CType(Me.NumericUpDownMaxRateHeadHeating, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewRangeHeads, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewHeads, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMaxRateHeadCooling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMaxTempHead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMinTempHead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownRangeVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownRangeHead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(1, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 20)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "Diagnostics"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.Lb_EventLog)
        Me.GroupBox3.Controls.Add(Me.Cb_ClearEventLog)
        Me.GroupBox3.Controls.Add(Me.BtnCopyEventLog)
        Me.GroupBox3.Controls.Add(Me.TbCloneFile)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.TBSensorStatus)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 498)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(440, 125)
        Me.GroupBox3.TabIndex = 54
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Event log"
        '
        'Lb_EventLog
        '
        Me.Lb_EventLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb_EventLog.FormattingEnabled = True
        Me.Lb_EventLog.HorizontalScrollbar = True
        Me.Lb_EventLog.Location = New System.Drawing.Point(6, 45)
        Me.Lb_EventLog.Name = "Lb_EventLog"
        Me.Lb_EventLog.Size = New System.Drawing.Size(428, 69)
        Me.Lb_EventLog.TabIndex = 37
        '
        'Cb_ClearEventLog
        '
        Me.Cb_ClearEventLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cb_ClearEventLog.Location = New System.Drawing.Point(269, 12)
        Me.Cb_ClearEventLog.Name = "Cb_ClearEventLog"
        Me.Cb_ClearEventLog.Size = New System.Drawing.Size(60, 23)
        Me.Cb_ClearEventLog.TabIndex = 36
        Me.Cb_ClearEventLog.Text = "Clear"
        Me.Cb_ClearEventLog.UseVisualStyleBackColor = True
        '
        'BtnCopyEventLog
        '
        Me.BtnCopyEventLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCopyEventLog.Location = New System.Drawing.Point(334, 12)
        Me.BtnCopyEventLog.Name = "BtnCopyEventLog"
        Me.BtnCopyEventLog.Size = New System.Drawing.Size(100, 23)
        Me.BtnCopyEventLog.TabIndex = 35
        Me.BtnCopyEventLog.Text = "Copy to clipboard"
        Me.BtnCopyEventLog.UseVisualStyleBackColor = True
        '
        'TbCloneFile
        '
        Me.TbCloneFile.BackColor = System.Drawing.Color.White
        Me.TbCloneFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbCloneFile.Location = New System.Drawing.Point(183, 77)
        Me.TbCloneFile.Name = "TbCloneFile"
        Me.TbCloneFile.ReadOnly = True
        Me.TbCloneFile.Size = New System.Drawing.Size(235, 20)
        Me.TbCloneFile.TabIndex = 22
        Me.TbCloneFile.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(20, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(157, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Clone file part and issue number"
        Me.Label4.Visible = False
        '
        'TBSensorStatus
        '
        Me.TBSensorStatus.BackColor = System.Drawing.Color.White
        Me.TBSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSensorStatus.Location = New System.Drawing.Point(334, 63)
        Me.TBSensorStatus.Name = "TBSensorStatus"
        Me.TBSensorStatus.ReadOnly = True
        Me.TBSensorStatus.Size = New System.Drawing.Size(51, 20)
        Me.TBSensorStatus.TabIndex = 26
        Me.TBSensorStatus.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(230, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Thermocouple Status"
        Me.Label2.Visible = False
        '
        'GroupBox22
        '
        Me.GroupBox22.BackColor = System.Drawing.Color.White
        Me.GroupBox22.Controls.Add(Me.BtnCopySysInfo)
        Me.GroupBox22.Controls.Add(Me.TbSysInfo)
        Me.GroupBox22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox22.Location = New System.Drawing.Point(446, 498)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(434, 125)
        Me.GroupBox22.TabIndex = 53
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "System Info"
        '
        'BtnCopySysInfo
        '
        Me.BtnCopySysInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCopySysInfo.Location = New System.Drawing.Point(328, 12)
        Me.BtnCopySysInfo.Name = "BtnCopySysInfo"
        Me.BtnCopySysInfo.Size = New System.Drawing.Size(100, 23)
        Me.BtnCopySysInfo.TabIndex = 34
        Me.BtnCopySysInfo.Text = "Copy to clipboard"
        Me.BtnCopySysInfo.UseVisualStyleBackColor = True
        '
        'TbSysInfo
        '
        Me.TbSysInfo.BackColor = System.Drawing.Color.White
        Me.TbSysInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSysInfo.Location = New System.Drawing.Point(6, 45)
        Me.TbSysInfo.Multiline = True
        Me.TbSysInfo.Name = "TbSysInfo"
        Me.TbSysInfo.ReadOnly = True
        Me.TbSysInfo.Size = New System.Drawing.Size(422, 69)
        Me.TbSysInfo.TabIndex = 33
        '
        'GB_Status
        '
        Me.GB_Status.BackColor = System.Drawing.Color.White
        Me.GB_Status.Controls.Add(Me.LabelFPSC8)
        Me.GB_Status.Controls.Add(Me.LabelFPSC4)
        Me.GB_Status.Controls.Add(Me.LabelFPSC6)
        Me.GB_Status.Controls.Add(Me.LabelFPSC2)
        Me.GB_Status.Controls.Add(Me.LabelFPSC7)
        Me.GB_Status.Controls.Add(Me.LabelFPSC3)
        Me.GB_Status.Controls.Add(Me.LabelFPSC5)
        Me.GB_Status.Controls.Add(Me.LabelFPSC1)
        Me.GB_Status.Controls.Add(Me.Label70)
        Me.GB_Status.Controls.Add(Me.TBFCoolerPower)
        Me.GB_Status.Controls.Add(Me.Label61)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag8)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag4)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag6)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag2)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag7)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag3)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag5)
        Me.GB_Status.Controls.Add(Me.LabelErrorFlag1)
        Me.GB_Status.Controls.Add(Me.Tb_FirmwareVersion)
        Me.GB_Status.Controls.Add(Me.Label8)
        Me.GB_Status.Controls.Add(Me.TBFHeaterPower)
        Me.GB_Status.Controls.Add(Me.Label60)
        Me.GB_Status.Controls.Add(Me.Label1)
        Me.GB_Status.Controls.Add(Me.TbDiskSpace)
        Me.GB_Status.Controls.Add(Me.Label3)
        Me.GB_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_Status.Location = New System.Drawing.Point(3, 25)
        Me.GB_Status.Name = "GB_Status"
        Me.GB_Status.Size = New System.Drawing.Size(877, 78)
        Me.GB_Status.TabIndex = 51
        Me.GB_Status.TabStop = False
        Me.GB_Status.Text = "Status"
        '
        'LabelFPSC8
        '
        Me.LabelFPSC8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC8.Location = New System.Drawing.Point(747, 26)
        Me.LabelFPSC8.Name = "LabelFPSC8"
        Me.LabelFPSC8.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC8.TabIndex = 43
        Me.LabelFPSC8.Text = "8"
        '
        'LabelFPSC4
        '
        Me.LabelFPSC4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC4.Location = New System.Drawing.Point(809, 26)
        Me.LabelFPSC4.Name = "LabelFPSC4"
        Me.LabelFPSC4.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC4.TabIndex = 44
        Me.LabelFPSC4.Text = "4"
        '
        'LabelFPSC6
        '
        Me.LabelFPSC6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC6.Location = New System.Drawing.Point(778, 26)
        Me.LabelFPSC6.Name = "LabelFPSC6"
        Me.LabelFPSC6.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC6.TabIndex = 45
        Me.LabelFPSC6.Text = "6"
        '
        'LabelFPSC2
        '
        Me.LabelFPSC2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC2.Location = New System.Drawing.Point(840, 26)
        Me.LabelFPSC2.Name = "LabelFPSC2"
        Me.LabelFPSC2.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC2.TabIndex = 46
        Me.LabelFPSC2.Text = "2"
        '
        'LabelFPSC7
        '
        Me.LabelFPSC7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC7.Location = New System.Drawing.Point(762, 26)
        Me.LabelFPSC7.Name = "LabelFPSC7"
        Me.LabelFPSC7.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC7.TabIndex = 47
        Me.LabelFPSC7.Text = "7"
        '
        'LabelFPSC3
        '
        Me.LabelFPSC3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC3.Location = New System.Drawing.Point(824, 26)
        Me.LabelFPSC3.Name = "LabelFPSC3"
        Me.LabelFPSC3.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC3.TabIndex = 48
        Me.LabelFPSC3.Text = "3"
        '
        'LabelFPSC5
        '
        Me.LabelFPSC5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC5.Location = New System.Drawing.Point(793, 26)
        Me.LabelFPSC5.Name = "LabelFPSC5"
        Me.LabelFPSC5.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC5.TabIndex = 49
        Me.LabelFPSC5.Text = "5"
        '
        'LabelFPSC1
        '
        Me.LabelFPSC1.BackColor = System.Drawing.Color.White
        Me.LabelFPSC1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFPSC1.Location = New System.Drawing.Point(855, 26)
        Me.LabelFPSC1.Name = "LabelFPSC1"
        Me.LabelFPSC1.Size = New System.Drawing.Size(14, 14)
        Me.LabelFPSC1.TabIndex = 50
        Me.LabelFPSC1.Text = "1"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(679, 26)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(70, 13)
        Me.Label70.TabIndex = 42
        Me.Label70.Text = "FPSC Status:"
        '
        'TBFCoolerPower
        '
        Me.TBFCoolerPower.BackColor = System.Drawing.Color.White
        Me.TBFCoolerPower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBFCoolerPower.Location = New System.Drawing.Point(589, 20)
        Me.TBFCoolerPower.Name = "TBFCoolerPower"
        Me.TBFCoolerPower.ReadOnly = True
        Me.TBFCoolerPower.Size = New System.Drawing.Size(51, 20)
        Me.TBFCoolerPower.TabIndex = 40
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(464, 23)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(87, 13)
        Me.Label61.TabIndex = 41
        Me.Label61.Text = "Cooler Power (%)"
        '
        'LabelErrorFlag8
        '
        Me.LabelErrorFlag8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag8.Location = New System.Drawing.Point(747, 56)
        Me.LabelErrorFlag8.Name = "LabelErrorFlag8"
        Me.LabelErrorFlag8.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag8.TabIndex = 39
        Me.LabelErrorFlag8.Text = "8"
        '
        'LabelErrorFlag4
        '
        Me.LabelErrorFlag4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag4.Location = New System.Drawing.Point(809, 56)
        Me.LabelErrorFlag4.Name = "LabelErrorFlag4"
        Me.LabelErrorFlag4.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag4.TabIndex = 39
        Me.LabelErrorFlag4.Text = "4"
        '
        'LabelErrorFlag6
        '
        Me.LabelErrorFlag6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag6.Location = New System.Drawing.Point(778, 56)
        Me.LabelErrorFlag6.Name = "LabelErrorFlag6"
        Me.LabelErrorFlag6.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag6.TabIndex = 39
        Me.LabelErrorFlag6.Text = "6"
        '
        'LabelErrorFlag2
        '
        Me.LabelErrorFlag2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag2.Location = New System.Drawing.Point(840, 56)
        Me.LabelErrorFlag2.Name = "LabelErrorFlag2"
        Me.LabelErrorFlag2.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag2.TabIndex = 39
        Me.LabelErrorFlag2.Text = "2"
        '
        'LabelErrorFlag7
        '
        Me.LabelErrorFlag7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag7.Location = New System.Drawing.Point(762, 56)
        Me.LabelErrorFlag7.Name = "LabelErrorFlag7"
        Me.LabelErrorFlag7.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag7.TabIndex = 39
        Me.LabelErrorFlag7.Text = "7"
        '
        'LabelErrorFlag3
        '
        Me.LabelErrorFlag3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag3.Location = New System.Drawing.Point(824, 56)
        Me.LabelErrorFlag3.Name = "LabelErrorFlag3"
        Me.LabelErrorFlag3.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag3.TabIndex = 39
        Me.LabelErrorFlag3.Text = "3"
        '
        'LabelErrorFlag5
        '
        Me.LabelErrorFlag5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag5.Location = New System.Drawing.Point(793, 56)
        Me.LabelErrorFlag5.Name = "LabelErrorFlag5"
        Me.LabelErrorFlag5.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag5.TabIndex = 39
        Me.LabelErrorFlag5.Text = "5"
        '
        'LabelErrorFlag1
        '
        Me.LabelErrorFlag1.BackColor = System.Drawing.Color.White
        Me.LabelErrorFlag1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelErrorFlag1.Location = New System.Drawing.Point(855, 56)
        Me.LabelErrorFlag1.Name = "LabelErrorFlag1"
        Me.LabelErrorFlag1.Size = New System.Drawing.Size(14, 14)
        Me.LabelErrorFlag1.TabIndex = 39
        Me.LabelErrorFlag1.Text = "1"
        '
        'Tb_FirmwareVersion
        '
        Me.Tb_FirmwareVersion.BackColor = System.Drawing.Color.White
        Me.Tb_FirmwareVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_FirmwareVersion.Location = New System.Drawing.Point(98, 46)
        Me.Tb_FirmwareVersion.Name = "Tb_FirmwareVersion"
        Me.Tb_FirmwareVersion.ReadOnly = True
        Me.Tb_FirmwareVersion.Size = New System.Drawing.Size(81, 20)
        Me.Tb_FirmwareVersion.TabIndex = 37
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Firmware Version"
        '
        'TBFHeaterPower
        '
        Me.TBFHeaterPower.BackColor = System.Drawing.Color.White
        Me.TBFHeaterPower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBFHeaterPower.Location = New System.Drawing.Point(589, 46)
        Me.TBFHeaterPower.Name = "TBFHeaterPower"
        Me.TBFHeaterPower.ReadOnly = True
        Me.TBFHeaterPower.Size = New System.Drawing.Size(51, 20)
        Me.TBFHeaterPower.TabIndex = 24
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(679, 56)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(52, 13)
        Me.Label60.TabIndex = 29
        Me.Label60.Text = "Error flag:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Free disk space"
        '
        'TbDiskSpace
        '
        Me.TbDiskSpace.BackColor = System.Drawing.Color.White
        Me.TbDiskSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbDiskSpace.Location = New System.Drawing.Point(98, 16)
        Me.TbDiskSpace.Name = "TbDiskSpace"
        Me.TbDiskSpace.ReadOnly = True
        Me.TbDiskSpace.Size = New System.Drawing.Size(81, 20)
        Me.TbDiskSpace.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(464, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Heater Power (%)"
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Enabled = True
        Me.TimerUpdate.Interval = 1000
        '
        'Timer5minute
        '
        Me.Timer5minute.Enabled = True
        Me.Timer5minute.Interval = 300000
        '
        'TabControlCtrlType
        '
        Me.TabControlCtrlType.Controls.Add(Me.TabPageEurotherm)
        Me.TabControlCtrlType.Controls.Add(Me.TabPageCRFT)
        Me.TabControlCtrlType.Controls.Add(Me.TabPageFendelia)
        Me.TabControlCtrlType.Controls.Add(Me.TabPage1)
        Me.TabControlCtrlType.Controls.Add(Me.FendeliaRanges)
        Me.TabControlCtrlType.Location = New System.Drawing.Point(5, 103)
        Me.TabControlCtrlType.Name = "TabControlCtrlType"
        Me.TabControlCtrlType.SelectedIndex = 0
        Me.TabControlCtrlType.Size = New System.Drawing.Size(875, 389)
        Me.TabControlCtrlType.TabIndex = 58
        '
        'TabPageEurotherm
        '
        Me.TabPageEurotherm.Controls.Add(Me.GroupBox2)
        Me.TabPageEurotherm.Controls.Add(Me.GroupBox1)
        Me.TabPageEurotherm.Controls.Add(Me.GB_Registers)
        Me.TabPageEurotherm.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEurotherm.Name = "TabPageEurotherm"
        Me.TabPageEurotherm.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageEurotherm.Size = New System.Drawing.Size(867, 363)
        Me.TabPageEurotherm.TabIndex = 0
        Me.TabPageEurotherm.Text = "Eurotherm"
        Me.TabPageEurotherm.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.NtbVariant)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Cb_SubAssembly)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.NtbModel)
        Me.GroupBox2.Controls.Add(Me.NtbUnit)
        Me.GroupBox2.Controls.Add(Me.NTbWeek)
        Me.GroupBox2.Controls.Add(Me.NTbYear)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.BtnSerialWr)
        Me.GroupBox2.Controls.Add(Me.BtnSerialRd)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(714, 153)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 210)
        Me.GroupBox2.TabIndex = 62
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Device Info"
        Me.GroupBox2.Visible = False
        '
        'NtbVariant
        '
        Me.NtbVariant.Location = New System.Drawing.Point(107, 109)
        Me.NtbVariant.MaxLength = 3
        Me.NtbVariant.Name = "NtbVariant"
        Me.NtbVariant.Size = New System.Drawing.Size(37, 20)
        Me.NtbVariant.TabIndex = 48
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Gray
        Me.Label14.Location = New System.Drawing.Point(3, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 18)
        Me.Label14.TabIndex = 51
        Me.Label14.Text = "Assembly"
        '
        'Cb_SubAssembly
        '
        Me.Cb_SubAssembly.FormattingEnabled = True
        Me.Cb_SubAssembly.Items.AddRange(New Object() {"CY", "29", "00"})
        Me.Cb_SubAssembly.Location = New System.Drawing.Point(6, 44)
        Me.Cb_SubAssembly.Name = "Cb_SubAssembly"
        Me.Cb_SubAssembly.Size = New System.Drawing.Size(55, 21)
        Me.Cb_SubAssembly.TabIndex = 50
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(95, 112)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(18, 18)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = "H"
        '
        'NtbModel
        '
        Me.NtbModel.Location = New System.Drawing.Point(55, 109)
        Me.NtbModel.MaxLength = 3
        Me.NtbModel.Name = "NtbModel"
        Me.NtbModel.Size = New System.Drawing.Size(31, 20)
        Me.NtbModel.TabIndex = 47
        '
        'NtbUnit
        '
        Me.NtbUnit.Location = New System.Drawing.Point(118, 45)
        Me.NtbUnit.MaxLength = 3
        Me.NtbUnit.Name = "NtbUnit"
        Me.NtbUnit.Size = New System.Drawing.Size(26, 20)
        Me.NtbUnit.TabIndex = 46
        '
        'NTbWeek
        '
        Me.NTbWeek.Location = New System.Drawing.Point(90, 45)
        Me.NTbWeek.MaxLength = 2
        Me.NTbWeek.Name = "NTbWeek"
        Me.NTbWeek.Size = New System.Drawing.Size(26, 20)
        Me.NTbWeek.TabIndex = 45
        '
        'NTbYear
        '
        Me.NTbYear.Location = New System.Drawing.Point(62, 45)
        Me.NTbYear.MaxLength = 2
        Me.NTbYear.Name = "NTbYear"
        Me.NTbYear.Size = New System.Drawing.Size(26, 20)
        Me.NTbYear.TabIndex = 44
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(26, 112)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 18)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "CRF-"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Gray
        Me.Label16.Location = New System.Drawing.Point(106, 133)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 18)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Variant"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Gray
        Me.Label17.Location = New System.Drawing.Point(52, 133)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(38, 18)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "Model"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Gray
        Me.Label13.Location = New System.Drawing.Point(118, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 18)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Unit"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Gray
        Me.Label12.Location = New System.Drawing.Point(91, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 18)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Wk"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Gray
        Me.Label11.Location = New System.Drawing.Point(65, 68)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 18)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Yr"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(30, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 18)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Model Type"
        '
        'BtnSerialWr
        '
        Me.BtnSerialWr.Enabled = False
        Me.BtnSerialWr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSerialWr.Location = New System.Drawing.Point(70, 174)
        Me.BtnSerialWr.Name = "BtnSerialWr"
        Me.BtnSerialWr.Size = New System.Drawing.Size(78, 23)
        Me.BtnSerialWr.TabIndex = 30
        Me.BtnSerialWr.Text = "Write"
        Me.BtnSerialWr.UseVisualStyleBackColor = True
        '
        'BtnSerialRd
        '
        Me.BtnSerialRd.Enabled = False
        Me.BtnSerialRd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSerialRd.Location = New System.Drawing.Point(70, 150)
        Me.BtnSerialRd.Name = "BtnSerialRd"
        Me.BtnSerialRd.Size = New System.Drawing.Size(78, 23)
        Me.BtnSerialRd.TabIndex = 29
        Me.BtnSerialRd.Text = "Read"
        Me.BtnSerialRd.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(30, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 18)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Serial No"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnRegisterCopy)
        Me.GroupBox1.Controls.Add(Me.NLength)
        Me.GroupBox1.Controls.Add(Me.BtnWriteData)
        Me.GroupBox1.Controls.Add(Me.BtnReadData)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtStartAdress)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(715, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(151, 149)
        Me.GroupBox1.TabIndex = 60
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Address Info"
        '
        'BtnRegisterCopy
        '
        Me.BtnRegisterCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRegisterCopy.Location = New System.Drawing.Point(45, 120)
        Me.BtnRegisterCopy.Name = "BtnRegisterCopy"
        Me.BtnRegisterCopy.Size = New System.Drawing.Size(100, 23)
        Me.BtnRegisterCopy.TabIndex = 35
        Me.BtnRegisterCopy.Text = "Copy to clipboard"
        Me.BtnRegisterCopy.UseVisualStyleBackColor = True
        '
        'NLength
        '
        Me.NLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NLength.Location = New System.Drawing.Point(102, 43)
        Me.NLength.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.NLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NLength.Name = "NLength"
        Me.NLength.Size = New System.Drawing.Size(42, 20)
        Me.NLength.TabIndex = 31
        Me.NLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'BtnWriteData
        '
        Me.BtnWriteData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnWriteData.Location = New System.Drawing.Point(67, 94)
        Me.BtnWriteData.Name = "BtnWriteData"
        Me.BtnWriteData.Size = New System.Drawing.Size(78, 23)
        Me.BtnWriteData.TabIndex = 30
        Me.BtnWriteData.Text = "Write"
        Me.BtnWriteData.UseVisualStyleBackColor = True
        '
        'BtnReadData
        '
        Me.BtnReadData.Enabled = False
        Me.BtnReadData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnReadData.Location = New System.Drawing.Point(66, 67)
        Me.BtnReadData.Name = "BtnReadData"
        Me.BtnReadData.Size = New System.Drawing.Size(78, 23)
        Me.BtnReadData.TabIndex = 29
        Me.BtnReadData.Text = "Read"
        Me.BtnReadData.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 14)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Length"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(29, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 18)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Start Adress"
        '
        'txtStartAdress
        '
        Me.txtStartAdress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartAdress.Location = New System.Drawing.Point(102, 16)
        Me.txtStartAdress.Name = "txtStartAdress"
        Me.txtStartAdress.Size = New System.Drawing.Size(41, 20)
        Me.txtStartAdress.TabIndex = 16
        Me.txtStartAdress.Text = "1"
        Me.txtStartAdress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GB_Registers
        '
        Me.GB_Registers.BackColor = System.Drawing.Color.White
        Me.GB_Registers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_Registers.Location = New System.Drawing.Point(3, -2)
        Me.GB_Registers.Name = "GB_Registers"
        Me.GB_Registers.Size = New System.Drawing.Size(705, 365)
        Me.GB_Registers.TabIndex = 59
        Me.GB_Registers.TabStop = False
        Me.GB_Registers.Text = "Registers"
        '
        'TabPageCRFT
        '
        Me.TabPageCRFT.Controls.Add(Me.ButtonGatherInfo)
        Me.TabPageCRFT.Controls.Add(Me.ButtonCopySupportToClip)
        Me.TabPageCRFT.Controls.Add(Me.TextBoxSupportInformation)
        Me.TabPageCRFT.Controls.Add(Me.ButtonHeadUpdate)
        Me.TabPageCRFT.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCRFT.Name = "TabPageCRFT"
        Me.TabPageCRFT.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCRFT.Size = New System.Drawing.Size(867, 363)
        Me.TabPageCRFT.TabIndex = 4
        Me.TabPageCRFT.Text = "CRFT"
        Me.TabPageCRFT.UseVisualStyleBackColor = True
        '
        'ButtonGatherInfo
        '
        Me.ButtonGatherInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonGatherInfo.Location = New System.Drawing.Point(212, 6)
        Me.ButtonGatherInfo.Name = "ButtonGatherInfo"
        Me.ButtonGatherInfo.Size = New System.Drawing.Size(146, 23)
        Me.ButtonGatherInfo.TabIndex = 90
        Me.ButtonGatherInfo.Text = "Get information for support"
        Me.ButtonGatherInfo.UseVisualStyleBackColor = True
        '
        'ButtonCopySupportToClip
        '
        Me.ButtonCopySupportToClip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCopySupportToClip.Location = New System.Drawing.Point(763, 6)
        Me.ButtonCopySupportToClip.Name = "ButtonCopySupportToClip"
        Me.ButtonCopySupportToClip.Size = New System.Drawing.Size(100, 23)
        Me.ButtonCopySupportToClip.TabIndex = 89
        Me.ButtonCopySupportToClip.Text = "Copy to clipboard"
        Me.ButtonCopySupportToClip.UseVisualStyleBackColor = True
        '
        'TextBoxSupportInformation
        '
        Me.TextBoxSupportInformation.Location = New System.Drawing.Point(212, 35)
        Me.TextBoxSupportInformation.Multiline = True
        Me.TextBoxSupportInformation.Name = "TextBoxSupportInformation"
        Me.TextBoxSupportInformation.ReadOnly = True
        Me.TextBoxSupportInformation.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxSupportInformation.Size = New System.Drawing.Size(651, 327)
        Me.TextBoxSupportInformation.TabIndex = 88
        '
        'ButtonHeadUpdate
        '
        Me.ButtonHeadUpdate.Location = New System.Drawing.Point(6, 6)
        Me.ButtonHeadUpdate.Name = "ButtonHeadUpdate"
        Me.ButtonHeadUpdate.Size = New System.Drawing.Size(138, 23)
        Me.ButtonHeadUpdate.TabIndex = 87
        Me.ButtonHeadUpdate.Text = "Update heads if needed"
        Me.ButtonHeadUpdate.UseVisualStyleBackColor = True
        '
        'TabPageFendelia
        '
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSentD)
        Me.TabPageFendelia.Controls.Add(Me.Label65)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownMiscCmd)
        Me.TabPageFendelia.Controls.Add(Me.ButtonMiscCommand)
        Me.TabPageFendelia.Controls.Add(Me.Label63)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownStatus)
        Me.TabPageFendelia.Controls.Add(Me.CheckBoxCanResize)
        Me.TabPageFendelia.Controls.Add(Me.CheckBoxPauseStatusUpdate)
        Me.TabPageFendelia.Controls.Add(Me.CheckBoxShortForm)
        Me.TabPageFendelia.Controls.Add(Me.RichTextBoxOffset)
        Me.TabPageFendelia.Controls.Add(Me.RichTextBoxSlope)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownDuration)
        Me.TabPageFendelia.Controls.Add(Me.Label48)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxProfileProfileName)
        Me.TabPageFendelia.Controls.Add(Me.Label47)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownProfileHead)
        Me.TabPageFendelia.Controls.Add(Me.Label46)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownProfileNo)
        Me.TabPageFendelia.Controls.Add(Me.Label45)
        Me.TabPageFendelia.Controls.Add(Me.ButtonGetProfile)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSetProfile)
        Me.TabPageFendelia.Controls.Add(Me.ButtonGetData)
        Me.TabPageFendelia.Controls.Add(Me.ButtonGetHardware)
        Me.TabPageFendelia.Controls.Add(Me.ButtonGetSegment)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSendXCommand)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSaveHead)
        Me.TabPageFendelia.Controls.Add(Me.Label41)
        Me.TabPageFendelia.Controls.Add(Me.Label40)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxLastError)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSentI)
        Me.TabPageFendelia.Controls.Add(Me.Label39)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSentP)
        Me.TabPageFendelia.Controls.Add(Me.Label38)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownPIDirection)
        Me.TabPageFendelia.Controls.Add(Me.Label37)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxSaveProfileName)
        Me.TabPageFendelia.Controls.Add(Me.Label36)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSaveProfile)
        Me.TabPageFendelia.Controls.Add(Me.Label35)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSetPandI)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSaveSetup)
        Me.TabPageFendelia.Controls.Add(Me.ComboBoxUserIO)
        Me.TabPageFendelia.Controls.Add(Me.ComboBoxSegType)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSetPoint)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownParam)
        Me.TabPageFendelia.Controls.Add(Me.Label33)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSegNo)
        Me.TabPageFendelia.Controls.Add(Me.Label34)
        Me.TabPageFendelia.Controls.Add(Me.Label32)
        Me.TabPageFendelia.Controls.Add(Me.Type)
        Me.TabPageFendelia.Controls.Add(Me.Label31)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSegProfile)
        Me.TabPageFendelia.Controls.Add(Me.Label30)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSetSegment)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxIDText)
        Me.TabPageFendelia.Controls.Add(Me.Label29)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownHead)
        Me.TabPageFendelia.Controls.Add(Me.Label28)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSetHardware)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownSN)
        Me.TabPageFendelia.Controls.Add(Me.Label44)
        Me.TabPageFendelia.Controls.Add(Me.Label43)
        Me.TabPageFendelia.Controls.Add(Me.Label27)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownWeek)
        Me.TabPageFendelia.Controls.Add(Me.Label26)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownYear)
        Me.TabPageFendelia.Controls.Add(Me.Label25)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxName)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSetData)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownState)
        Me.TabPageFendelia.Controls.Add(Me.Label24)
        Me.TabPageFendelia.Controls.Add(Me.Label64)
        Me.TabPageFendelia.Controls.Add(Me.Label23)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSetState)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxProfileName)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownProfile)
        Me.TabPageFendelia.Controls.Add(Me.NumericUpDownDirection)
        Me.TabPageFendelia.Controls.Add(Me.ButtonCopyProfile)
        Me.TabPageFendelia.Controls.Add(Me.Label20)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxResponseDec)
        Me.TabPageFendelia.Controls.Add(Me.LabelProfileName)
        Me.TabPageFendelia.Controls.Add(Me.Label22)
        Me.TabPageFendelia.Controls.Add(Me.Label21)
        Me.TabPageFendelia.Controls.Add(Me.Label19)
        Me.TabPageFendelia.Controls.Add(Me.ButtonCloseCommPort)
        Me.TabPageFendelia.Controls.Add(Me.ButtonOpenCommPort)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxCommand)
        Me.TabPageFendelia.Controls.Add(Me.ButtonSendCommamd)
        Me.TabPageFendelia.Controls.Add(Me.TextBoxResponseHex)
        Me.TabPageFendelia.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFendelia.Name = "TabPageFendelia"
        Me.TabPageFendelia.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFendelia.Size = New System.Drawing.Size(867, 363)
        Me.TabPageFendelia.TabIndex = 1
        Me.TabPageFendelia.Text = "Fendelia"
        Me.TabPageFendelia.UseVisualStyleBackColor = True
        '
        'NumericUpDownSentD
        '
        Me.NumericUpDownSentD.DecimalPlaces = 2
        Me.NumericUpDownSentD.Location = New System.Drawing.Point(314, 337)
        Me.NumericUpDownSentD.Maximum = New Decimal(New Integer() {1215752192, 23, 0, 0})
        Me.NumericUpDownSentD.Minimum = New Decimal(New Integer() {1215752192, 23, 0, -2147483648})
        Me.NumericUpDownSentD.Name = "NumericUpDownSentD"
        Me.NumericUpDownSentD.Size = New System.Drawing.Size(68, 20)
        Me.NumericUpDownSentD.TabIndex = 75
        Me.NumericUpDownSentD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(311, 321)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(40, 13)
        Me.Label65.TabIndex = 74
        Me.Label65.Text = "Sent D"
        '
        'NumericUpDownMiscCmd
        '
        Me.NumericUpDownMiscCmd.Location = New System.Drawing.Point(547, 337)
        Me.NumericUpDownMiscCmd.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownMiscCmd.Name = "NumericUpDownMiscCmd"
        Me.NumericUpDownMiscCmd.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownMiscCmd.TabIndex = 73
        Me.NumericUpDownMiscCmd.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ButtonMiscCommand
        '
        Me.ButtonMiscCommand.Location = New System.Drawing.Point(442, 337)
        Me.ButtonMiscCommand.Name = "ButtonMiscCommand"
        Me.ButtonMiscCommand.Size = New System.Drawing.Size(99, 20)
        Me.ButtonMiscCommand.TabIndex = 72
        Me.ButtonMiscCommand.Text = "Misc Command"
        Me.ButtonMiscCommand.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(396, 323)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(37, 13)
        Me.Label63.TabIndex = 71
        Me.Label63.Text = "Status"
        '
        'NumericUpDownStatus
        '
        Me.NumericUpDownStatus.Location = New System.Drawing.Point(396, 337)
        Me.NumericUpDownStatus.Name = "NumericUpDownStatus"
        Me.NumericUpDownStatus.ReadOnly = True
        Me.NumericUpDownStatus.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownStatus.TabIndex = 70
        '
        'CheckBoxCanResize
        '
        Me.CheckBoxCanResize.AutoSize = True
        Me.CheckBoxCanResize.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxCanResize.Location = New System.Drawing.Point(788, 3)
        Me.CheckBoxCanResize.Name = "CheckBoxCanResize"
        Me.CheckBoxCanResize.Size = New System.Drawing.Size(75, 17)
        Me.CheckBoxCanResize.TabIndex = 69
        Me.CheckBoxCanResize.Text = "Can resize"
        Me.CheckBoxCanResize.UseVisualStyleBackColor = True
        '
        'CheckBoxPauseStatusUpdate
        '
        Me.CheckBoxPauseStatusUpdate.AutoSize = True
        Me.CheckBoxPauseStatusUpdate.Location = New System.Drawing.Point(218, 11)
        Me.CheckBoxPauseStatusUpdate.Name = "CheckBoxPauseStatusUpdate"
        Me.CheckBoxPauseStatusUpdate.Size = New System.Drawing.Size(123, 17)
        Me.CheckBoxPauseStatusUpdate.TabIndex = 68
        Me.CheckBoxPauseStatusUpdate.Text = "Pause status update"
        Me.CheckBoxPauseStatusUpdate.UseVisualStyleBackColor = True
        '
        'CheckBoxShortForm
        '
        Me.CheckBoxShortForm.AutoSize = True
        Me.CheckBoxShortForm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxShortForm.Location = New System.Drawing.Point(354, 148)
        Me.CheckBoxShortForm.Name = "CheckBoxShortForm"
        Me.CheckBoxShortForm.Size = New System.Drawing.Size(74, 17)
        Me.CheckBoxShortForm.TabIndex = 67
        Me.CheckBoxShortForm.Text = "ShortForm"
        Me.CheckBoxShortForm.UseVisualStyleBackColor = True
        '
        'RichTextBoxOffset
        '
        Me.RichTextBoxOffset.Location = New System.Drawing.Point(342, 181)
        Me.RichTextBoxOffset.Name = "RichTextBoxOffset"
        Me.RichTextBoxOffset.Size = New System.Drawing.Size(61, 19)
        Me.RichTextBoxOffset.TabIndex = 66
        Me.RichTextBoxOffset.Text = "0.0"
        '
        'RichTextBoxSlope
        '
        Me.RichTextBoxSlope.Location = New System.Drawing.Point(275, 181)
        Me.RichTextBoxSlope.Name = "RichTextBoxSlope"
        Me.RichTextBoxSlope.Size = New System.Drawing.Size(61, 19)
        Me.RichTextBoxSlope.TabIndex = 65
        Me.RichTextBoxSlope.Text = "1.0"
        '
        'NumericUpDownDuration
        '
        Me.NumericUpDownDuration.Location = New System.Drawing.Point(157, 147)
        Me.NumericUpDownDuration.Maximum = New Decimal(New Integer() {-1474836480, 4, 0, 0})
        Me.NumericUpDownDuration.Minimum = New Decimal(New Integer() {-1863462912, 46, 0, -2147483648})
        Me.NumericUpDownDuration.Name = "NumericUpDownDuration"
        Me.NumericUpDownDuration.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDownDuration.TabIndex = 64
        Me.NumericUpDownDuration.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(154, 131)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(47, 13)
        Me.Label48.TabIndex = 63
        Me.Label48.Text = "Duration"
        '
        'TextBoxProfileProfileName
        '
        Me.TextBoxProfileProfileName.Location = New System.Drawing.Point(252, 147)
        Me.TextBoxProfileProfileName.MaxLength = 16
        Me.TextBoxProfileProfileName.Name = "TextBoxProfileProfileName"
        Me.TextBoxProfileProfileName.Size = New System.Drawing.Size(99, 20)
        Me.TextBoxProfileProfileName.TabIndex = 62
        Me.TextBoxProfileProfileName.Text = "Profile"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(249, 132)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(35, 13)
        Me.Label47.TabIndex = 61
        Me.Label47.Text = "Name"
        '
        'NumericUpDownProfileHead
        '
        Me.NumericUpDownProfileHead.Location = New System.Drawing.Point(211, 147)
        Me.NumericUpDownProfileHead.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NumericUpDownProfileHead.Name = "NumericUpDownProfileHead"
        Me.NumericUpDownProfileHead.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownProfileHead.TabIndex = 60
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(208, 131)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(33, 13)
        Me.Label46.TabIndex = 59
        Me.Label46.Text = "Head"
        '
        'NumericUpDownProfileNo
        '
        Me.NumericUpDownProfileNo.Location = New System.Drawing.Point(117, 147)
        Me.NumericUpDownProfileNo.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NumericUpDownProfileNo.Name = "NumericUpDownProfileNo"
        Me.NumericUpDownProfileNo.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownProfileNo.TabIndex = 58
        Me.NumericUpDownProfileNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(114, 133)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(36, 13)
        Me.Label45.TabIndex = 57
        Me.Label45.Text = "Profile"
        '
        'ButtonGetProfile
        '
        Me.ButtonGetProfile.Location = New System.Drawing.Point(6, 147)
        Me.ButtonGetProfile.Name = "ButtonGetProfile"
        Me.ButtonGetProfile.Size = New System.Drawing.Size(99, 20)
        Me.ButtonGetProfile.TabIndex = 56
        Me.ButtonGetProfile.Text = "Get Profile"
        Me.ButtonGetProfile.UseVisualStyleBackColor = True
        '
        'ButtonSetProfile
        '
        Me.ButtonSetProfile.Location = New System.Drawing.Point(6, 128)
        Me.ButtonSetProfile.Name = "ButtonSetProfile"
        Me.ButtonSetProfile.Size = New System.Drawing.Size(99, 20)
        Me.ButtonSetProfile.TabIndex = 55
        Me.ButtonSetProfile.Text = "Set Profile"
        Me.ButtonSetProfile.UseVisualStyleBackColor = True
        '
        'ButtonGetData
        '
        Me.ButtonGetData.Location = New System.Drawing.Point(6, 187)
        Me.ButtonGetData.Name = "ButtonGetData"
        Me.ButtonGetData.Size = New System.Drawing.Size(99, 20)
        Me.ButtonGetData.TabIndex = 52
        Me.ButtonGetData.Text = "Get SN and Cal"
        Me.ButtonGetData.UseVisualStyleBackColor = True
        '
        'ButtonGetHardware
        '
        Me.ButtonGetHardware.Location = New System.Drawing.Point(6, 228)
        Me.ButtonGetHardware.Name = "ButtonGetHardware"
        Me.ButtonGetHardware.Size = New System.Drawing.Size(99, 20)
        Me.ButtonGetHardware.TabIndex = 50
        Me.ButtonGetHardware.Text = "Get Hardware"
        Me.ButtonGetHardware.UseVisualStyleBackColor = True
        '
        'ButtonGetSegment
        '
        Me.ButtonGetSegment.Location = New System.Drawing.Point(6, 271)
        Me.ButtonGetSegment.Name = "ButtonGetSegment"
        Me.ButtonGetSegment.Size = New System.Drawing.Size(99, 20)
        Me.ButtonGetSegment.TabIndex = 49
        Me.ButtonGetSegment.Text = "Get Segment"
        Me.ButtonGetSegment.UseVisualStyleBackColor = True
        '
        'ButtonSendXCommand
        '
        Me.ButtonSendXCommand.Location = New System.Drawing.Point(288, 40)
        Me.ButtonSendXCommand.Name = "ButtonSendXCommand"
        Me.ButtonSendXCommand.Size = New System.Drawing.Size(118, 24)
        Me.ButtonSendXCommand.TabIndex = 48
        Me.ButtonSendXCommand.Text = "Send X Command"
        Me.ButtonSendXCommand.UseVisualStyleBackColor = True
        '
        'NumericUpDownSaveHead
        '
        Me.NumericUpDownSaveHead.Enabled = False
        Me.NumericUpDownSaveHead.Location = New System.Drawing.Point(275, 301)
        Me.NumericUpDownSaveHead.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDownSaveHead.Name = "NumericUpDownSaveHead"
        Me.NumericUpDownSaveHead.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownSaveHead.TabIndex = 47
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Enabled = False
        Me.Label41.Location = New System.Drawing.Point(272, 285)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(33, 13)
        Me.Label41.TabIndex = 46
        Me.Label41.Text = "Head"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(440, 230)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(87, 13)
        Me.Label40.TabIndex = 45
        Me.Label40.Text = "Last comms error"
        '
        'TextBoxLastError
        '
        Me.TextBoxLastError.Location = New System.Drawing.Point(437, 246)
        Me.TextBoxLastError.Multiline = True
        Me.TextBoxLastError.Name = "TextBoxLastError"
        Me.TextBoxLastError.Size = New System.Drawing.Size(425, 75)
        Me.TextBoxLastError.TabIndex = 44
        '
        'NumericUpDownSentI
        '
        Me.NumericUpDownSentI.DecimalPlaces = 4
        Me.NumericUpDownSentI.Location = New System.Drawing.Point(238, 337)
        Me.NumericUpDownSentI.Maximum = New Decimal(New Integer() {1215752192, 23, 0, 0})
        Me.NumericUpDownSentI.Minimum = New Decimal(New Integer() {1215752192, 23, 0, -2147483648})
        Me.NumericUpDownSentI.Name = "NumericUpDownSentI"
        Me.NumericUpDownSentI.Size = New System.Drawing.Size(68, 20)
        Me.NumericUpDownSentI.TabIndex = 43
        Me.NumericUpDownSentI.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(235, 321)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(35, 13)
        Me.Label39.TabIndex = 42
        Me.Label39.Text = "Sent I"
        '
        'NumericUpDownSentP
        '
        Me.NumericUpDownSentP.DecimalPlaces = 2
        Me.NumericUpDownSentP.Location = New System.Drawing.Point(163, 337)
        Me.NumericUpDownSentP.Maximum = New Decimal(New Integer() {1215752192, 23, 0, 0})
        Me.NumericUpDownSentP.Minimum = New Decimal(New Integer() {1215752192, 23, 0, -2147483648})
        Me.NumericUpDownSentP.Name = "NumericUpDownSentP"
        Me.NumericUpDownSentP.Size = New System.Drawing.Size(68, 20)
        Me.NumericUpDownSentP.TabIndex = 41
        Me.NumericUpDownSentP.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(160, 321)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(39, 13)
        Me.Label38.TabIndex = 40
        Me.Label38.Text = "Sent P"
        '
        'NumericUpDownPIDirection
        '
        Me.NumericUpDownPIDirection.Location = New System.Drawing.Point(114, 337)
        Me.NumericUpDownPIDirection.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDownPIDirection.Name = "NumericUpDownPIDirection"
        Me.NumericUpDownPIDirection.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownPIDirection.TabIndex = 39
        Me.NumericUpDownPIDirection.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(111, 321)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(48, 13)
        Me.Label37.TabIndex = 38
        Me.Label37.Text = "Function"
        '
        'TextBoxSaveProfileName
        '
        Me.TextBoxSaveProfileName.Enabled = False
        Me.TextBoxSaveProfileName.Location = New System.Drawing.Point(154, 301)
        Me.TextBoxSaveProfileName.MaxLength = 16
        Me.TextBoxSaveProfileName.Name = "TextBoxSaveProfileName"
        Me.TextBoxSaveProfileName.Size = New System.Drawing.Size(115, 20)
        Me.TextBoxSaveProfileName.TabIndex = 37
        Me.TextBoxSaveProfileName.Text = "Profile"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Enabled = False
        Me.Label36.Location = New System.Drawing.Point(151, 286)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 13)
        Me.Label36.TabIndex = 36
        Me.Label36.Text = "Name"
        '
        'NumericUpDownSaveProfile
        '
        Me.NumericUpDownSaveProfile.Enabled = False
        Me.NumericUpDownSaveProfile.Location = New System.Drawing.Point(116, 301)
        Me.NumericUpDownSaveProfile.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownSaveProfile.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownSaveProfile.Name = "NumericUpDownSaveProfile"
        Me.NumericUpDownSaveProfile.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownSaveProfile.TabIndex = 35
        Me.NumericUpDownSaveProfile.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Enabled = False
        Me.Label35.Location = New System.Drawing.Point(113, 285)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(36, 13)
        Me.Label35.TabIndex = 34
        Me.Label35.Text = "Profile"
        '
        'ButtonSetPandI
        '
        Me.ButtonSetPandI.Location = New System.Drawing.Point(6, 333)
        Me.ButtonSetPandI.Name = "ButtonSetPandI"
        Me.ButtonSetPandI.Size = New System.Drawing.Size(99, 24)
        Me.ButtonSetPandI.TabIndex = 33
        Me.ButtonSetPandI.Text = "+ Command"
        Me.ButtonSetPandI.UseVisualStyleBackColor = True
        '
        'ButtonSaveSetup
        '
        Me.ButtonSaveSetup.Location = New System.Drawing.Point(6, 297)
        Me.ButtonSaveSetup.Name = "ButtonSaveSetup"
        Me.ButtonSaveSetup.Size = New System.Drawing.Size(99, 24)
        Me.ButtonSaveSetup.TabIndex = 33
        Me.ButtonSaveSetup.Text = "Check Setup"
        Me.ButtonSaveSetup.UseVisualStyleBackColor = True
        '
        'ComboBoxUserIO
        '
        Me.ComboBoxUserIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxUserIO.FormattingEnabled = True
        Me.ComboBoxUserIO.Items.AddRange(New Object() {"Ready light", "Nucleate now light", "Cycle light", "Heater", "Audible"})
        Me.ComboBoxUserIO.Location = New System.Drawing.Point(357, 263)
        Me.ComboBoxUserIO.Name = "ComboBoxUserIO"
        Me.ComboBoxUserIO.Size = New System.Drawing.Size(49, 21)
        Me.ComboBoxUserIO.TabIndex = 32
        '
        'ComboBoxSegType
        '
        Me.ComboBoxSegType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSegType.FormattingEnabled = True
        Me.ComboBoxSegType.Items.AddRange(New Object() {"End", "Ramp", "Time", "Dwell", "Step", "Waiting", "GoBack"})
        Me.ComboBoxSegType.Location = New System.Drawing.Point(198, 263)
        Me.ComboBoxSegType.Name = "ComboBoxSegType"
        Me.ComboBoxSegType.Size = New System.Drawing.Size(49, 21)
        Me.ComboBoxSegType.TabIndex = 32
        '
        'NumericUpDownSetPoint
        '
        Me.NumericUpDownSetPoint.DecimalPlaces = 1
        Me.NumericUpDownSetPoint.Location = New System.Drawing.Point(305, 263)
        Me.NumericUpDownSetPoint.Maximum = New Decimal(New Integer() {-1474836480, 4, 0, 0})
        Me.NumericUpDownSetPoint.Minimum = New Decimal(New Integer() {-1863462912, 46, 0, -2147483648})
        Me.NumericUpDownSetPoint.Name = "NumericUpDownSetPoint"
        Me.NumericUpDownSetPoint.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDownSetPoint.TabIndex = 31
        Me.NumericUpDownSetPoint.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownParam
        '
        Me.NumericUpDownParam.DecimalPlaces = 1
        Me.NumericUpDownParam.Location = New System.Drawing.Point(253, 263)
        Me.NumericUpDownParam.Maximum = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.NumericUpDownParam.Minimum = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.NumericUpDownParam.Name = "NumericUpDownParam"
        Me.NumericUpDownParam.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDownParam.TabIndex = 31
        Me.NumericUpDownParam.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(302, 247)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(36, 13)
        Me.Label33.TabIndex = 30
        Me.Label33.Text = "Set Pt"
        '
        'NumericUpDownSegNo
        '
        Me.NumericUpDownSegNo.Location = New System.Drawing.Point(154, 264)
        Me.NumericUpDownSegNo.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NumericUpDownSegNo.Name = "NumericUpDownSegNo"
        Me.NumericUpDownSegNo.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownSegNo.TabIndex = 31
        Me.NumericUpDownSegNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(354, 248)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(43, 13)
        Me.Label34.TabIndex = 30
        Me.Label34.Text = "User IO"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(250, 247)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(36, 13)
        Me.Label32.TabIndex = 30
        Me.Label32.Text = "param"
        '
        'Type
        '
        Me.Type.AutoSize = True
        Me.Type.Location = New System.Drawing.Point(195, 248)
        Me.Type.Name = "Type"
        Me.Type.Size = New System.Drawing.Size(31, 13)
        Me.Type.TabIndex = 30
        Me.Type.Text = "Type"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(151, 248)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(41, 13)
        Me.Label31.TabIndex = 30
        Me.Label31.Text = "Seg no"
        '
        'NumericUpDownSegProfile
        '
        Me.NumericUpDownSegProfile.Enabled = False
        Me.NumericUpDownSegProfile.Location = New System.Drawing.Point(116, 264)
        Me.NumericUpDownSegProfile.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NumericUpDownSegProfile.Name = "NumericUpDownSegProfile"
        Me.NumericUpDownSegProfile.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownSegProfile.TabIndex = 31
        Me.NumericUpDownSegProfile.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(113, 248)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(36, 13)
        Me.Label30.TabIndex = 30
        Me.Label30.Text = "Profile"
        '
        'ButtonSetSegment
        '
        Me.ButtonSetSegment.Location = New System.Drawing.Point(6, 252)
        Me.ButtonSetSegment.Name = "ButtonSetSegment"
        Me.ButtonSetSegment.Size = New System.Drawing.Size(99, 20)
        Me.ButtonSetSegment.TabIndex = 29
        Me.ButtonSetSegment.Text = "Set Segment"
        Me.ButtonSetSegment.UseVisualStyleBackColor = True
        '
        'TextBoxIDText
        '
        Me.TextBoxIDText.Location = New System.Drawing.Point(171, 223)
        Me.TextBoxIDText.MaxLength = 19
        Me.TextBoxIDText.Name = "TextBoxIDText"
        Me.TextBoxIDText.Size = New System.Drawing.Size(115, 20)
        Me.TextBoxIDText.TabIndex = 28
        Me.TextBoxIDText.Text = "Identification Text"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(168, 208)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(42, 13)
        Me.Label29.TabIndex = 27
        Me.Label29.Text = "ID Text"
        '
        'NumericUpDownHead
        '
        Me.NumericUpDownHead.Location = New System.Drawing.Point(120, 223)
        Me.NumericUpDownHead.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NumericUpDownHead.Name = "NumericUpDownHead"
        Me.NumericUpDownHead.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownHead.TabIndex = 26
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(117, 207)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(33, 13)
        Me.Label28.TabIndex = 25
        Me.Label28.Text = "Head"
        '
        'ButtonSetHardware
        '
        Me.ButtonSetHardware.Location = New System.Drawing.Point(6, 209)
        Me.ButtonSetHardware.Name = "ButtonSetHardware"
        Me.ButtonSetHardware.Size = New System.Drawing.Size(99, 20)
        Me.ButtonSetHardware.TabIndex = 24
        Me.ButtonSetHardware.Text = "Set Hardware"
        Me.ButtonSetHardware.UseVisualStyleBackColor = True
        '
        'NumericUpDownSN
        '
        Me.NumericUpDownSN.Location = New System.Drawing.Point(235, 182)
        Me.NumericUpDownSN.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDownSN.Name = "NumericUpDownSN"
        Me.NumericUpDownSN.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownSN.TabIndex = 23
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(347, 168)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(35, 13)
        Me.Label44.TabIndex = 22
        Me.Label44.Text = "Offset"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(277, 168)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(34, 13)
        Me.Label43.TabIndex = 22
        Me.Label43.Text = "Slope"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(233, 168)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(22, 13)
        Me.Label27.TabIndex = 22
        Me.Label27.Text = "SN"
        '
        'NumericUpDownWeek
        '
        Me.NumericUpDownWeek.Location = New System.Drawing.Point(197, 182)
        Me.NumericUpDownWeek.Maximum = New Decimal(New Integer() {53, 0, 0, 0})
        Me.NumericUpDownWeek.Name = "NumericUpDownWeek"
        Me.NumericUpDownWeek.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownWeek.TabIndex = 21
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(195, 168)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(36, 13)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "Week"
        '
        'NumericUpDownYear
        '
        Me.NumericUpDownYear.Location = New System.Drawing.Point(159, 182)
        Me.NumericUpDownYear.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDownYear.Name = "NumericUpDownYear"
        Me.NumericUpDownYear.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownYear.TabIndex = 19
        Me.NumericUpDownYear.Value = New Decimal(New Integer() {23, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(157, 168)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(29, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "Year"
        '
        'TextBoxName
        '
        Me.TextBoxName.Location = New System.Drawing.Point(116, 181)
        Me.TextBoxName.MaxLength = 2
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxName.TabIndex = 17
        Me.TextBoxName.Text = "CZ"
        '
        'ButtonSetData
        '
        Me.ButtonSetData.Location = New System.Drawing.Point(5, 168)
        Me.ButtonSetData.Name = "ButtonSetData"
        Me.ButtonSetData.Size = New System.Drawing.Size(99, 20)
        Me.ButtonSetData.TabIndex = 16
        Me.ButtonSetData.Text = "Set SN and Cal"
        Me.ButtonSetData.UseVisualStyleBackColor = True
        '
        'NumericUpDownState
        '
        Me.NumericUpDownState.Location = New System.Drawing.Point(116, 111)
        Me.NumericUpDownState.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDownState.Name = "NumericUpDownState"
        Me.NumericUpDownState.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownState.TabIndex = 15
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(116, 168)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(36, 13)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "Model"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(546, 324)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(37, 13)
        Me.Label64.TabIndex = 14
        Me.Label64.Text = "Param"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(113, 97)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(32, 13)
        Me.Label23.TabIndex = 14
        Me.Label23.Text = "State"
        '
        'ButtonSetState
        '
        Me.ButtonSetState.Location = New System.Drawing.Point(6, 107)
        Me.ButtonSetState.Name = "ButtonSetState"
        Me.ButtonSetState.Size = New System.Drawing.Size(99, 20)
        Me.ButtonSetState.TabIndex = 13
        Me.ButtonSetState.Text = "Set State"
        Me.ButtonSetState.UseVisualStyleBackColor = True
        '
        'TextBoxProfileName
        '
        Me.TextBoxProfileName.Location = New System.Drawing.Point(221, 76)
        Me.TextBoxProfileName.MaxLength = 16
        Me.TextBoxProfileName.Name = "TextBoxProfileName"
        Me.TextBoxProfileName.Size = New System.Drawing.Size(115, 20)
        Me.TextBoxProfileName.TabIndex = 12
        Me.TextBoxProfileName.Text = "Profile"
        '
        'NumericUpDownProfile
        '
        Me.NumericUpDownProfile.Location = New System.Drawing.Point(167, 77)
        Me.NumericUpDownProfile.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownProfile.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownProfile.Name = "NumericUpDownProfile"
        Me.NumericUpDownProfile.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownProfile.TabIndex = 11
        Me.NumericUpDownProfile.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownDirection
        '
        Me.NumericUpDownDirection.Location = New System.Drawing.Point(116, 77)
        Me.NumericUpDownDirection.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownDirection.Name = "NumericUpDownDirection"
        Me.NumericUpDownDirection.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownDirection.TabIndex = 10
        '
        'ButtonCopyProfile
        '
        Me.ButtonCopyProfile.Location = New System.Drawing.Point(6, 73)
        Me.ButtonCopyProfile.Name = "ButtonCopyProfile"
        Me.ButtonCopyProfile.Size = New System.Drawing.Size(99, 24)
        Me.ButtonCopyProfile.TabIndex = 9
        Me.ButtonCopyProfile.Text = "Copy Profile"
        Me.ButtonCopyProfile.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(440, 127)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(89, 13)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Received (ASCII)"
        '
        'TextBoxResponseDec
        '
        Me.TextBoxResponseDec.Location = New System.Drawing.Point(437, 143)
        Me.TextBoxResponseDec.Multiline = True
        Me.TextBoxResponseDec.Name = "TextBoxResponseDec"
        Me.TextBoxResponseDec.Size = New System.Drawing.Size(425, 80)
        Me.TextBoxResponseDec.TabIndex = 7
        '
        'LabelProfileName
        '
        Me.LabelProfileName.AutoSize = True
        Me.LabelProfileName.Location = New System.Drawing.Point(218, 61)
        Me.LabelProfileName.Name = "LabelProfileName"
        Me.LabelProfileName.Size = New System.Drawing.Size(35, 13)
        Me.LabelProfileName.TabIndex = 6
        Me.LabelProfileName.Text = "Name"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(164, 61)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(36, 13)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Profile"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(113, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(49, 13)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Direction"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(440, 25)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(81, 13)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Received (Hex)"
        '
        'ButtonCloseCommPort
        '
        Me.ButtonCloseCommPort.Enabled = False
        Me.ButtonCloseCommPort.Location = New System.Drawing.Point(110, 6)
        Me.ButtonCloseCommPort.Name = "ButtonCloseCommPort"
        Me.ButtonCloseCommPort.Size = New System.Drawing.Size(98, 24)
        Me.ButtonCloseCommPort.TabIndex = 5
        Me.ButtonCloseCommPort.Text = "close comm port"
        Me.ButtonCloseCommPort.UseVisualStyleBackColor = True
        '
        'ButtonOpenCommPort
        '
        Me.ButtonOpenCommPort.Location = New System.Drawing.Point(6, 6)
        Me.ButtonOpenCommPort.Name = "ButtonOpenCommPort"
        Me.ButtonOpenCommPort.Size = New System.Drawing.Size(98, 24)
        Me.ButtonOpenCommPort.TabIndex = 4
        Me.ButtonOpenCommPort.Text = "open comm port"
        Me.ButtonOpenCommPort.UseVisualStyleBackColor = True
        '
        'TextBoxCommand
        '
        Me.TextBoxCommand.Location = New System.Drawing.Point(111, 40)
        Me.TextBoxCommand.Name = "TextBoxCommand"
        Me.TextBoxCommand.Size = New System.Drawing.Size(171, 20)
        Me.TextBoxCommand.TabIndex = 3
        Me.TextBoxCommand.Text = "X"
        '
        'ButtonSendCommamd
        '
        Me.ButtonSendCommamd.Location = New System.Drawing.Point(6, 38)
        Me.ButtonSendCommamd.Name = "ButtonSendCommamd"
        Me.ButtonSendCommamd.Size = New System.Drawing.Size(99, 24)
        Me.ButtonSendCommamd.TabIndex = 2
        Me.ButtonSendCommamd.Text = "Send Command"
        Me.ButtonSendCommamd.UseVisualStyleBackColor = True
        '
        'TextBoxResponseHex
        '
        Me.TextBoxResponseHex.Location = New System.Drawing.Point(437, 41)
        Me.TextBoxResponseHex.Multiline = True
        Me.TextBoxResponseHex.Name = "TextBoxResponseHex"
        Me.TextBoxResponseHex.Size = New System.Drawing.Size(425, 80)
        Me.TextBoxResponseHex.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ButtonUpdateNames)
        Me.TabPage1.Controls.Add(Me.Label49)
        Me.TabPage1.Controls.Add(Me.Label42)
        Me.TabPage1.Controls.Add(Me.ComboBoxMeterProfileToRun)
        Me.TabPage1.Controls.Add(Me.ButtonMeterSetProfile)
        Me.TabPage1.Controls.Add(Me.ComboBoxMeterState)
        Me.TabPage1.Controls.Add(Me.ButtonMeterSetState)
        Me.TabPage1.Controls.Add(Me.ButtonClear)
        Me.TabPage1.Controls.Add(Me.CheckBoxMeterContinuously)
        Me.TabPage1.Controls.Add(Me.DataGridViewMeter)
        Me.TabPage1.Controls.Add(Me.ButtonSaveAsCSV)
        Me.TabPage1.Controls.Add(Me.ButtonMeter)
        Me.TabPage1.Controls.Add(Me.ProfileGraphControlFendelia)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(867, 363)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Fendelia Meter"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ButtonUpdateNames
        '
        Me.ButtonUpdateNames.Location = New System.Drawing.Point(348, 64)
        Me.ButtonUpdateNames.Name = "ButtonUpdateNames"
        Me.ButtonUpdateNames.Size = New System.Drawing.Size(67, 22)
        Me.ButtonUpdateNames.TabIndex = 14
        Me.ButtonUpdateNames.Text = "Update Names"
        Me.ButtonUpdateNames.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(343, 43)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(81, 13)
        Me.Label49.TabIndex = 13
        Me.Label49.Text = "Profile selection"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(344, 140)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(76, 13)
        Me.Label42.TabIndex = 13
        Me.Label42.Text = "Start/Stop unit"
        '
        'ComboBoxMeterProfileToRun
        '
        Me.ComboBoxMeterProfileToRun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMeterProfileToRun.FormattingEnabled = True
        Me.ComboBoxMeterProfileToRun.Items.AddRange(New Object() {"Profile 1", "Profile 2", "Profile 3", "Profile 4", "Profile 5", "Profile 6", "Profile 7", "Profile 8", "Profile 9", "Profile 10"})
        Me.ComboBoxMeterProfileToRun.Location = New System.Drawing.Point(349, 85)
        Me.ComboBoxMeterProfileToRun.Name = "ComboBoxMeterProfileToRun"
        Me.ComboBoxMeterProfileToRun.Size = New System.Drawing.Size(65, 21)
        Me.ComboBoxMeterProfileToRun.TabIndex = 12
        '
        'ButtonMeterSetProfile
        '
        Me.ButtonMeterSetProfile.Location = New System.Drawing.Point(348, 110)
        Me.ButtonMeterSetProfile.Name = "ButtonMeterSetProfile"
        Me.ButtonMeterSetProfile.Size = New System.Drawing.Size(66, 21)
        Me.ButtonMeterSetProfile.TabIndex = 11
        Me.ButtonMeterSetProfile.Text = "Set Profile"
        Me.ButtonMeterSetProfile.UseVisualStyleBackColor = True
        '
        'ComboBoxMeterState
        '
        Me.ComboBoxMeterState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMeterState.FormattingEnabled = True
        Me.ComboBoxMeterState.Items.AddRange(New Object() {"RUNNING", "STOPPED", "PAUSED", "CONTINUE", "DIAGNOSTICS", "READY", "INITIALISING"})
        Me.ComboBoxMeterState.Location = New System.Drawing.Point(347, 158)
        Me.ComboBoxMeterState.Name = "ComboBoxMeterState"
        Me.ComboBoxMeterState.Size = New System.Drawing.Size(68, 21)
        Me.ComboBoxMeterState.TabIndex = 10
        '
        'ButtonMeterSetState
        '
        Me.ButtonMeterSetState.Location = New System.Drawing.Point(347, 185)
        Me.ButtonMeterSetState.Name = "ButtonMeterSetState"
        Me.ButtonMeterSetState.Size = New System.Drawing.Size(68, 24)
        Me.ButtonMeterSetState.TabIndex = 9
        Me.ButtonMeterSetState.Text = "Set State"
        Me.ButtonMeterSetState.UseVisualStyleBackColor = True
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(346, 6)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(68, 24)
        Me.ButtonClear.TabIndex = 8
        Me.ButtonClear.Text = "Clear"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'CheckBoxMeterContinuously
        '
        Me.CheckBoxMeterContinuously.AutoSize = True
        Me.CheckBoxMeterContinuously.Location = New System.Drawing.Point(130, 11)
        Me.CheckBoxMeterContinuously.Name = "CheckBoxMeterContinuously"
        Me.CheckBoxMeterContinuously.Size = New System.Drawing.Size(136, 17)
        Me.CheckBoxMeterContinuously.TabIndex = 6
        Me.CheckBoxMeterContinuously.Text = "Meter Continuously (1s)"
        Me.CheckBoxMeterContinuously.UseVisualStyleBackColor = True
        '
        'DataGridViewMeter
        '
        Me.DataGridViewMeter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMeter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Time, Me.SetPoint, Me.MeasuredTemp, Me.CurrentSeg, Me.Ready, Me.Nucleate, Me.Cycle, Me.Heater, Me.Alarm, Me.FPSC, Me.HeaterPower, Me.CoolingPower, Me.State, Me.Profile, Me.Segment, Me.ProfileTime, Me.SegmentTime})
        Me.DataGridViewMeter.Location = New System.Drawing.Point(6, 36)
        Me.DataGridViewMeter.Name = "DataGridViewMeter"
        Me.DataGridViewMeter.Size = New System.Drawing.Size(334, 321)
        Me.DataGridViewMeter.TabIndex = 4
        '
        'Time
        '
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.ReadOnly = True
        Me.Time.Width = 60
        '
        'SetPoint
        '
        Me.SetPoint.HeaderText = "Set Pt"
        Me.SetPoint.Name = "SetPoint"
        Me.SetPoint.ReadOnly = True
        Me.SetPoint.Width = 60
        '
        'MeasuredTemp
        '
        Me.MeasuredTemp.HeaderText = "Meas tp"
        Me.MeasuredTemp.Name = "MeasuredTemp"
        Me.MeasuredTemp.ReadOnly = True
        Me.MeasuredTemp.Width = 70
        '
        'CurrentSeg
        '
        Me.CurrentSeg.HeaderText = "Seg Type"
        Me.CurrentSeg.Name = "CurrentSeg"
        Me.CurrentSeg.ReadOnly = True
        Me.CurrentSeg.Width = 40
        '
        'Ready
        '
        Me.Ready.HeaderText = "R"
        Me.Ready.Name = "Ready"
        Me.Ready.ReadOnly = True
        Me.Ready.Width = 20
        '
        'Nucleate
        '
        Me.Nucleate.HeaderText = "N"
        Me.Nucleate.Name = "Nucleate"
        Me.Nucleate.ReadOnly = True
        Me.Nucleate.Width = 20
        '
        'Cycle
        '
        Me.Cycle.HeaderText = "C"
        Me.Cycle.Name = "Cycle"
        Me.Cycle.ReadOnly = True
        Me.Cycle.Width = 20
        '
        'Heater
        '
        Me.Heater.HeaderText = "H"
        Me.Heater.Name = "Heater"
        Me.Heater.ReadOnly = True
        Me.Heater.Width = 20
        '
        'Alarm
        '
        Me.Alarm.HeaderText = "A"
        Me.Alarm.Name = "Alarm"
        Me.Alarm.ReadOnly = True
        Me.Alarm.Width = 20
        '
        'FPSC
        '
        Me.FPSC.HeaderText = "FPSC"
        Me.FPSC.Name = "FPSC"
        Me.FPSC.Width = 40
        '
        'HeaterPower
        '
        Me.HeaterPower.HeaderText = "H Pwr"
        Me.HeaterPower.Name = "HeaterPower"
        Me.HeaterPower.Width = 40
        '
        'CoolingPower
        '
        Me.CoolingPower.HeaderText = "C Pwr"
        Me.CoolingPower.Name = "CoolingPower"
        Me.CoolingPower.Width = 40
        '
        'State
        '
        Me.State.HeaderText = "State"
        Me.State.Name = "State"
        Me.State.Width = 40
        '
        'Profile
        '
        Me.Profile.HeaderText = "Profile"
        Me.Profile.Name = "Profile"
        Me.Profile.Width = 40
        '
        'Segment
        '
        Me.Segment.HeaderText = "Segment"
        Me.Segment.Name = "Segment"
        Me.Segment.Width = 40
        '
        'ProfileTime
        '
        Me.ProfileTime.HeaderText = "ProfileTime"
        Me.ProfileTime.Name = "ProfileTime"
        Me.ProfileTime.Width = 40
        '
        'SegmentTime
        '
        Me.SegmentTime.HeaderText = "SegmentTime"
        Me.SegmentTime.Name = "SegmentTime"
        Me.SegmentTime.ReadOnly = True
        '
        'ButtonSaveAsCSV
        '
        Me.ButtonSaveAsCSV.Location = New System.Drawing.Point(272, 6)
        Me.ButtonSaveAsCSV.Name = "ButtonSaveAsCSV"
        Me.ButtonSaveAsCSV.Size = New System.Drawing.Size(68, 24)
        Me.ButtonSaveAsCSV.TabIndex = 3
        Me.ButtonSaveAsCSV.Text = "Save CSV"
        Me.ButtonSaveAsCSV.UseVisualStyleBackColor = True
        '
        'ButtonMeter
        '
        Me.ButtonMeter.Location = New System.Drawing.Point(6, 6)
        Me.ButtonMeter.Name = "ButtonMeter"
        Me.ButtonMeter.Size = New System.Drawing.Size(99, 24)
        Me.ButtonMeter.TabIndex = 3
        Me.ButtonMeter.Text = "Meter once"
        Me.ButtonMeter.UseVisualStyleBackColor = True
        '
        'ProfileGraphControlFendelia
        '
        Me.ProfileGraphControlFendelia.Location = New System.Drawing.Point(427, 11)
        Me.ProfileGraphControlFendelia.Name = "ProfileGraphControlFendelia"
        Me.ProfileGraphControlFendelia.ShowCurrentData = True
        Me.ProfileGraphControlFendelia.ShowFullProfile = True
        Me.ProfileGraphControlFendelia.ShowLastMinute = False
        Me.ProfileGraphControlFendelia.ShowRunTimeData = True
        Me.ProfileGraphControlFendelia.Size = New System.Drawing.Size(434, 345)
        Me.ProfileGraphControlFendelia.TabIndex = 7
        Me.ProfileGraphControlFendelia.TimerRequired = False
        '
        'FendeliaRanges
        '
        Me.FendeliaRanges.Controls.Add(Me.NumericUpDownMaxRateHeadHeating)
        Me.FendeliaRanges.Controls.Add(Me.Label62)
        Me.FendeliaRanges.Controls.Add(Me.ButtonCopyToClipHeads)
        Me.FendeliaRanges.Controls.Add(Me.ButtonCopyToClipRanges)
        Me.FendeliaRanges.Controls.Add(Me.ButtonSetHead)
        Me.FendeliaRanges.Controls.Add(Me.Label59)
        Me.FendeliaRanges.Controls.Add(Me.Label58)
        Me.FendeliaRanges.Controls.Add(Me.DataGridViewRangeHeads)
        Me.FendeliaRanges.Controls.Add(Me.ButtonGetAllHead)
        Me.FendeliaRanges.Controls.Add(Me.DataGridViewHeads)
        Me.FendeliaRanges.Controls.Add(Me.NumericUpDownMaxRateHeadCooling)
        Me.FendeliaRanges.Controls.Add(Me.Label57)
        Me.FendeliaRanges.Controls.Add(Me.NumericUpDownMaxTempHead)
        Me.FendeliaRanges.Controls.Add(Me.Label56)
        Me.FendeliaRanges.Controls.Add(Me.NumericUpDownMinTempHead)
        Me.FendeliaRanges.Controls.Add(Me.Label55)
        Me.FendeliaRanges.Controls.Add(Me.RichTextBoxCHead)
        Me.FendeliaRanges.Controls.Add(Me.Label54)
        Me.FendeliaRanges.Controls.Add(Me.RichTextBoxXHead)
        Me.FendeliaRanges.Controls.Add(Me.Label53)
        Me.FendeliaRanges.Controls.Add(Me.RichTextBoxX2Head)
        Me.FendeliaRanges.Controls.Add(Me.Label50)
        Me.FendeliaRanges.Controls.Add(Me.NumericUpDownRangeVersion)
        Me.FendeliaRanges.Controls.Add(Me.Label52)
        Me.FendeliaRanges.Controls.Add(Me.NumericUpDownRangeHead)
        Me.FendeliaRanges.Controls.Add(Me.Label51)
        Me.FendeliaRanges.Controls.Add(Me.ButtonGetHead)
        Me.FendeliaRanges.Location = New System.Drawing.Point(4, 22)
        Me.FendeliaRanges.Name = "FendeliaRanges"
        Me.FendeliaRanges.Size = New System.Drawing.Size(867, 363)
        Me.FendeliaRanges.TabIndex = 3
        Me.FendeliaRanges.Text = "Fendelia Ranges"
        Me.FendeliaRanges.UseVisualStyleBackColor = True
        '
        'NumericUpDownMaxRateHeadHeating
        '
        Me.NumericUpDownMaxRateHeadHeating.DecimalPlaces = 2
        Me.NumericUpDownMaxRateHeadHeating.Location = New System.Drawing.Point(633, 27)
        Me.NumericUpDownMaxRateHeadHeating.Maximum = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.NumericUpDownMaxRateHeadHeating.Minimum = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.NumericUpDownMaxRateHeadHeating.Name = "NumericUpDownMaxRateHeadHeating"
        Me.NumericUpDownMaxRateHeadHeating.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDownMaxRateHeadHeating.TabIndex = 90
        Me.NumericUpDownMaxRateHeadHeating.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(630, 14)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(93, 13)
        Me.Label62.TabIndex = 89
        Me.Label62.Text = "Max Rate Heating"
        '
        'ButtonCopyToClipHeads
        '
        Me.ButtonCopyToClipHeads.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCopyToClipHeads.Location = New System.Drawing.Point(334, 69)
        Me.ButtonCopyToClipHeads.Name = "ButtonCopyToClipHeads"
        Me.ButtonCopyToClipHeads.Size = New System.Drawing.Size(100, 23)
        Me.ButtonCopyToClipHeads.TabIndex = 88
        Me.ButtonCopyToClipHeads.Text = "Copy to clipboard"
        Me.ButtonCopyToClipHeads.UseVisualStyleBackColor = True
        '
        'ButtonCopyToClipRanges
        '
        Me.ButtonCopyToClipRanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCopyToClipRanges.Location = New System.Drawing.Point(757, 69)
        Me.ButtonCopyToClipRanges.Name = "ButtonCopyToClipRanges"
        Me.ButtonCopyToClipRanges.Size = New System.Drawing.Size(100, 23)
        Me.ButtonCopyToClipRanges.TabIndex = 87
        Me.ButtonCopyToClipRanges.Text = "Copy to clipboard"
        Me.ButtonCopyToClipRanges.UseVisualStyleBackColor = True
        '
        'ButtonSetHead
        '
        Me.ButtonSetHead.Location = New System.Drawing.Point(22, 27)
        Me.ButtonSetHead.Name = "ButtonSetHead"
        Me.ButtonSetHead.Size = New System.Drawing.Size(99, 20)
        Me.ButtonSetHead.TabIndex = 85
        Me.ButtonSetHead.Text = "Set Head"
        Me.ButtonSetHead.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(449, 79)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(64, 13)
        Me.Label59.TabIndex = 84
        Me.Label59.Text = "Range.XML"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(17, 79)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(35, 13)
        Me.Label58.TabIndex = 84
        Me.Label58.Text = "CRFT"
        '
        'DataGridViewRangeHeads
        '
        Me.DataGridViewRangeHeads.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRangeHeads.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.HdrText, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumnMaxRateCooling, Me.MinRateCooling, Me.MaxRateHeating, Me.MinRateHeating})
        Me.DataGridViewRangeHeads.Location = New System.Drawing.Point(443, 95)
        Me.DataGridViewRangeHeads.Name = "DataGridViewRangeHeads"
        Me.DataGridViewRangeHeads.Size = New System.Drawing.Size(414, 254)
        Me.DataGridViewRangeHeads.TabIndex = 83
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Hd"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 25
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Ver"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 25
        '
        'HdrText
        '
        Me.HdrText.HeaderText = "Text"
        Me.HdrText.Name = "HdrText"
        Me.HdrText.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "X2"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 50
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "X"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 50
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "C"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "MinTemp"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 50
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "MaxTemp"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewTextBoxColumnMaxRateCooling
        '
        Me.DataGridViewTextBoxColumnMaxRateCooling.HeaderText = "MaxRateCooling"
        Me.DataGridViewTextBoxColumnMaxRateCooling.Name = "DataGridViewTextBoxColumnMaxRateCooling"
        Me.DataGridViewTextBoxColumnMaxRateCooling.ReadOnly = True
        Me.DataGridViewTextBoxColumnMaxRateCooling.Width = 50
        '
        'MinRateCooling
        '
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MinRateCooling.DefaultCellStyle = DataGridViewCellStyle11
        Me.MinRateCooling.HeaderText = "MinRateCooling"
        Me.MinRateCooling.Name = "MinRateCooling"
        '
        'MaxRateHeating
        '
        Me.MaxRateHeating.HeaderText = "MaxRateHeating"
        Me.MaxRateHeating.Name = "MaxRateHeating"
        '
        'MinRateHeating
        '
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MinRateHeating.DefaultCellStyle = DataGridViewCellStyle12
        Me.MinRateHeating.HeaderText = "MinRateHeating"
        Me.MinRateHeating.Name = "MinRateHeating"
        '
        'ButtonGetAllHead
        '
        Me.ButtonGetAllHead.Location = New System.Drawing.Point(22, 53)
        Me.ButtonGetAllHead.Name = "ButtonGetAllHead"
        Me.ButtonGetAllHead.Size = New System.Drawing.Size(99, 20)
        Me.ButtonGetAllHead.TabIndex = 82
        Me.ButtonGetAllHead.Text = "Get All Heads"
        Me.ButtonGetAllHead.UseVisualStyleBackColor = True
        '
        'DataGridViewHeads
        '
        Me.DataGridViewHeads.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewHeads.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Head, Me.Version, Me.X2, Me.X, Me.C, Me.MinTemp, Me.MaxTemp, Me.MaxRateCool, Me.MaxRateHeat})
        Me.DataGridViewHeads.Location = New System.Drawing.Point(20, 95)
        Me.DataGridViewHeads.Name = "DataGridViewHeads"
        Me.DataGridViewHeads.Size = New System.Drawing.Size(414, 254)
        Me.DataGridViewHeads.TabIndex = 81
        '
        'Head
        '
        Me.Head.HeaderText = "Hd"
        Me.Head.Name = "Head"
        Me.Head.ReadOnly = True
        Me.Head.Width = 25
        '
        'Version
        '
        Me.Version.HeaderText = "Ver"
        Me.Version.Name = "Version"
        Me.Version.ReadOnly = True
        Me.Version.Width = 25
        '
        'X2
        '
        Me.X2.HeaderText = "X2"
        Me.X2.Name = "X2"
        Me.X2.ReadOnly = True
        Me.X2.Width = 50
        '
        'X
        '
        Me.X.HeaderText = "X"
        Me.X.Name = "X"
        Me.X.ReadOnly = True
        Me.X.Width = 50
        '
        'C
        '
        Me.C.HeaderText = "C"
        Me.C.Name = "C"
        Me.C.ReadOnly = True
        Me.C.Width = 50
        '
        'MinTemp
        '
        Me.MinTemp.HeaderText = "MinTemp"
        Me.MinTemp.Name = "MinTemp"
        Me.MinTemp.ReadOnly = True
        Me.MinTemp.Width = 50
        '
        'MaxTemp
        '
        Me.MaxTemp.HeaderText = "MaxTemp"
        Me.MaxTemp.Name = "MaxTemp"
        Me.MaxTemp.ReadOnly = True
        Me.MaxTemp.Width = 50
        '
        'MaxRateCool
        '
        Me.MaxRateCool.HeaderText = "MaxRateCool"
        Me.MaxRateCool.Name = "MaxRateCool"
        Me.MaxRateCool.ReadOnly = True
        Me.MaxRateCool.Width = 50
        '
        'MaxRateHeat
        '
        Me.MaxRateHeat.HeaderText = "MaxRateHeat"
        Me.MaxRateHeat.Name = "MaxRateHeat"
        Me.MaxRateHeat.ReadOnly = True
        Me.MaxRateHeat.Width = 50
        '
        'NumericUpDownMaxRateHeadCooling
        '
        Me.NumericUpDownMaxRateHeadCooling.DecimalPlaces = 2
        Me.NumericUpDownMaxRateHeadCooling.Location = New System.Drawing.Point(539, 27)
        Me.NumericUpDownMaxRateHeadCooling.Maximum = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.NumericUpDownMaxRateHeadCooling.Minimum = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.NumericUpDownMaxRateHeadCooling.Name = "NumericUpDownMaxRateHeadCooling"
        Me.NumericUpDownMaxRateHeadCooling.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDownMaxRateHeadCooling.TabIndex = 80
        Me.NumericUpDownMaxRateHeadCooling.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(536, 14)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(91, 13)
        Me.Label57.TabIndex = 79
        Me.Label57.Text = "Max Rate Cooling"
        '
        'NumericUpDownMaxTempHead
        '
        Me.NumericUpDownMaxTempHead.DecimalPlaces = 2
        Me.NumericUpDownMaxTempHead.Location = New System.Drawing.Point(476, 27)
        Me.NumericUpDownMaxTempHead.Maximum = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.NumericUpDownMaxTempHead.Minimum = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.NumericUpDownMaxTempHead.Name = "NumericUpDownMaxTempHead"
        Me.NumericUpDownMaxTempHead.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDownMaxTempHead.TabIndex = 78
        Me.NumericUpDownMaxTempHead.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(473, 15)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(57, 13)
        Me.Label56.TabIndex = 77
        Me.Label56.Text = "Max Temp"
        '
        'NumericUpDownMinTempHead
        '
        Me.NumericUpDownMinTempHead.DecimalPlaces = 2
        Me.NumericUpDownMinTempHead.Location = New System.Drawing.Point(413, 27)
        Me.NumericUpDownMinTempHead.Maximum = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.NumericUpDownMinTempHead.Minimum = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.NumericUpDownMinTempHead.Name = "NumericUpDownMinTempHead"
        Me.NumericUpDownMinTempHead.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDownMinTempHead.TabIndex = 76
        Me.NumericUpDownMinTempHead.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(410, 13)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(54, 13)
        Me.Label55.TabIndex = 75
        Me.Label55.Text = "Min Temp"
        '
        'RichTextBoxCHead
        '
        Me.RichTextBoxCHead.Location = New System.Drawing.Point(346, 30)
        Me.RichTextBoxCHead.Name = "RichTextBoxCHead"
        Me.RichTextBoxCHead.Size = New System.Drawing.Size(61, 19)
        Me.RichTextBoxCHead.TabIndex = 74
        Me.RichTextBoxCHead.Text = "1.0"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(348, 17)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(14, 13)
        Me.Label54.TabIndex = 73
        Me.Label54.Text = "C"
        '
        'RichTextBoxXHead
        '
        Me.RichTextBoxXHead.Location = New System.Drawing.Point(279, 30)
        Me.RichTextBoxXHead.Name = "RichTextBoxXHead"
        Me.RichTextBoxXHead.Size = New System.Drawing.Size(61, 19)
        Me.RichTextBoxXHead.TabIndex = 72
        Me.RichTextBoxXHead.Text = "1.0"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(281, 17)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(14, 13)
        Me.Label53.TabIndex = 71
        Me.Label53.Text = "X"
        '
        'RichTextBoxX2Head
        '
        Me.RichTextBoxX2Head.Location = New System.Drawing.Point(212, 30)
        Me.RichTextBoxX2Head.Name = "RichTextBoxX2Head"
        Me.RichTextBoxX2Head.Size = New System.Drawing.Size(61, 19)
        Me.RichTextBoxX2Head.TabIndex = 70
        Me.RichTextBoxX2Head.Text = "1.0"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(214, 17)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(26, 13)
        Me.Label50.TabIndex = 69
        Me.Label50.Text = "X^2"
        '
        'NumericUpDownRangeVersion
        '
        Me.NumericUpDownRangeVersion.Location = New System.Drawing.Point(167, 29)
        Me.NumericUpDownRangeVersion.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDownRangeVersion.Name = "NumericUpDownRangeVersion"
        Me.NumericUpDownRangeVersion.Size = New System.Drawing.Size(39, 20)
        Me.NumericUpDownRangeVersion.TabIndex = 68
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(164, 13)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(42, 13)
        Me.Label52.TabIndex = 67
        Me.Label52.Text = "Version"
        '
        'NumericUpDownRangeHead
        '
        Me.NumericUpDownRangeHead.Location = New System.Drawing.Point(128, 29)
        Me.NumericUpDownRangeHead.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NumericUpDownRangeHead.Name = "NumericUpDownRangeHead"
        Me.NumericUpDownRangeHead.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownRangeHead.TabIndex = 64
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(127, 13)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(33, 13)
        Me.Label51.TabIndex = 63
        Me.Label51.Text = "Head"
        '
        'ButtonGetHead
        '
        Me.ButtonGetHead.Location = New System.Drawing.Point(22, 7)
        Me.ButtonGetHead.Name = "ButtonGetHead"
        Me.ButtonGetHead.Size = New System.Drawing.Size(99, 20)
        Me.ButtonGetHead.TabIndex = 57
        Me.ButtonGetHead.Text = "Get Head"
        Me.ButtonGetHead.UseVisualStyleBackColor = True
        '
        'UC_Diagnostics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TabControlCtrlType)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox22)
        Me.Controls.Add(Me.GB_Status)
        Me.Name = "UC_Diagnostics"
        Me.Size = New System.Drawing.Size(889, 629)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GB_Status.ResumeLayout(False)
        Me.GB_Status.PerformLayout()
        Me.TabControlCtrlType.ResumeLayout(False)
        Me.TabPageEurotherm.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCRFT.ResumeLayout(False)
        Me.TabPageCRFT.PerformLayout()
        Me.TabPageFendelia.ResumeLayout(False)
        Me.TabPageFendelia.PerformLayout()
        CType(Me.NumericUpDownSentD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMiscCmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownProfileHead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownProfileNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSaveHead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSentI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSentP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownPIDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSaveProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSetPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownParam, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSegNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSegProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDirection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.DataGridViewMeter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FendeliaRanges.ResumeLayout(False)
        Me.FendeliaRanges.PerformLayout()
        CType(Me.NumericUpDownMaxRateHeadHeating, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewRangeHeads, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewHeads, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMaxRateHeadCooling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMaxTempHead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMinTempHead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownRangeVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownRangeHead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
