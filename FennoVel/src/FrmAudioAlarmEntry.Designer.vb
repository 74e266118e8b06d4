Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAudioAlarmEntry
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
        Me.ProfileButtonOn = New FennoVel.ProfileButton()
        Me.ProfileButtonOff = New FennoVel.ProfileButton()
        Me.SuspendLayout()
        '
        'ProfileButtonOn
        '
        Me.ProfileButtonOn.AllowEdit = True
        Me.ProfileButtonOn.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProfileButtonOn.Location = New System.Drawing.Point(12, 40)
        Me.ProfileButtonOn.Name = "ProfileButtonOn"
        Me.ProfileButtonOn.Selected = False
        Me.ProfileButtonOn.Size = New System.Drawing.Size(101, 23)
        Me.ProfileButtonOn.TabIndex = 3
        Me.ProfileButtonOn.Tag = ""
        Me.ProfileButtonOn.Text = "Audible Alarm On"
        Me.ProfileButtonOn.UseVisualStyleBackColor = False
        '
        'ProfileButtonOff
        '
        Me.ProfileButtonOff.AllowEdit = True
        Me.ProfileButtonOff.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProfileButtonOff.Location = New System.Drawing.Point(12, 11)
        Me.ProfileButtonOff.Name = "ProfileButtonOff"
        Me.ProfileButtonOff.Selected = False
        Me.ProfileButtonOff.Size = New System.Drawing.Size(101, 23)
        Me.ProfileButtonOff.TabIndex = 0
        Me.ProfileButtonOff.Tag = ""
        Me.ProfileButtonOff.Text = "Audible Alarm Off"
        Me.ProfileButtonOff.UseVisualStyleBackColor = False
        '
        'FrmAudioAlarmEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(124, 69)
        Me.Controls.Add(Me.ProfileButtonOn)
        Me.Controls.Add(Me.ProfileButtonOff)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAudioAlarmEntry"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alarm Editor"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProfileButtonOff As FennoVel.ProfileButton
    Friend WithEvents ProfileButtonOn As FennoVel.ProfileButton
End Class
