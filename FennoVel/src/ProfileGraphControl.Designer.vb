<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfileGraphControl
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.WaveformGraphProfile = New NationalInstruments.UI.WindowsForms.WaveformGraph()
        Me.WaveformPlotProfileData = New NationalInstruments.UI.WaveformPlot()
        Me.XAxisFullProfile = New NationalInstruments.UI.XAxis()
        Me.YAxis2 = New NationalInstruments.UI.YAxis()
        Me.WaveformPlotRunData = New NationalInstruments.UI.WaveformPlot()
        Me.WaveformPlotLast30Mins = New NationalInstruments.UI.WaveformPlot()
        Me.XAxisCurrentData = New NationalInstruments.UI.XAxis()
        Me.Timer1sec = New System.Windows.Forms.Timer(Me.components)
        CType(Me.WaveformGraphProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WaveformGraphProfile
        '
        Me.WaveformGraphProfile.BackColor = System.Drawing.Color.White
        Me.WaveformGraphProfile.Border = NationalInstruments.UI.Border.None
        Me.WaveformGraphProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WaveformGraphProfile.InteractionMode = NationalInstruments.UI.GraphInteractionModes.None
        Me.WaveformGraphProfile.Location = New System.Drawing.Point(0, 0)
        Me.WaveformGraphProfile.Name = "WaveformGraphProfile"
        Me.WaveformGraphProfile.PlotAreaBorder = NationalInstruments.UI.Border.Etched
        Me.WaveformGraphProfile.PlotAreaColor = System.Drawing.Color.White
        Me.WaveformGraphProfile.Plots.AddRange(New NationalInstruments.UI.WaveformPlot() {Me.WaveformPlotProfileData, Me.WaveformPlotRunData, Me.WaveformPlotLast30Mins})
        Me.WaveformGraphProfile.Size = New System.Drawing.Size(720, 260)
        Me.WaveformGraphProfile.TabIndex = 64
        Me.WaveformGraphProfile.XAxes.AddRange(New NationalInstruments.UI.XAxis() {Me.XAxisFullProfile, Me.XAxisCurrentData})
        Me.WaveformGraphProfile.YAxes.AddRange(New NationalInstruments.UI.YAxis() {Me.YAxis2})
        Me.WaveformGraphProfile.ZoomAnimation = False
        '
        'WaveformPlotProfileData
        '
        Me.WaveformPlotProfileData.AntiAliased = True
        Me.WaveformPlotProfileData.HistoryCapacity = 10000
        Me.WaveformPlotProfileData.LineColor = System.Drawing.Color.Red
        Me.WaveformPlotProfileData.LineWidth = 1.55!
        Me.WaveformPlotProfileData.XAxis = Me.XAxisFullProfile
        Me.WaveformPlotProfileData.YAxis = Me.YAxis2
        '
        'XAxisFullProfile
        '
        Me.XAxisFullProfile.Caption = "Running Time"
        Me.XAxisFullProfile.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XAxisFullProfile.EditRangeNumericFormatMode = NationalInstruments.UI.NumericFormatMode.CreateGenericMode("G4")
        Me.XAxisFullProfile.MajorDivisions.GridColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        CType(Me.XAxisFullProfile.MajorDivisions, NationalInstruments.UI.ScaleDivisions).Interval = 1.0R
        Me.XAxisFullProfile.MinorDivisions.GridLineStyle = NationalInstruments.UI.LineStyle.Dot
        Me.XAxisFullProfile.Range = New NationalInstruments.UI.Range(0R, 100R)
        Me.XAxisFullProfile.Visible = False
        '
        'YAxis2
        '
        Me.YAxis2.Caption = "Temperature (degC)"
        Me.YAxis2.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxis2.MajorDivisions.GridColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.YAxis2.MajorDivisions.GridVisible = True
        Me.YAxis2.Mode = NationalInstruments.UI.AxisMode.Fixed
        Me.YAxis2.Range = New NationalInstruments.UI.Range(-100R, 40R)
        '
        'WaveformPlotRunData
        '
        Me.WaveformPlotRunData.AntiAliased = True
        Me.WaveformPlotRunData.HistoryCapacity = 10000
        Me.WaveformPlotRunData.LineColor = System.Drawing.Color.MidnightBlue
        Me.WaveformPlotRunData.LineWidth = 1.55!
        Me.WaveformPlotRunData.XAxis = Me.XAxisFullProfile
        Me.WaveformPlotRunData.YAxis = Me.YAxis2
        '
        'WaveformPlotLast30Mins
        '
        Me.WaveformPlotLast30Mins.AntiAliased = True
        Me.WaveformPlotLast30Mins.LineColor = System.Drawing.Color.MidnightBlue
        Me.WaveformPlotLast30Mins.LineWidth = 1.55!
        Me.WaveformPlotLast30Mins.XAxis = Me.XAxisCurrentData
        Me.WaveformPlotLast30Mins.YAxis = Me.YAxis2
        '
        'XAxisCurrentData
        '
        Me.XAxisCurrentData.Caption = "Relative Time"
        Me.XAxisCurrentData.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XAxisCurrentData.MajorDivisions.GridColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        CType(Me.XAxisCurrentData.MajorDivisions, NationalInstruments.UI.ScaleDivisions).Interval = 1.0R
        Me.XAxisCurrentData.MinorDivisions.GridLineStyle = NationalInstruments.UI.LineStyle.Dot
        Me.XAxisCurrentData.Mode = NationalInstruments.UI.AxisMode.AutoScaleExact
        Me.XAxisCurrentData.Range = New NationalInstruments.UI.Range(0R, 900R)
        '
        'Timer1sec
        '
        Me.Timer1sec.Interval = 1000
        '
        'ProfileGraphControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WaveformGraphProfile)
        Me.Name = "ProfileGraphControl"
        Me.Size = New System.Drawing.Size(720, 260)
        CType(Me.WaveformGraphProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WaveformGraphProfile As NationalInstruments.UI.WindowsForms.WaveformGraph
    Friend WithEvents XAxisFullProfile As NationalInstruments.UI.XAxis
    Friend WithEvents YAxis2 As NationalInstruments.UI.YAxis
    Friend WithEvents WaveformPlotProfileData As NationalInstruments.UI.WaveformPlot
    Friend WithEvents Timer1sec As System.Windows.Forms.Timer
    Friend WithEvents WaveformPlotRunData As NationalInstruments.UI.WaveformPlot
    Friend WithEvents WaveformPlotLast30Mins As NationalInstruments.UI.WaveformPlot
    Friend WithEvents XAxisCurrentData As NationalInstruments.UI.XAxis

End Class
