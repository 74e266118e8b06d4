<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProfileOutputEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonAccept = New System.Windows.Forms.Button()
        Me.PanelPlatenHeater = New System.Windows.Forms.Panel()
        Me.ProfileButtonPlatenOff = New FennoVel.ProfileButton()
        Me.ProfileButtonPlatenOn = New FennoVel.ProfileButton()
        Me.PanelNucleate = New System.Windows.Forms.Panel()
        Me.ProfileButtonNecleateOff = New FennoVel.ProfileButton()
        Me.ProfileButtonNucleateOn = New FennoVel.ProfileButton()
        Me.ProfileButtonNucleateFlashing = New FennoVel.ProfileButton()
        Me.PanelLoadLight = New System.Windows.Forms.Panel()
        Me.ProfileButtonLoadOff = New FennoVel.ProfileButton()
        Me.ProfileButtonLoadOn = New FennoVel.ProfileButton()
        Me.PanelCycleLight = New System.Windows.Forms.Panel()
        Me.ProfileButtonCycleFlashing = New FennoVel.ProfileButton()
        Me.ProfileButtonCycleOff = New FennoVel.ProfileButton()
        Me.ProfileButtonCycleOn = New FennoVel.ProfileButton()
        Me.PanelPlatenHeater.SuspendLayout()
        Me.PanelNucleate.SuspendLayout()
        Me.PanelLoadLight.SuspendLayout()
        Me.PanelCycleLight.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Ready To Load Light"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Nucleate Now Light"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Cycle On Light"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Heater"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(161, 136)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 21
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonAccept
        '
        Me.ButtonAccept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonAccept.Location = New System.Drawing.Point(80, 136)
        Me.ButtonAccept.Name = "ButtonAccept"
        Me.ButtonAccept.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAccept.TabIndex = 22
        Me.ButtonAccept.Text = "Accept"
        Me.ButtonAccept.UseVisualStyleBackColor = True
        '
        'PanelPlatenHeater
        '
        Me.PanelPlatenHeater.BackColor = System.Drawing.Color.White
        Me.PanelPlatenHeater.Controls.Add(Me.ProfileButtonPlatenOff)
        Me.PanelPlatenHeater.Controls.Add(Me.ProfileButtonPlatenOn)
        Me.PanelPlatenHeater.Location = New System.Drawing.Point(120, 99)
        Me.PanelPlatenHeater.Name = "PanelPlatenHeater"
        Me.PanelPlatenHeater.Size = New System.Drawing.Size(177, 25)
        Me.PanelPlatenHeater.TabIndex = 24
        '
        'ProfileButtonPlatenOff
        '
        Me.ProfileButtonPlatenOff.AllowEdit = True
        Me.ProfileButtonPlatenOff.Location = New System.Drawing.Point(0, 1)
        Me.ProfileButtonPlatenOff.Name = "ProfileButtonPlatenOff"
        Me.ProfileButtonPlatenOff.Selected = False
        Me.ProfileButtonPlatenOff.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonPlatenOff.TabIndex = 15
        Me.ProfileButtonPlatenOff.Tag = "0"
        Me.ProfileButtonPlatenOff.Text = "Off"
        Me.ProfileButtonPlatenOff.UseVisualStyleBackColor = False
        '
        'ProfileButtonPlatenOn
        '
        Me.ProfileButtonPlatenOn.AllowEdit = True
        Me.ProfileButtonPlatenOn.Location = New System.Drawing.Point(61, 1)
        Me.ProfileButtonPlatenOn.Name = "ProfileButtonPlatenOn"
        Me.ProfileButtonPlatenOn.Selected = False
        Me.ProfileButtonPlatenOn.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonPlatenOn.TabIndex = 16
        Me.ProfileButtonPlatenOn.Tag = "1"
        Me.ProfileButtonPlatenOn.Text = "On"
        Me.ProfileButtonPlatenOn.UseVisualStyleBackColor = False
        '
        'PanelNucleate
        '
        Me.PanelNucleate.BackColor = System.Drawing.Color.White
        Me.PanelNucleate.Controls.Add(Me.ProfileButtonNecleateOff)
        Me.PanelNucleate.Controls.Add(Me.ProfileButtonNucleateOn)
        Me.PanelNucleate.Controls.Add(Me.ProfileButtonNucleateFlashing)
        Me.PanelNucleate.Location = New System.Drawing.Point(120, 37)
        Me.PanelNucleate.Name = "PanelNucleate"
        Me.PanelNucleate.Size = New System.Drawing.Size(177, 25)
        Me.PanelNucleate.TabIndex = 25
        '
        'ProfileButtonNecleateOff
        '
        Me.ProfileButtonNecleateOff.AllowEdit = True
        Me.ProfileButtonNecleateOff.Location = New System.Drawing.Point(0, 1)
        Me.ProfileButtonNecleateOff.Name = "ProfileButtonNecleateOff"
        Me.ProfileButtonNecleateOff.Selected = False
        Me.ProfileButtonNecleateOff.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonNecleateOff.TabIndex = 8
        Me.ProfileButtonNecleateOff.Tag = "0"
        Me.ProfileButtonNecleateOff.Text = "Off"
        Me.ProfileButtonNecleateOff.UseVisualStyleBackColor = False
        '
        'ProfileButtonNucleateOn
        '
        Me.ProfileButtonNucleateOn.AllowEdit = True
        Me.ProfileButtonNucleateOn.Location = New System.Drawing.Point(61, 1)
        Me.ProfileButtonNucleateOn.Name = "ProfileButtonNucleateOn"
        Me.ProfileButtonNucleateOn.Selected = False
        Me.ProfileButtonNucleateOn.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonNucleateOn.TabIndex = 9
        Me.ProfileButtonNucleateOn.Tag = "1"
        Me.ProfileButtonNucleateOn.Text = "On"
        Me.ProfileButtonNucleateOn.UseVisualStyleBackColor = False
        '
        'ProfileButtonNucleateFlashing
        '
        Me.ProfileButtonNucleateFlashing.AllowEdit = True
        Me.ProfileButtonNucleateFlashing.Location = New System.Drawing.Point(122, 1)
        Me.ProfileButtonNucleateFlashing.Name = "ProfileButtonNucleateFlashing"
        Me.ProfileButtonNucleateFlashing.Selected = False
        Me.ProfileButtonNucleateFlashing.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonNucleateFlashing.TabIndex = 12
        Me.ProfileButtonNucleateFlashing.Tag = "2"
        Me.ProfileButtonNucleateFlashing.Text = "Flashing"
        Me.ProfileButtonNucleateFlashing.UseVisualStyleBackColor = False
        '
        'PanelLoadLight
        '
        Me.PanelLoadLight.BackColor = System.Drawing.Color.White
        Me.PanelLoadLight.Controls.Add(Me.ProfileButtonLoadOff)
        Me.PanelLoadLight.Controls.Add(Me.ProfileButtonLoadOn)
        Me.PanelLoadLight.Location = New System.Drawing.Point(120, 6)
        Me.PanelLoadLight.Name = "PanelLoadLight"
        Me.PanelLoadLight.Size = New System.Drawing.Size(177, 25)
        Me.PanelLoadLight.TabIndex = 25
        '
        'ProfileButtonLoadOff
        '
        Me.ProfileButtonLoadOff.AllowEdit = True
        Me.ProfileButtonLoadOff.Location = New System.Drawing.Point(0, 1)
        Me.ProfileButtonLoadOff.Name = "ProfileButtonLoadOff"
        Me.ProfileButtonLoadOff.Selected = False
        Me.ProfileButtonLoadOff.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonLoadOff.TabIndex = 6
        Me.ProfileButtonLoadOff.Tag = "0"
        Me.ProfileButtonLoadOff.Text = "Off"
        Me.ProfileButtonLoadOff.UseVisualStyleBackColor = False
        '
        'ProfileButtonLoadOn
        '
        Me.ProfileButtonLoadOn.AllowEdit = True
        Me.ProfileButtonLoadOn.Location = New System.Drawing.Point(61, 1)
        Me.ProfileButtonLoadOn.Name = "ProfileButtonLoadOn"
        Me.ProfileButtonLoadOn.Selected = False
        Me.ProfileButtonLoadOn.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonLoadOn.TabIndex = 7
        Me.ProfileButtonLoadOn.Tag = "1"
        Me.ProfileButtonLoadOn.Text = "On"
        Me.ProfileButtonLoadOn.UseVisualStyleBackColor = False
        '
        'PanelCycleLight
        '
        Me.PanelCycleLight.BackColor = System.Drawing.Color.White
        Me.PanelCycleLight.Controls.Add(Me.ProfileButtonCycleFlashing)
        Me.PanelCycleLight.Controls.Add(Me.ProfileButtonCycleOff)
        Me.PanelCycleLight.Controls.Add(Me.ProfileButtonCycleOn)
        Me.PanelCycleLight.Location = New System.Drawing.Point(120, 68)
        Me.PanelCycleLight.Name = "PanelCycleLight"
        Me.PanelCycleLight.Size = New System.Drawing.Size(177, 25)
        Me.PanelCycleLight.TabIndex = 25
        '
        'ProfileButtonCycleFlashing
        '
        Me.ProfileButtonCycleFlashing.AllowEdit = True
        Me.ProfileButtonCycleFlashing.Location = New System.Drawing.Point(122, 1)
        Me.ProfileButtonCycleFlashing.Name = "ProfileButtonCycleFlashing"
        Me.ProfileButtonCycleFlashing.Selected = False
        Me.ProfileButtonCycleFlashing.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonCycleFlashing.TabIndex = 12
        Me.ProfileButtonCycleFlashing.Tag = "2"
        Me.ProfileButtonCycleFlashing.Text = "Flashing"
        Me.ProfileButtonCycleFlashing.UseVisualStyleBackColor = False
        '
        'ProfileButtonCycleOff
        '
        Me.ProfileButtonCycleOff.AllowEdit = True
        Me.ProfileButtonCycleOff.Location = New System.Drawing.Point(0, 1)
        Me.ProfileButtonCycleOff.Name = "ProfileButtonCycleOff"
        Me.ProfileButtonCycleOff.Selected = False
        Me.ProfileButtonCycleOff.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonCycleOff.TabIndex = 10
        Me.ProfileButtonCycleOff.Tag = "0"
        Me.ProfileButtonCycleOff.Text = "Off"
        Me.ProfileButtonCycleOff.UseVisualStyleBackColor = False
        '
        'ProfileButtonCycleOn
        '
        Me.ProfileButtonCycleOn.AllowEdit = True
        Me.ProfileButtonCycleOn.Location = New System.Drawing.Point(61, 1)
        Me.ProfileButtonCycleOn.Name = "ProfileButtonCycleOn"
        Me.ProfileButtonCycleOn.Selected = False
        Me.ProfileButtonCycleOn.Size = New System.Drawing.Size(55, 23)
        Me.ProfileButtonCycleOn.TabIndex = 11
        Me.ProfileButtonCycleOn.Tag = "1"
        Me.ProfileButtonCycleOn.Text = "On"
        Me.ProfileButtonCycleOn.UseVisualStyleBackColor = False
        '
        'FrmProfileOutputEditor
        '
        Me.AcceptButton = Me.ButtonAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(305, 164)
        Me.Controls.Add(Me.PanelCycleLight)
        Me.Controls.Add(Me.PanelNucleate)
        Me.Controls.Add(Me.PanelLoadLight)
        Me.Controls.Add(Me.PanelPlatenHeater)
        Me.Controls.Add(Me.ButtonAccept)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmProfileOutputEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profile Output Editor"
        Me.PanelPlatenHeater.ResumeLayout(False)
        Me.PanelNucleate.ResumeLayout(False)
        Me.PanelLoadLight.ResumeLayout(False)
        Me.PanelCycleLight.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ProfileButtonLoadOff As ProfileButton
    Friend WithEvents ProfileButtonLoadOn As ProfileButton
    Friend WithEvents ProfileButtonNucleateOn As ProfileButton
    Friend WithEvents ProfileButtonNecleateOff As ProfileButton
    Friend WithEvents ProfileButtonCycleOn As ProfileButton
    Friend WithEvents ProfileButtonCycleOff As ProfileButton
    Friend WithEvents ProfileButtonNucleateFlashing As ProfileButton
    Friend WithEvents ProfileButtonPlatenOn As ProfileButton
    Friend WithEvents ProfileButtonPlatenOff As ProfileButton
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonAccept As System.Windows.Forms.Button
    Friend WithEvents PanelPlatenHeater As System.Windows.Forms.Panel
    Friend WithEvents PanelNucleate As System.Windows.Forms.Panel
    Friend WithEvents PanelLoadLight As System.Windows.Forms.Panel
    Friend WithEvents PanelCycleLight As System.Windows.Forms.Panel
    Friend WithEvents ProfileButtonCycleFlashing As ProfileButton
End Class
