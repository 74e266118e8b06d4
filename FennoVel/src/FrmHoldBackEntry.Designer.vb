<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHoldBackEntry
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
        Me.ProfileButtonBand = New FennoVel.ProfileButton()
        Me.ProfileButtonHigh = New FennoVel.ProfileButton()
        Me.ProfileButtonLow = New FennoVel.ProfileButton()
        Me.ProfileButtonOff = New FennoVel.ProfileButton()
        Me.SuspendLayout()
        '
        'ProfileButtonBand
        '
        Me.ProfileButtonBand.AllowEdit = True
        Me.ProfileButtonBand.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProfileButtonBand.Location = New System.Drawing.Point(12, 50)
        Me.ProfileButtonBand.Name = "ProfileButtonBand"
        Me.ProfileButtonBand.Selected = False
        Me.ProfileButtonBand.Size = New System.Drawing.Size(75, 23)
        Me.ProfileButtonBand.TabIndex = 3
        Me.ProfileButtonBand.Tag = ""
        Me.ProfileButtonBand.Text = "Band"
        Me.ProfileButtonBand.UseVisualStyleBackColor = False
        '
        'ProfileButtonHigh
        '
        Me.ProfileButtonHigh.AllowEdit = True
        Me.ProfileButtonHigh.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProfileButtonHigh.Location = New System.Drawing.Point(108, 50)
        Me.ProfileButtonHigh.Name = "ProfileButtonHigh"
        Me.ProfileButtonHigh.Selected = False
        Me.ProfileButtonHigh.Size = New System.Drawing.Size(75, 23)
        Me.ProfileButtonHigh.TabIndex = 2
        Me.ProfileButtonHigh.Tag = ""
        Me.ProfileButtonHigh.Text = "High"
        Me.ProfileButtonHigh.UseVisualStyleBackColor = False
        '
        'ProfileButtonLow
        '
        Me.ProfileButtonLow.AllowEdit = True
        Me.ProfileButtonLow.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProfileButtonLow.Location = New System.Drawing.Point(108, 11)
        Me.ProfileButtonLow.Name = "ProfileButtonLow"
        Me.ProfileButtonLow.Selected = False
        Me.ProfileButtonLow.Size = New System.Drawing.Size(75, 23)
        Me.ProfileButtonLow.TabIndex = 1
        Me.ProfileButtonLow.Tag = ""
        Me.ProfileButtonLow.Text = "Low"
        Me.ProfileButtonLow.UseVisualStyleBackColor = False
        '
        'ProfileButtonOff
        '
        Me.ProfileButtonOff.AllowEdit = True
        Me.ProfileButtonOff.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProfileButtonOff.Location = New System.Drawing.Point(12, 11)
        Me.ProfileButtonOff.Name = "ProfileButtonOff"
        Me.ProfileButtonOff.Selected = False
        Me.ProfileButtonOff.Size = New System.Drawing.Size(75, 23)
        Me.ProfileButtonOff.TabIndex = 0
        Me.ProfileButtonOff.Tag = ""
        Me.ProfileButtonOff.Text = "Off"
        Me.ProfileButtonOff.UseVisualStyleBackColor = False
        '
        'FrmHoldBackEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(196, 83)
        Me.Controls.Add(Me.ProfileButtonBand)
        Me.Controls.Add(Me.ProfileButtonHigh)
        Me.Controls.Add(Me.ProfileButtonLow)
        Me.Controls.Add(Me.ProfileButtonOff)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmHoldBackEntry"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hold Back Editor"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProfileButtonOff As FennoVel.ProfileButton
    Friend WithEvents ProfileButtonBand As FennoVel.ProfileButton
    Friend WithEvents ProfileButtonHigh As FennoVel.ProfileButton
    Friend WithEvents ProfileButtonLow As FennoVel.ProfileButton
End Class
