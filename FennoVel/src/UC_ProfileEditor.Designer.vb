<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_ProfileEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GbProfileGraph = New System.Windows.Forms.GroupBox()
        Me.ProfileGraphControl1 = New FennoVel.ProfileGraphControl()
        Me.GbProfileEditior = New System.Windows.Forms.GroupBox()
        Me.ComboBoxHead = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ProfileGridControl1 = New FennoVel.ProfileGridControl()
        Me.ButtonChangeStartTemp = New System.Windows.Forms.Button()
        Me.PanelButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonProfile1 = New FennoVel.ProfileButton()
        Me.ButtonProfile2 = New FennoVel.ProfileButton()
        Me.ButtonProfile3 = New FennoVel.ProfileButton()
        Me.ButtonProfile4 = New FennoVel.ProfileButton()
        Me.ButtonProfile5 = New FennoVel.ProfileButton()
        Me.ButtonProfile6 = New FennoVel.ProfileButton()
        Me.ButtonProfile7 = New FennoVel.ProfileButton()
        Me.ButtonProfile8 = New FennoVel.ProfileButton()
        Me.ButtonProfile9 = New FennoVel.ProfileButton()
        Me.ButtonProfile10 = New FennoVel.ProfileButton()
        Me.ButtonClearProfile = New System.Windows.Forms.Button()
        Me.ButtonDeleteSegment = New System.Windows.Forms.Button()
        Me.ButtonSaveProfile = New System.Windows.Forms.Button()
        Me.ButtonAddSegment = New System.Windows.Forms.Button()
        Me.ButtonLoadProfile = New System.Windows.Forms.Button()
        Me.GbProfileManagement = New System.Windows.Forms.GroupBox()
        Me.ButtonFactorRestore = New System.Windows.Forms.Button()
        Me.ButtonRestore = New System.Windows.Forms.Button()
        Me.ButtonBackup = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumberColumn1 = New DataGridViewColumns.NumberColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LblDisableMsg = New System.Windows.Forms.Label()
        Me.GbProfileGraph.SuspendLayout()
        Me.GbProfileEditior.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.GbProfileManagement.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(1, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 20)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Profile Editor"
        '
        'GbProfileGraph
        '
        Me.GbProfileGraph.BackColor = System.Drawing.Color.White
        Me.GbProfileGraph.Controls.Add(Me.ProfileGraphControl1)
        Me.GbProfileGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbProfileGraph.Location = New System.Drawing.Point(124, 25)
        Me.GbProfileGraph.Name = "GbProfileGraph"
        Me.GbProfileGraph.Size = New System.Drawing.Size(762, 251)
        Me.GbProfileGraph.TabIndex = 78
        Me.GbProfileGraph.TabStop = False
        Me.GbProfileGraph.Text = "Profile Graph"
        '
        'ProfileGraphControl1
        '
        Me.ProfileGraphControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfileGraphControl1.Location = New System.Drawing.Point(3, 16)
        Me.ProfileGraphControl1.Name = "ProfileGraphControl1"
        Me.ProfileGraphControl1.ShowCurrentData = False
        Me.ProfileGraphControl1.ShowFullProfile = True
        Me.ProfileGraphControl1.ShowLastMinute = False
        Me.ProfileGraphControl1.ShowRunTimeData = False
        Me.ProfileGraphControl1.Size = New System.Drawing.Size(756, 232)
        Me.ProfileGraphControl1.TabIndex = 0
        Me.ProfileGraphControl1.TimerRequired = False
        '
        'GbProfileEditior
        '
        Me.GbProfileEditior.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GbProfileEditior.BackColor = System.Drawing.Color.White
        Me.GbProfileEditior.Controls.Add(Me.ComboBoxHead)
        Me.GbProfileEditior.Controls.Add(Me.Label8)
        Me.GbProfileEditior.Controls.Add(Me.ProfileGridControl1)
        Me.GbProfileEditior.Controls.Add(Me.ButtonChangeStartTemp)
        Me.GbProfileEditior.Controls.Add(Me.PanelButtons)
        Me.GbProfileEditior.Controls.Add(Me.ButtonClearProfile)
        Me.GbProfileEditior.Controls.Add(Me.ButtonDeleteSegment)
        Me.GbProfileEditior.Controls.Add(Me.ButtonSaveProfile)
        Me.GbProfileEditior.Controls.Add(Me.ButtonAddSegment)
        Me.GbProfileEditior.Controls.Add(Me.ButtonLoadProfile)
        Me.GbProfileEditior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbProfileEditior.Location = New System.Drawing.Point(3, 282)
        Me.GbProfileEditior.Name = "GbProfileEditior"
        Me.GbProfileEditior.Padding = New System.Windows.Forms.Padding(0)
        Me.GbProfileEditior.Size = New System.Drawing.Size(877, 341)
        Me.GbProfileEditior.TabIndex = 79
        Me.GbProfileEditior.TabStop = False
        Me.GbProfileEditior.Text = "Profile Editor"
        '
        'ComboBoxHead
        '
        Me.ComboBoxHead.FormattingEnabled = True
        Me.ComboBoxHead.Items.AddRange(New Object() {"Head 0", "Head 1", "Head 2", "Head 3", "Head 4", "Head 5", "Head 6", "Head 7", "Head 8"})
        Me.ComboBoxHead.Location = New System.Drawing.Point(6, 37)
        Me.ComboBoxHead.Name = "ComboBoxHead"
        Me.ComboBoxHead.Size = New System.Drawing.Size(103, 21)
        Me.ComboBoxHead.TabIndex = 102
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 101
        Me.Label8.Text = "Head fitted:"
        '
        'ProfileGridControl1
        '
        Me.ProfileGridControl1.ForceReadOnly = False
        Me.ProfileGridControl1.Location = New System.Drawing.Point(121, 50)
        Me.ProfileGridControl1.Name = "ProfileGridControl1"
        Me.ProfileGridControl1.Size = New System.Drawing.Size(750, 275)
        Me.ProfileGridControl1.TabIndex = 100
        '
        'ButtonChangeStartTemp
        '
        Me.ButtonChangeStartTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonChangeStartTemp.Location = New System.Drawing.Point(6, 71)
        Me.ButtonChangeStartTemp.Name = "ButtonChangeStartTemp"
        Me.ButtonChangeStartTemp.Size = New System.Drawing.Size(109, 24)
        Me.ButtonChangeStartTemp.TabIndex = 99
        Me.ButtonChangeStartTemp.Text = "Change Start Temp"
        Me.ButtonChangeStartTemp.UseVisualStyleBackColor = True
        '
        'PanelButtons
        '
        Me.PanelButtons.BackColor = System.Drawing.Color.White
        Me.PanelButtons.Controls.Add(Me.ButtonProfile1)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile2)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile3)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile4)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile5)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile6)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile7)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile8)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile9)
        Me.PanelButtons.Controls.Add(Me.ButtonProfile10)
        Me.PanelButtons.Location = New System.Drawing.Point(120, 21)
        Me.PanelButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(756, 31)
        Me.PanelButtons.TabIndex = 98
        Me.PanelButtons.WrapContents = False
        '
        'ButtonProfile1
        '
        Me.ButtonProfile1.AllowEdit = True
        Me.ButtonProfile1.BackColor = System.Drawing.Color.White
        Me.ButtonProfile1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile1.Location = New System.Drawing.Point(0, 3)
        Me.ButtonProfile1.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.ButtonProfile1.Name = "ButtonProfile1"
        Me.ButtonProfile1.Selected = False
        Me.ButtonProfile1.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile1.TabIndex = 96
        Me.ButtonProfile1.Tag = "0"
        Me.ButtonProfile1.Text = "Profile1"
        Me.ButtonProfile1.UseVisualStyleBackColor = False
        '
        'ButtonProfile2
        '
        Me.ButtonProfile2.AllowEdit = True
        Me.ButtonProfile2.BackColor = System.Drawing.Color.White
        Me.ButtonProfile2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile2.Location = New System.Drawing.Point(76, 3)
        Me.ButtonProfile2.Name = "ButtonProfile2"
        Me.ButtonProfile2.Selected = False
        Me.ButtonProfile2.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile2.TabIndex = 97
        Me.ButtonProfile2.Tag = "1"
        Me.ButtonProfile2.Text = "Profile2"
        Me.ButtonProfile2.UseVisualStyleBackColor = False
        '
        'ButtonProfile3
        '
        Me.ButtonProfile3.AllowEdit = True
        Me.ButtonProfile3.BackColor = System.Drawing.Color.White
        Me.ButtonProfile3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile3.Location = New System.Drawing.Point(152, 3)
        Me.ButtonProfile3.Name = "ButtonProfile3"
        Me.ButtonProfile3.Selected = False
        Me.ButtonProfile3.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile3.TabIndex = 98
        Me.ButtonProfile3.Tag = "2"
        Me.ButtonProfile3.Text = "Profile3"
        Me.ButtonProfile3.UseVisualStyleBackColor = False
        '
        'ButtonProfile4
        '
        Me.ButtonProfile4.AllowEdit = True
        Me.ButtonProfile4.BackColor = System.Drawing.Color.White
        Me.ButtonProfile4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile4.Location = New System.Drawing.Point(228, 3)
        Me.ButtonProfile4.Name = "ButtonProfile4"
        Me.ButtonProfile4.Selected = False
        Me.ButtonProfile4.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile4.TabIndex = 99
        Me.ButtonProfile4.Tag = "3"
        Me.ButtonProfile4.Text = "Profile4"
        Me.ButtonProfile4.UseVisualStyleBackColor = False
        '
        'ButtonProfile5
        '
        Me.ButtonProfile5.AllowEdit = True
        Me.ButtonProfile5.BackColor = System.Drawing.Color.White
        Me.ButtonProfile5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile5.Location = New System.Drawing.Point(304, 3)
        Me.ButtonProfile5.Name = "ButtonProfile5"
        Me.ButtonProfile5.Selected = False
        Me.ButtonProfile5.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile5.TabIndex = 100
        Me.ButtonProfile5.Tag = "4"
        Me.ButtonProfile5.Text = "Profile5"
        Me.ButtonProfile5.UseVisualStyleBackColor = False
        '
        'ButtonProfile6
        '
        Me.ButtonProfile6.AllowEdit = True
        Me.ButtonProfile6.BackColor = System.Drawing.Color.White
        Me.ButtonProfile6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile6.Location = New System.Drawing.Point(380, 3)
        Me.ButtonProfile6.Name = "ButtonProfile6"
        Me.ButtonProfile6.Selected = False
        Me.ButtonProfile6.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile6.TabIndex = 101
        Me.ButtonProfile6.Tag = "5"
        Me.ButtonProfile6.Text = "Profile6"
        Me.ButtonProfile6.UseVisualStyleBackColor = False
        '
        'ButtonProfile7
        '
        Me.ButtonProfile7.AllowEdit = True
        Me.ButtonProfile7.BackColor = System.Drawing.Color.White
        Me.ButtonProfile7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile7.Location = New System.Drawing.Point(456, 3)
        Me.ButtonProfile7.Name = "ButtonProfile7"
        Me.ButtonProfile7.Selected = False
        Me.ButtonProfile7.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile7.TabIndex = 102
        Me.ButtonProfile7.Tag = "6"
        Me.ButtonProfile7.Text = "Profile7"
        Me.ButtonProfile7.UseVisualStyleBackColor = False
        '
        'ButtonProfile8
        '
        Me.ButtonProfile8.AllowEdit = True
        Me.ButtonProfile8.BackColor = System.Drawing.Color.White
        Me.ButtonProfile8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile8.Location = New System.Drawing.Point(532, 3)
        Me.ButtonProfile8.Name = "ButtonProfile8"
        Me.ButtonProfile8.Selected = False
        Me.ButtonProfile8.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile8.TabIndex = 103
        Me.ButtonProfile8.Tag = "7"
        Me.ButtonProfile8.Text = "Profile8"
        Me.ButtonProfile8.UseVisualStyleBackColor = False
        '
        'ButtonProfile9
        '
        Me.ButtonProfile9.AllowEdit = True
        Me.ButtonProfile9.BackColor = System.Drawing.Color.White
        Me.ButtonProfile9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile9.Location = New System.Drawing.Point(608, 3)
        Me.ButtonProfile9.Name = "ButtonProfile9"
        Me.ButtonProfile9.Selected = False
        Me.ButtonProfile9.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile9.TabIndex = 104
        Me.ButtonProfile9.Tag = "8"
        Me.ButtonProfile9.Text = "Profile9"
        Me.ButtonProfile9.UseVisualStyleBackColor = False
        '
        'ButtonProfile10
        '
        Me.ButtonProfile10.AllowEdit = True
        Me.ButtonProfile10.BackColor = System.Drawing.Color.White
        Me.ButtonProfile10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonProfile10.Location = New System.Drawing.Point(684, 3)
        Me.ButtonProfile10.Name = "ButtonProfile10"
        Me.ButtonProfile10.Selected = False
        Me.ButtonProfile10.Size = New System.Drawing.Size(70, 23)
        Me.ButtonProfile10.TabIndex = 105
        Me.ButtonProfile10.Tag = "9"
        Me.ButtonProfile10.Text = "Profile10"
        Me.ButtonProfile10.UseVisualStyleBackColor = False
        '
        'ButtonClearProfile
        '
        Me.ButtonClearProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonClearProfile.Location = New System.Drawing.Point(6, 181)
        Me.ButtonClearProfile.Name = "ButtonClearProfile"
        Me.ButtonClearProfile.Size = New System.Drawing.Size(109, 24)
        Me.ButtonClearProfile.TabIndex = 97
        Me.ButtonClearProfile.Text = "Clear Profile"
        Me.ButtonClearProfile.UseVisualStyleBackColor = True
        '
        'ButtonDeleteSegment
        '
        Me.ButtonDeleteSegment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDeleteSegment.Location = New System.Drawing.Point(6, 151)
        Me.ButtonDeleteSegment.Name = "ButtonDeleteSegment"
        Me.ButtonDeleteSegment.Size = New System.Drawing.Size(109, 24)
        Me.ButtonDeleteSegment.TabIndex = 96
        Me.ButtonDeleteSegment.Text = "Delete Segment"
        Me.ButtonDeleteSegment.UseVisualStyleBackColor = True
        '
        'ButtonSaveProfile
        '
        Me.ButtonSaveProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSaveProfile.Location = New System.Drawing.Point(6, 276)
        Me.ButtonSaveProfile.Name = "ButtonSaveProfile"
        Me.ButtonSaveProfile.Size = New System.Drawing.Size(109, 34)
        Me.ButtonSaveProfile.TabIndex = 85
        Me.ButtonSaveProfile.Text = "Save Profile To Computer"
        Me.ButtonSaveProfile.UseVisualStyleBackColor = True
        '
        'ButtonAddSegment
        '
        Me.ButtonAddSegment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAddSegment.Location = New System.Drawing.Point(6, 121)
        Me.ButtonAddSegment.Name = "ButtonAddSegment"
        Me.ButtonAddSegment.Size = New System.Drawing.Size(109, 24)
        Me.ButtonAddSegment.TabIndex = 84
        Me.ButtonAddSegment.Text = "Add Segment"
        Me.ButtonAddSegment.UseVisualStyleBackColor = True
        '
        'ButtonLoadProfile
        '
        Me.ButtonLoadProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonLoadProfile.Location = New System.Drawing.Point(6, 235)
        Me.ButtonLoadProfile.Name = "ButtonLoadProfile"
        Me.ButtonLoadProfile.Size = New System.Drawing.Size(109, 35)
        Me.ButtonLoadProfile.TabIndex = 83
        Me.ButtonLoadProfile.Text = "Load Profile From Computer"
        Me.ButtonLoadProfile.UseVisualStyleBackColor = True
        '
        'GbProfileManagement
        '
        Me.GbProfileManagement.BackColor = System.Drawing.Color.White
        Me.GbProfileManagement.Controls.Add(Me.ButtonFactorRestore)
        Me.GbProfileManagement.Controls.Add(Me.ButtonRestore)
        Me.GbProfileManagement.Controls.Add(Me.ButtonBackup)
        Me.GbProfileManagement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbProfileManagement.Location = New System.Drawing.Point(3, 25)
        Me.GbProfileManagement.Name = "GbProfileManagement"
        Me.GbProfileManagement.Size = New System.Drawing.Size(117, 251)
        Me.GbProfileManagement.TabIndex = 81
        Me.GbProfileManagement.TabStop = False
        Me.GbProfileManagement.Text = "Profile Management"
        '
        'ButtonFactorRestore
        '
        Me.ButtonFactorRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonFactorRestore.Location = New System.Drawing.Point(4, 182)
        Me.ButtonFactorRestore.Name = "ButtonFactorRestore"
        Me.ButtonFactorRestore.Size = New System.Drawing.Size(107, 43)
        Me.ButtonFactorRestore.TabIndex = 105
        Me.ButtonFactorRestore.Text = "Factory Restore"
        Me.ButtonFactorRestore.UseVisualStyleBackColor = True
        '
        'ButtonRestore
        '
        Me.ButtonRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonRestore.Location = New System.Drawing.Point(4, 85)
        Me.ButtonRestore.Name = "ButtonRestore"
        Me.ButtonRestore.Size = New System.Drawing.Size(105, 43)
        Me.ButtonRestore.TabIndex = 103
        Me.ButtonRestore.Text = "Restore"
        Me.ButtonRestore.UseVisualStyleBackColor = True
        '
        'ButtonBackup
        '
        Me.ButtonBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBackup.Location = New System.Drawing.Point(4, 36)
        Me.ButtonBackup.Name = "ButtonBackup"
        Me.ButtonBackup.Size = New System.Drawing.Size(105, 43)
        Me.ButtonBackup.TabIndex = 102
        Me.ButtonBackup.Text = "Backup"
        Me.ButtonBackup.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 30
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = "0"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn2.HeaderText = "Target Temp"
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 4
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'NumberColumn1
        '
        Me.NumberColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0"
        Me.NumberColumn1.DefaultCellStyle = DataGridViewCellStyle2
        Me.NumberColumn1.HeaderText = "Target Temp"
        Me.NumberColumn1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumberColumn1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumberColumn1.Name = "NumberColumn1"
        Me.NumberColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn3.HeaderText = "Duration"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 4
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn4.HeaderText = "Ramp Rate"
        Me.DataGridViewTextBoxColumn4.MaxInputLength = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn5.HeaderText = "FF Offset"
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.NullValue = "Off"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn6.HeaderText = "Hold Back"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.NullValue = "Off"
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn7.HeaderText = "Load Light"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.NullValue = "Off"
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn8.HeaderText = "Nucleate Light"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.NullValue = "Off"
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn9.HeaderText = "Cycle Light"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.NullValue = "Off"
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn10.HeaderText = "Platen Heater"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.NullValue = "Off"
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn11.HeaderText = "Audible Alarm"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LblDisableMsg
        '
        Me.LblDisableMsg.AutoSize = True
        Me.LblDisableMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDisableMsg.Location = New System.Drawing.Point(66, 265)
        Me.LblDisableMsg.Name = "LblDisableMsg"
        Me.LblDisableMsg.Size = New System.Drawing.Size(696, 25)
        Me.LblDisableMsg.TabIndex = 84
        Me.LblDisableMsg.Text = "Profile editing is not possible with the currently connected CRF-1"
        Me.LblDisableMsg.Visible = False
        '
        'UC_ProfileEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LblDisableMsg)
        Me.Controls.Add(Me.GbProfileManagement)
        Me.Controls.Add(Me.GbProfileGraph)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GbProfileEditior)
        Me.DoubleBuffered = True
        Me.Name = "UC_ProfileEditor"
        Me.Size = New System.Drawing.Size(889, 629)
        Me.GbProfileGraph.ResumeLayout(False)
        Me.GbProfileEditior.ResumeLayout(False)
        Me.GbProfileEditior.PerformLayout()
        Me.PanelButtons.ResumeLayout(False)
        Me.GbProfileManagement.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GbProfileGraph As System.Windows.Forms.GroupBox
    Friend WithEvents GbProfileEditior As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonClearProfile As System.Windows.Forms.Button
    Friend WithEvents ButtonDeleteSegment As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveProfile As System.Windows.Forms.Button
    Friend WithEvents ButtonAddSegment As System.Windows.Forms.Button
    Friend WithEvents ButtonLoadProfile As System.Windows.Forms.Button
    Friend WithEvents GbProfileManagement As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonRestore As System.Windows.Forms.Button
    Friend WithEvents ButtonBackup As System.Windows.Forms.Button
    Friend WithEvents ButtonFactorRestore As System.Windows.Forms.Button
    Friend WithEvents PanelButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonProfile10 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile9 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile8 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile7 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile6 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile5 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile4 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile3 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile2 As FennoVel.ProfileButton
    Friend WithEvents ButtonProfile1 As FennoVel.ProfileButton
    Friend WithEvents ProfileGraphControl1 As ProfileGraphControl
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumberColumn1 As DataGridViewColumns.NumberColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonChangeStartTemp As System.Windows.Forms.Button
    Friend WithEvents ProfileGridControl1 As ProfileGridControl
    Friend WithEvents LblDisableMsg As System.Windows.Forms.Label
    Friend WithEvents ComboBoxHead As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
