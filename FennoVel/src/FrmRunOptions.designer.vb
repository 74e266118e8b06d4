<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRunOptions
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelLogRate = New System.Windows.Forms.Label()
        Me.ComboBoxProfile = New System.Windows.Forms.ComboBox()
        Me.TextBoxLogPath = New System.Windows.Forms.TextBox()
        Me.ButtonLogPath = New System.Windows.Forms.Button()
        Me.TextBoxExample = New System.Windows.Forms.TextBox()
        Me.CbLogRate = New System.Windows.Forms.ComboBox()
        Me.ProfileButtonAccept = New FennoVel.ProfileButton()
        Me.ProfileButtonCancel = New FennoVel.ProfileButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Profile"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Log Path"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 26)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Filename"
        '
        'LabelLogRate
        '
        Me.LabelLogRate.AutoSize = True
        Me.LabelLogRate.Location = New System.Drawing.Point(3, 62)
        Me.LabelLogRate.Name = "LabelLogRate"
        Me.LabelLogRate.Size = New System.Drawing.Size(51, 13)
        Me.LabelLogRate.TabIndex = 3
        Me.LabelLogRate.Text = "Log Rate"
        '
        'ComboBoxProfile
        '
        Me.ComboBoxProfile.FormattingEnabled = True
        Me.ComboBoxProfile.Location = New System.Drawing.Point(64, 6)
        Me.ComboBoxProfile.Name = "ComboBoxProfile"
        Me.ComboBoxProfile.Size = New System.Drawing.Size(111, 21)
        Me.ComboBoxProfile.TabIndex = 4
        '
        'TextBoxLogPath
        '
        Me.TextBoxLogPath.Location = New System.Drawing.Point(64, 32)
        Me.TextBoxLogPath.Name = "TextBoxLogPath"
        Me.TextBoxLogPath.Size = New System.Drawing.Size(337, 20)
        Me.TextBoxLogPath.TabIndex = 5
        '
        'ButtonLogPath
        '
        Me.ButtonLogPath.Location = New System.Drawing.Point(407, 31)
        Me.ButtonLogPath.Name = "ButtonLogPath"
        Me.ButtonLogPath.Size = New System.Drawing.Size(26, 23)
        Me.ButtonLogPath.TabIndex = 6
        Me.ButtonLogPath.Text = "..."
        Me.ButtonLogPath.UseVisualStyleBackColor = True
        '
        'TextBoxExample
        '
        Me.TextBoxExample.Location = New System.Drawing.Point(64, 91)
        Me.TextBoxExample.Name = "TextBoxExample"
        Me.TextBoxExample.ReadOnly = True
        Me.TextBoxExample.Size = New System.Drawing.Size(337, 20)
        Me.TextBoxExample.TabIndex = 7
        '
        'CbLogRate
        '
        Me.CbLogRate.FormattingEnabled = True
        Me.CbLogRate.Items.AddRange(New Object() {"1", "2", "3", "5", "10", "15", "30", "60"})
        Me.CbLogRate.Location = New System.Drawing.Point(64, 58)
        Me.CbLogRate.Name = "CbLogRate"
        Me.CbLogRate.Size = New System.Drawing.Size(111, 21)
        Me.CbLogRate.TabIndex = 62
        Me.CbLogRate.Text = "1"
        '
        'ProfileButtonAccept
        '
        Me.ProfileButtonAccept.Location = New System.Drawing.Point(64, 117)
        Me.ProfileButtonAccept.Name = "ProfileButtonAccept"
        Me.ProfileButtonAccept.Selected = False
        Me.ProfileButtonAccept.Size = New System.Drawing.Size(75, 23)
        Me.ProfileButtonAccept.TabIndex = 63
        Me.ProfileButtonAccept.Text = "Accept"
        Me.ProfileButtonAccept.UseVisualStyleBackColor = True
        '
        'ProfileButtonCancel
        '
        Me.ProfileButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ProfileButtonCancel.Location = New System.Drawing.Point(173, 117)
        Me.ProfileButtonCancel.Name = "ProfileButtonCancel"
        Me.ProfileButtonCancel.Selected = False
        Me.ProfileButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ProfileButtonCancel.TabIndex = 64
        Me.ProfileButtonCancel.Text = "Cancel"
        Me.ProfileButtonCancel.UseVisualStyleBackColor = True
        '
        'FrmRunOptions
        '
        Me.AcceptButton = Me.ProfileButtonAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ProfileButtonCancel
        Me.ClientSize = New System.Drawing.Size(439, 146)
        Me.Controls.Add(Me.ProfileButtonCancel)
        Me.Controls.Add(Me.ProfileButtonAccept)
        Me.Controls.Add(Me.CbLogRate)
        Me.Controls.Add(Me.TextBoxExample)
        Me.Controls.Add(Me.ButtonLogPath)
        Me.Controls.Add(Me.TextBoxLogPath)
        Me.Controls.Add(Me.ComboBoxProfile)
        Me.Controls.Add(Me.LabelLogRate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRunOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Run Options"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelLogRate As System.Windows.Forms.Label
    Friend WithEvents ComboBoxProfile As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxLogPath As System.Windows.Forms.TextBox
    Friend WithEvents ButtonLogPath As System.Windows.Forms.Button
    Friend WithEvents TextBoxExample As System.Windows.Forms.TextBox
    Friend WithEvents CbLogRate As System.Windows.Forms.ComboBox
    Friend WithEvents ProfileButtonAccept As FennoVel.ProfileButton
    Friend WithEvents ProfileButtonCancel As FennoVel.ProfileButton
End Class
