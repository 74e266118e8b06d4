Imports System.IO
Imports System.Text
Imports CRF1

''' <summary>
''' The report of a run: the one just logged, or a saved log (.GEF) opened here. It shows the
''' run's details, its graph and a per-segment analysis against CRF1.Criteria, saves it as a PDF
''' with the report template's header, and saves the samples as tab-separated text.
''' </summary>
Public Class UC_Report
    Inherits UserControl

    ''' <summary>
    ''' Shows one run report at a time, held in _report, taken from the finished Datalogging report
    ''' when the control gains a parent or loaded from a .GEF file through Open. ShowReport is the
    ''' single entry: it stores the report, fills the details box, redraws the graph and rebuilds
    ''' the analysis grid through AnalyseSegments. The PDF and TSV saves both work from _report, but
    ''' the PDF also copies the graph and grid as currently displayed, so ShowReport must have run
    ''' first. Until then _report is Nothing and both save buttons do nothing.
    ''' </summary>
    Private _report As TestReport
    Private ReadOnly TextBoxDetails As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(10, 45), .Size = New Size(300, 260)}
    Private ReadOnly GraphReport As New ProfileGraphControl With {.Location = New Point(320, 45), .Size = New Size(540, 260), .TimerRequired = True,
        .ShowCurrentData = False, .ShowFullProfile = True, .ShowRunTimeData = True}
    Private WithEvents ButtonOpen As New Button With {.Text = "Open log...", .Location = New Point(10, 8), .AutoSize = True}
    Private WithEvents ButtonSaveTsv As New Button With {.Text = "Save TSV...", .Location = New Point(120, 8), .AutoSize = True}
    Private WithEvents ButtonSavePdf As New Button With {.Text = "Save PDF...", .Location = New Point(230, 8), .AutoSize = True}
    ''' <summary>
    ''' Its ten columns must stay in the order of the ten values added per row in ShowAnalysis.
    ''' </summary>
    Friend ReadOnly DataGridViewAnalysis As New DataGridView With {.Location = New Point(10, 315), .Size = New Size(850, 150), .ReadOnly = True,
        .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        Size = New Size(866, 470)
        For Each header As String In {"Segment", "Type", "Rate expected", "Rate measured", "Rate tolerance", "Dwell expected (min)",
                                      "Dwell measured (min)", "Max temp deviation", "Temp tolerance", "Result"}
            DataGridViewAnalysis.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = header})
        Next
        Controls.AddRange({ButtonOpen, ButtonSaveTsv, ButtonSavePdf, TextBoxDetails, GraphReport, DataGridViewAnalysis})
    End Sub

    Public Sub SetSize(ByVal width As Integer, ByVal height As Integer)
        ' The graph fills to the right and bottom edges, but never below 200 by 150. For example,
        ' a width of 866 and height of 470 give 536 by 425.
        GraphReport.Size = New Size(Math.Max(200, width - GraphReport.Left - 10), Math.Max(150, height - GraphReport.Top))
        TextBoxDetails.Height = GraphReport.Height
        DataGridViewAnalysis.Top = GraphReport.Bottom + 5
        DataGridViewAnalysis.Width = width - 20
    End Sub

    Public Sub Closing()
        ' Stops the graph's own timer when the screen closes.
        GraphReport.TimerRequired = False
    End Sub

    ''' <summary>
    ''' Shows the run just logged each time the screen is shown.
    ''' </summary>
    Private Sub UC_Report_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' ParentChanged also fires on removal, when Parent is Nothing. The finished report is
        ' shown only if it has samples and logging has ended, and it replaces any log opened by
        ' hand.
        If Parent IsNot Nothing AndAlso Datalogging.Instance.Report.RecordedData.Count > 0 AndAlso Not Datalogging.Instance.IsLogging() Then
            ShowReport(Datalogging.Instance.Report)
        End If
    End Sub

    ''' <summary>
    ''' The run's details as label and value.
    ''' </summary>
    Private Shared Function Details(ByVal report As TestReport) As Dictionary(Of String, String)
        ' Shared by the details box and the PDF, so both list the same fields.
        Return New Dictionary(Of String, String) From {
            {"Unit", report.UnitType & " H" & report.UnitVariant}, {"Serial", report.UnitSerialPrefix & report.UnitSerial},
            {"Profile", report.ProfileRun}, {"Tested by", report.TestedBy}, {"Date", report.TestDateTime.ToString("yyyy-MM-dd HH:mm")},
            {"Clone file", report.CloneFilePartNo & " issue " & report.CloneFilePartIssue}, {"Samples", report.RecordedData.Count.ToString()},
            {"Notes", report.Notes}}
    End Function

    Public Sub ShowReport(ByVal report As TestReport)
        _report = report
        ' Each entry becomes one line of the form "Label: value".
        TextBoxDetails.Text = String.Join(Environment.NewLine, Details(report).Select(Function(d) d.Key & ": " & d.Value))
        ' Old run data is cleared before the new samples are added. The profile curve is drawn
        ' only when the report carries a recipe.
        GraphReport.ClearOldRecordedData()
        If report.ProgramRecipe IsNot Nothing Then GraphReport.UpdateProfile(report.ProgramRecipe.Segments, TimeSpan.Zero)
        GraphReport.AddRealDataInfo(report.RecordedData)
        ShowAnalysis(report)
    End Sub

    ''' <summary>
    ''' One row per ramp and hold segment of the run's profile: what the criteria expect (or the
    ''' profile, where the criteria have no figure) against what the samples of that segment show.
    ''' </summary>
    Private Sub ShowAnalysis(ByVal report As TestReport)
        ' The grid is always cleared, so a report without a recipe leaves it empty.
        DataGridViewAnalysis.Rows.Clear()
        If report.ProgramRecipe Is Nothing Then Exit Sub
        For Each d As DetailsTestReportDetails In AnalyseSegments(report)
            ' Computed for every row but shown only for Duration rows.
            Dim dwell As Decimal = DwellExpected(report, d)
            DataGridViewAnalysis.Rows.Add(d._segmentIndex, d._segmentType.ToString(),
                If(d._segmentType = Recipe.Segments.SegmentType.Temperature, d._rateExpected.ToString("0.00"), ""),
                If(d._segmentType = Recipe.Segments.SegmentType.Temperature AndAlso d._measureRampRate <> Decimal.MinValue, d._measureRampRate.ToString("0.00"), ""),
                If(d._segmentType = Recipe.Segments.SegmentType.Temperature, d._allowedRampDev.ToString("0.00"), ""),
                If(d._segmentType = Recipe.Segments.SegmentType.Duration, dwell.ToString("0.0"), ""),
                If(d._segmentType = Recipe.Segments.SegmentType.Duration, d._endTempTime.Subtract(d._startTempTime).TotalMinutes.ToString("0.0"), ""),
                d._maxTempDev.ToString("0.00"), d._allowedTempDev.ToString("0.00"), If(d._passOrFail, "Pass", "Fail"))
        Next
    End Sub

    ''' <summary>
    ''' Looks up the criteria by head variant, one-based profile number and segment index. A result
    ''' of 0 means there is no figure, so the profile's own segment duration in minutes is used
    ''' instead.
    ''' </summary>
    Private Shared Function DwellExpected(ByVal report As TestReport, ByVal d As DetailsTestReportDetails) As Decimal
        Dim expected As Decimal = Criteria.Instance.DwellExpected(report.UnitVariant, report.ProfileID + 1, d._segmentIndex)
        Return If(expected <> 0, expected, CDec(report.ProgramRecipe.Segments(d._segmentIndex).Duration.TotalMinutes))
    End Function

    ''' <summary>
    ''' Analyses each ramp (Temperature) and hold (Duration) segment from its samples. A ramp
    ''' passes when its measured rate is within the rate tolerance of the expected rate; a hold
    ''' when it lasted the expected time, less a minute for the sampling; both also need every
    ''' sample within the temperature tolerance of the set point. A tolerance of 0 checks nothing.
    ''' </summary>
    Friend Function AnalyseSegments(ByVal report As TestReport) As List(Of DetailsTestReportDetails)
        Dim result As New List(Of DetailsTestReportDetails)
        Dim segments As List(Of Recipe.Segments) = report.ProgramRecipe.Segments
        ' Starts at 1 because each segment's start temperature comes from the previous segment's
        ' TargetSP, so segment 0 is never analysed.
        For idx As Integer = 1 To segments.Count - 1
            Dim segment As Recipe.Segments = segments(idx)
            If segment.SegType <> Recipe.Segments.SegmentType.Temperature AndAlso segment.SegType <> Recipe.Segments.SegmentType.Duration Then Continue For
            ' Samples belong to a segment when their StepNumber equals its list index.
            Dim samples As List(Of RunData) = report.RecordedData.Where(Function(r) r.StepNumber = idx).ToList()
            Dim d As New DetailsTestReportDetails With {._segmentIndex = idx, ._segmentType = segment.SegType,
                ._startSegTemp = segments(idx - 1).TargetSP, ._endSegTemp = segment.TargetSP, ._rampRate = segment.RampRate}
            d._rateExpected = Criteria.Instance.RampRateExp(report.UnitVariant, report.ProfileID + 1, idx)
            ' An expected rate of 0 falls back to the profile's own ramp rate, as dwell does in
            ' DwellExpected.
            If d._rateExpected = 0 Then d._rateExpected = segment.RampRate
            d._allowedRampDev = Criteria.Instance.RateTolerance(report.UnitVariant, report.ProfileID + 1, idx)
            d._allowedTempDev = Criteria.Instance.TempTolerance(report.UnitVariant, report.ProfileID + 1, idx)
            ' A segment with no samples still gets a row, with only the expected figures, and
            ' _passOrFail keeps its initial value.
            If samples.Count > 0 Then
                d._startTemp = samples.First().Temperature
                d._startTempTime = samples.First().RecordedTime
                d._endTemp = samples.Last().Temperature
                d._endTempTime = samples.Last().RecordedTime
                For Each sample As RunData In samples
                    d._measureAveTempTotal += sample.Temperature
                    d._measureAveTempValues += 1
                    ' Deviation is measured against each sample's own set temperature, not the
                    ' segment's target.
                    Dim deviation As Decimal = Math.Abs(sample.Temperature - sample.SetTemp)
                    If deviation > d._maxTempDev Then
                        d._maxTempDev = deviation
                        d._maxTempDevTime = sample.RecordedTime
                    End If
                Next
                Dim minutes As Double = d._endTempTime.Subtract(d._startTempTime).TotalMinutes
                ' Rate is the temperature change per minute across the segment: 25 to 95 over 35
                ' min gives 2.00. A single sample spans 0 min and gives 0.
                d._measureRampRate = If(minutes > 0, CDec(Math.Abs(d._endTemp - d._startTemp) / minutes), 0D)
                Dim withinTemp As Boolean = d._allowedTempDev = 0 OrElse d._maxTempDev <= d._allowedTempDev
                If segment.SegType = Recipe.Segments.SegmentType.Temperature Then
                    ' For example, expected 2.00 with tolerance 0.25 and measured 1.80 differ by
                    ' 0.20, so the segment passes.
                    d._passOrFail = withinTemp AndAlso (d._allowedRampDev = 0 OrElse Math.Abs(d._measureRampRate - d._rateExpected) <= d._allowedRampDev)
                Else
                    ' For example, an expected dwell of 30 min passes from 29.0 measured minutes.
                    d._passOrFail = withinTemp AndAlso CDec(minutes) >= DwellExpected(report, d) - 1
                End If
            End If
            result.Add(d)
        Next
        Return result
    End Function

    Private Sub ButtonSavePdf_Click(sender As Object, e As EventArgs) Handles ButtonSavePdf.Click
        If _report Is Nothing Then Exit Sub
        Dim dialog As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf", .InitialDirectory = DefaultPaths.DefaultReportsPath,
                                               .FileName = IO.Path.ChangeExtension(If(_report.TestDateFile = "", "Report", _report.TestDateFile), ".pdf")}
        If dialog.ShowDialog() = DialogResult.OK Then SavePdf(dialog.FileName)
    End Sub

    ''' <summary>
    ''' Writes the report shown as a PDF: the template's header areas and title, the details, the
    ''' graph and the segment analysis.
    ''' </summary>
    Public Sub SavePdf(ByVal path As String)
        Dim pdf As New PdfWriter
        ' Only opening is guarded: if it fails, a message is shown and nothing is written.
        Try
            pdf.OpenPdf(path, Config.Instance.Application.ReportTemplate, "Run Report")
        Catch ex As Exception
            MessageBox.Show("Unable to write " & path & ": " & ex.Message, "Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        pdf.AddSpace()
        pdf.AddDictionary(Details(_report))
        pdf.AddSpace()
        ' The graph is captured as currently drawn on screen.
        pdf.AddImage(GraphReport.GetBitmap(), 1)
        pdf.AddSpace()
        ' The table is taken from the grid, so the PDF matches what is displayed.
        pdf.AddTable(DataGridViewAnalysis)
        pdf.ClosePdf(path)
    End Sub

    Private Sub ButtonOpen_Click(sender As Object, e As EventArgs) Handles ButtonOpen.Click
        Dim dialog As New OpenFileDialog With {.Filter = "Run logs (*.GEF)|*.GEF", .InitialDirectory = Config.Instance.Application.Log.DefaultDir}
        If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim report As New TestReport
        ' The log is loaded into a fresh TestReport. On failure a message is shown and the report
        ' already displayed stays.
        If Utilities.FileControl.LoadDataCryptGz(dialog.FileName, report) Then
            ShowReport(report)
        Else
            MessageBox.Show("Unable to read the log " & dialog.FileName, "Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ButtonSaveTsv_Click(sender As Object, e As EventArgs) Handles ButtonSaveTsv.Click
        ' Always asks the user where to save.
        If _report IsNot Nothing Then CreateLogReportTsf(_report, True)
    End Sub

    ''' <summary>
    ''' Writes the report's samples as tab-separated text named after its log: in
    ''' DefaultReportsPath, or where the user chooses when ask is True. Returns the file written,
    ''' or Nothing.
    ''' </summary>
    Public Function CreateLogReportTsf(ByVal report As TestReport, ByVal ask As Boolean) As String
        ' The default is DefaultReportsPath (concatenated directly) plus the log's name with .tsv,
        ' e.g. run.GEF becomes run.tsv, or Report.tsv when there is no name.
        Dim path As String = DefaultPaths.DefaultReportsPath & IO.Path.ChangeExtension(If(report.TestDateFile = "", "Report", report.TestDateFile), ".tsv")
        If ask Then
            Dim dialog As New SaveFileDialog With {.Filter = "Tab separated (*.tsv)|*.tsv", .FileName = IO.Path.GetFileName(path), .InitialDirectory = DefaultPaths.DefaultReportsPath}
            If dialog.ShowDialog() <> DialogResult.OK Then Return Nothing
            path = dialog.FileName
        End If
        Dim text As New StringBuilder
        ' The first line holds label and value pairs for the run; the second holds the column
        ' titles for the samples.
        text.AppendLine(String.Join(vbTab, {"Profile", report.ProfileRun, "Unit", report.UnitType & report.UnitVariant, "Serial", report.UnitSerialPrefix & report.UnitSerial, "Date", report.TestDateTime.ToString("yyyy-MM-dd HH:mm:ss"), "Tested by", report.TestedBy}))
        text.AppendLine(String.Join(vbTab, {"Time (s)", "Temperature", "Set temperature", "Segment", "Heater power", "Cooler power", "FPSC status"}))
        For Each sample As RunData In report.RecordedData
            ' Time is written as whole seconds; the other values use their default ToString.
            text.AppendLine(String.Join(vbTab, {sample.RecordedTime.TotalSeconds.ToString("0"), sample.Temperature.ToString(), sample.SetTemp.ToString(),
                                                sample.StepNumber.ToString(), sample.HeaterPower.ToString(), sample.CoolerPower.ToString(), sample.FPSCStatus.ToString()}))
        Next
        Try
            ' CheckFolderExists is called on the path before writing. An exception from it or from
            ' the write shows a message and returns Nothing.
            Utilities.FileControl.CheckFolderExists(path)
            File.WriteAllText(path, text.ToString())
            Return path
        Catch ex As Exception
            MessageBox.Show("Unable to write " & path & ": " & ex.Message, "Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
End Class
