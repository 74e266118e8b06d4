<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_TemplateSetup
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
        Me.GroupBox = New System.Windows.Forms.GroupBox()
        Me.RbText = New System.Windows.Forms.RadioButton()
        Me.RbLogo = New System.Windows.Forms.RadioButton()
        Me.TbLogo = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.BtnClick = New System.Windows.Forms.Button()
        Me.LblTxtLeft = New System.Windows.Forms.Label()
        Me.TbText = New System.Windows.Forms.TextBox()
        Me.GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox
        '
        Me.GroupBox.BackColor = System.Drawing.Color.White
        Me.GroupBox.Controls.Add(Me.RbText)
        Me.GroupBox.Controls.Add(Me.RbLogo)
        Me.GroupBox.Controls.Add(Me.TbLogo)
        Me.GroupBox.Controls.Add(Me.Label89)
        Me.GroupBox.Controls.Add(Me.BtnClick)
        Me.GroupBox.Controls.Add(Me.LblTxtLeft)
        Me.GroupBox.Controls.Add(Me.TbText)
        Me.GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(432, 78)
        Me.GroupBox.TabIndex = 58
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "Left"
        '
        'RbText
        '
        Me.RbText.AutoSize = True
        Me.RbText.Location = New System.Drawing.Point(15, 26)
        Me.RbText.Name = "RbText"
        Me.RbText.Size = New System.Drawing.Size(14, 13)
        Me.RbText.TabIndex = 39
        Me.RbText.TabStop = True
        Me.RbText.UseVisualStyleBackColor = True
        '
        'RbLogo
        '
        Me.RbLogo.AutoSize = True
        Me.RbLogo.Location = New System.Drawing.Point(15, 51)
        Me.RbLogo.Name = "RbLogo"
        Me.RbLogo.Size = New System.Drawing.Size(14, 13)
        Me.RbLogo.TabIndex = 38
        Me.RbLogo.TabStop = True
        Me.RbLogo.UseVisualStyleBackColor = True
        '
        'TbLogo
        '
        Me.TbLogo.BackColor = System.Drawing.SystemColors.Window
        Me.TbLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbLogo.Location = New System.Drawing.Point(97, 48)
        Me.TbLogo.Name = "TbLogo"
        Me.TbLogo.ReadOnly = True
        Me.TbLogo.Size = New System.Drawing.Size(121, 20)
        Me.TbLogo.TabIndex = 33
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(45, 51)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(31, 13)
        Me.Label89.TabIndex = 34
        Me.Label89.Text = "Logo"
        '
        'BtnClick
        '
        Me.BtnClick.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnClick.Location = New System.Drawing.Point(233, 47)
        Me.BtnClick.Name = "BtnClick"
        Me.BtnClick.Size = New System.Drawing.Size(34, 21)
        Me.BtnClick.TabIndex = 35
        Me.BtnClick.Tag = "0"
        Me.BtnClick.Text = "..."
        Me.BtnClick.UseVisualStyleBackColor = True
        '
        'LblTxtLeft
        '
        Me.LblTxtLeft.AutoSize = True
        Me.LblTxtLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTxtLeft.Location = New System.Drawing.Point(45, 26)
        Me.LblTxtLeft.Name = "LblTxtLeft"
        Me.LblTxtLeft.Size = New System.Drawing.Size(28, 13)
        Me.LblTxtLeft.TabIndex = 37
        Me.LblTxtLeft.Text = "Text"
        '
        'TbText
        '
        Me.TbText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbText.Location = New System.Drawing.Point(98, 22)
        Me.TbText.MaxLength = 20
        Me.TbText.Name = "TbText"
        Me.TbText.Size = New System.Drawing.Size(319, 20)
        Me.TbText.TabIndex = 36
        '
        'UC_TemplateSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GroupBox)
        Me.Name = "UC_TemplateSetup"
        Me.Size = New System.Drawing.Size(440, 96)
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TbLogo As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents BtnClick As System.Windows.Forms.Button
    Friend WithEvents LblTxtLeft As System.Windows.Forms.Label
    Friend WithEvents TbText As System.Windows.Forms.TextBox
    Friend WithEvents RbText As System.Windows.Forms.RadioButton
    Friend WithEvents RbLogo As System.Windows.Forms.RadioButton

End Class
