<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSplash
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
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.ProgressBarCommPort = New System.Windows.Forms.ProgressBar()
        Me.LabelLocatingCommPort = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.CRF_splash_screen
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.LabelLocatingCommPort)
        Me.Panel1.Controls.Add(Me.ProgressBarCommPort)
        Me.Panel1.Controls.Add(Me.lblCopyright)
        Me.Panel1.Controls.Add(Me.lblVersion)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(332, 332)
        Me.Panel1.TabIndex = 0
        '
        'lblCopyright
        '
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.ForeColor = System.Drawing.Color.Black
        Me.lblCopyright.Location = New System.Drawing.Point(44, 181)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(240, 16)
        Me.lblCopyright.TabIndex = 6
        Me.lblCopyright.Text = "Copyright"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.ForeColor = System.Drawing.Color.Black
        Me.lblVersion.Location = New System.Drawing.Point(44, 165)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(240, 16)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "Version {0}.{1}"
        '
        'ProgressBarCommPort
        '
        Me.ProgressBarCommPort.Location = New System.Drawing.Point(47, 233)
        Me.ProgressBarCommPort.Name = "ProgressBarCommPort"
        Me.ProgressBarCommPort.Size = New System.Drawing.Size(237, 16)
        Me.ProgressBarCommPort.TabIndex = 7
        Me.ProgressBarCommPort.Visible = False
        '
        'LabelLocatingCommPort
        '
        Me.LabelLocatingCommPort.BackColor = System.Drawing.Color.Transparent
        Me.LabelLocatingCommPort.ForeColor = System.Drawing.Color.Blue
        Me.LabelLocatingCommPort.Location = New System.Drawing.Point(47, 199)
        Me.LabelLocatingCommPort.Name = "LabelLocatingCommPort"
        Me.LabelLocatingCommPort.Size = New System.Drawing.Size(262, 16)
        Me.LabelLocatingCommPort.TabIndex = 8
        Me.LabelLocatingCommPort.Text = "Locating CRFT..."
        Me.LabelLocatingCommPort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelLocatingCommPort.Visible = False
        '
        'FrmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.CRF_splash_screen
        Me.ClientSize = New System.Drawing.Size(332, 332)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmSplash"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmSplash"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents lblCopyright As System.Windows.Forms.Label
    Private WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents ProgressBarCommPort As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelLocatingCommPort As System.Windows.Forms.Label
End Class
