<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetStartTemp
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
        Me.TextBoxChangeStartTemp = New System.Windows.Forms.TextBox()
        Me.LblStartTemp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnSetTemp = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBoxChangeStartTemp
        '
        Me.TextBoxChangeStartTemp.Location = New System.Drawing.Point(92, 66)
        Me.TextBoxChangeStartTemp.MaxLength = 6
        Me.TextBoxChangeStartTemp.Name = "TextBoxChangeStartTemp"
        Me.TextBoxChangeStartTemp.Size = New System.Drawing.Size(69, 20)
        Me.TextBoxChangeStartTemp.TabIndex = 82
        Me.TextBoxChangeStartTemp.Text = "0"
        '
        'LblStartTemp
        '
        Me.LblStartTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStartTemp.Location = New System.Drawing.Point(5, 68)
        Me.LblStartTemp.Name = "LblStartTemp"
        Me.LblStartTemp.Size = New System.Drawing.Size(81, 20)
        Me.LblStartTemp.TabIndex = 81
        Me.LblStartTemp.Text = "Start Temp (°C)"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(5, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(245, 59)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Enter a new profile start temperature in the box below. Note that the start tempe" & _
    "rature is applied to the current profile and Set Temperature if connected."
        '
        'BtnSetTemp
        '
        Me.BtnSetTemp.Location = New System.Drawing.Point(174, 65)
        Me.BtnSetTemp.Name = "BtnSetTemp"
        Me.BtnSetTemp.Size = New System.Drawing.Size(75, 23)
        Me.BtnSetTemp.TabIndex = 85
        Me.BtnSetTemp.Text = "Set Temp"
        Me.BtnSetTemp.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(174, 93)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 86
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'FrmSetStartTemp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(252, 119)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSetTemp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxChangeStartTemp)
        Me.Controls.Add(Me.LblStartTemp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmSetStartTemp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Start Temp"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxChangeStartTemp As System.Windows.Forms.TextBox
    Friend WithEvents LblStartTemp As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnSetTemp As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
