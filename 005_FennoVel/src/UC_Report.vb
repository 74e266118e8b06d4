Imports System.IO
Imports System.Text
Imports CRF1

''' <summary>
''' The report of a run: the one just logged, or a saved log (.GEF) opened here. It shows the
''' run's details and graph, and saves the samples as tab-separated text.
''' </summary>
Public Class UC_Report
    Inherits UserControl

    Private _report As TestReport
    Private ReadOnly TextBoxDetails As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(10, 45), .Size = New Size(300, 260)}
    Private ReadOnly GraphReport As New ProfileGraphControl With {.Location = New Point(320, 45), .Size = New Size(540, 260)}
    Private WithEvents ButtonOpen As New Button With {.Text = "Open log...", .Location = New Point(10, 8), .AutoSize = True}
    Private WithEvents ButtonSaveTsv As New Button With {.Text = "Save TSV...", .Location = New Point(120, 8), .AutoSize = True}

    Public Sub New()
        Size = New Size(866, 320)
        Controls.AddRange({ButtonOpen, ButtonSaveTsv, TextBoxDetails, GraphReport})
    End Sub

    Public Sub SetSize(ByVal width As Integer, ByVal height As Integer)
        GraphReport.Size = New Size(Math.Max(200, width - GraphReport.Left - 10), Math.Max(150, height - GraphReport.Top))
        TextBoxDetails.Height = GraphReport.Height
    End Sub

    Public Sub Closing()
        GraphReport.TimerRequired = False
    End Sub

    ''' <summary>
    ''' Shows the run just logged each time the screen is shown.
    ''' </summary>
    Private Sub UC_Report_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent IsNot Nothing AndAlso Datalogging.Instance.Report.RecordedData.Count > 0 AndAlso Not Datalogging.Instance.IsLogging() Then
            ShowReport(Datalogging.Instance.Report)
        End If
    End Sub

    Public Sub ShowReport(ByVal report As TestReport)
        _report = report
        Dim details As New StringBuilder
        details.AppendLine("Unit: " & report.UnitType & " H" & report.UnitVariant)
        details.AppendLine("Serial: " & report.UnitSerialPrefix & report.UnitSerial)
        details.AppendLine("Profile: " & report.ProfileRun)
        details.AppendLine("Tested by: " & report.TestedBy)
        details.AppendLine("Date: " & report.TestDateTime.ToString("yyyy-MM-dd HH:mm"))
        details.AppendLine("Clone file: " & report.CloneFilePartNo & " issue " & report.CloneFilePartIssue)
        details.AppendLine("Samples: " & report.RecordedData.Count.ToString())
        details.AppendLine("Notes: " & report.Notes)
        TextBoxDetails.Text = details.ToString()
        GraphReport.ClearOldRecordedData()
        If report.ProgramRecipe IsNot Nothing Then GraphReport.UpdateProfile(report.ProgramRecipe.Segments, TimeSpan.Zero)
        GraphReport.AddRealDataInfo(report.RecordedData)
    End Sub

    Private Sub ButtonOpen_Click(sender As Object, e As EventArgs) Handles ButtonOpen.Click
        Dim dialog As New OpenFileDialog With {.Filter = "Run logs (*.GEF)|*.GEF", .InitialDirectory = Config.Instance.Application.Log.DefaultDir}
        If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim report As New TestReport
        If Utilities.FileControl.LoadDataCryptGz(dialog.FileName, report) Then
            ShowReport(report)
        Else
            MessageBox.Show("Unable to read the log " & dialog.FileName, "Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ButtonSaveTsv_Click(sender As Object, e As EventArgs) Handles ButtonSaveTsv.Click
        If _report IsNot Nothing Then CreateLogReportTsf(_report, True)
    End Sub

    ''' <summary>
    ''' Writes the report's samples as tab-separated text named after its log: in
    ''' DefaultReportsPath, or where the user chooses when ask is True. Returns the file written,
    ''' or Nothing.
    ''' </summary>
    Public Function CreateLogReportTsf(ByVal report As TestReport, ByVal ask As Boolean) As String
        Dim path As String = DefaultPaths.DefaultReportsPath & IO.Path.ChangeExtension(If(report.TestDateFile = "", "Report", report.TestDateFile), ".tsv")
        If ask Then
            Dim dialog As New SaveFileDialog With {.Filter = "Tab separated (*.tsv)|*.tsv", .FileName = IO.Path.GetFileName(path), .InitialDirectory = DefaultPaths.DefaultReportsPath}
            If dialog.ShowDialog() <> DialogResult.OK Then Return Nothing
            path = dialog.FileName
        End If
        Dim text As New StringBuilder
        text.AppendLine(String.Join(vbTab, {"Profile", report.ProfileRun, "Unit", report.UnitType & report.UnitVariant, "Serial", report.UnitSerialPrefix & report.UnitSerial, "Date", report.TestDateTime.ToString("yyyy-MM-dd HH:mm:ss"), "Tested by", report.TestedBy}))
        text.AppendLine(String.Join(vbTab, {"Time (s)", "Temperature", "Set temperature", "Segment", "Heater power", "Cooler power", "FPSC status"}))
        For Each sample As RunData In report.RecordedData
            text.AppendLine(String.Join(vbTab, {sample.RecordedTime.TotalSeconds.ToString("0"), sample.Temperature.ToString(), sample.SetTemp.ToString(),
                                                sample.StepNumber.ToString(), sample.HeaterPower.ToString(), sample.CoolerPower.ToString(), sample.FPSCStatus.ToString()}))
        Next
        Try
            Utilities.FileControl.CheckFolderExists(path)
            File.WriteAllText(path, text.ToString())
            Return path
        Catch ex As Exception
            MessageBox.Show("Unable to write " & path & ": " & ex.Message, "Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
End Class
