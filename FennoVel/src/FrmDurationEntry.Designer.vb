<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDurationEntry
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericUpDownHours = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownMins = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxHrs = New System.Windows.Forms.TextBox()
        Me.TextBoxMins = New System.Windows.Forms.TextBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonAccept = New System.Windows.Forms.Button()
        Me.TextBoxSecs = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDownSecs = New System.Windows.Forms.NumericUpDown()
        CType(Me.NumericUpDownHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(69, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "New"
        '
        'NumericUpDownHours
        '
        Me.NumericUpDownHours.Location = New System.Drawing.Point(24, 58)
        Me.NumericUpDownHours.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownHours.Name = "NumericUpDownHours"
        Me.NumericUpDownHours.Size = New System.Drawing.Size(37, 20)
        Me.NumericUpDownHours.TabIndex = 3
        '
        'NumericUpDownMins
        '
        Me.NumericUpDownMins.Location = New System.Drawing.Point(108, 58)
        Me.NumericUpDownMins.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDownMins.Name = "NumericUpDownMins"
        Me.NumericUpDownMins.Size = New System.Drawing.Size(37, 20)
        Me.NumericUpDownMins.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(104, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Minutes"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Hours"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(64, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Current"
        '
        'TextBoxHrs
        '
        Me.TextBoxHrs.BackColor = System.Drawing.Color.White
        Me.TextBoxHrs.Location = New System.Drawing.Point(24, 29)
        Me.TextBoxHrs.Name = "TextBoxHrs"
        Me.TextBoxHrs.ReadOnly = True
        Me.TextBoxHrs.Size = New System.Drawing.Size(37, 20)
        Me.TextBoxHrs.TabIndex = 14
        Me.TextBoxHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxMins
        '
        Me.TextBoxMins.BackColor = System.Drawing.Color.White
        Me.TextBoxMins.Location = New System.Drawing.Point(108, 29)
        Me.TextBoxMins.Name = "TextBoxMins"
        Me.TextBoxMins.ReadOnly = True
        Me.TextBoxMins.Size = New System.Drawing.Size(37, 20)
        Me.TextBoxMins.TabIndex = 15
        Me.TextBoxMins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(127, 85)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 17
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonAccept
        '
        Me.ButtonAccept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonAccept.Location = New System.Drawing.Point(46, 85)
        Me.ButtonAccept.Name = "ButtonAccept"
        Me.ButtonAccept.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAccept.TabIndex = 18
        Me.ButtonAccept.Text = "Accept"
        Me.ButtonAccept.UseVisualStyleBackColor = True
        '
        'TextBoxSecs
        '
        Me.TextBoxSecs.BackColor = System.Drawing.Color.White
        Me.TextBoxSecs.Location = New System.Drawing.Point(180, 29)
        Me.TextBoxSecs.Name = "TextBoxSecs"
        Me.TextBoxSecs.ReadOnly = True
        Me.TextBoxSecs.Size = New System.Drawing.Size(37, 20)
        Me.TextBoxSecs.TabIndex = 21
        Me.TextBoxSecs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(176, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Seconds"
        '
        'NumericUpDownSecs
        '
        Me.NumericUpDownSecs.Location = New System.Drawing.Point(180, 58)
        Me.NumericUpDownSecs.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDownSecs.Name = "NumericUpDownSecs"
        Me.NumericUpDownSecs.Size = New System.Drawing.Size(37, 20)
        Me.NumericUpDownSecs.TabIndex = 19
        '
        'FrmDurationEntry
        '
        Me.AcceptButton = Me.ButtonAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(251, 117)
        Me.Controls.Add(Me.TextBoxSecs)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NumericUpDownSecs)
        Me.Controls.Add(Me.ButtonAccept)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.TextBoxMins)
        Me.Controls.Add(Me.TextBoxHrs)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.NumericUpDownMins)
        Me.Controls.Add(Me.NumericUpDownHours)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmDurationEntry"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duration Editor"
        CType(Me.NumericUpDownHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSecs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownHours As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownMins As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxHrs As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxMins As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonAccept As System.Windows.Forms.Button
    Friend WithEvents TextBoxSecs As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownSecs As System.Windows.Forms.NumericUpDown
End Class
