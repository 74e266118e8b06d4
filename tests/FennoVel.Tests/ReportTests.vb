Imports System.IO
Imports CRF1
Imports Xunit

''' <summary>
''' The report of a run and the report designer, with a run made up of samples.
''' </summary>
<Collection("Program")>
Public Class ReportTests
    ''' <summary>
    ''' The fixture comes through the "Program" collection, so these tests and SettingsTests never
    ''' run in parallel and see each other's changes to the form, the driver and Config.Instance.
    ''' </summary>
    Private ReadOnly _p As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        _p = fixture
    End Sub

    ''' <summary>
    ''' A run of a profile like the unit's fourth: start at 20, ramp at 1 °C/min to 16, hold 10
    ''' minutes, ramp at 2 °C/min to -40; the first ramp takes the minutes given.
    ''' </summary>
    Private Shared Function Run(ByVal firstRampMinutes As Integer) As TestReport
        ' The recipe has three middle segments, two Temperature ramps around a Duration hold, and
        ' the analysis grid gets one row for each of them.
        Dim program As New Recipe.Program With {.Profile = New Recipe.Profile With {.Name = "Profile 4", .HeadNumber = 3}}
        program.Segments = New List(Of Recipe.Segments) From {
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.FirstSeg, .TargetSP = 20},
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.Temperature, .TargetSP = 16, .RampRate = 1},
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.Duration, .TargetSP = 16, .Duration = TimeSpan.FromMinutes(10)},
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.Temperature, .TargetSP = -40, .RampRate = 2},
            New Recipe.Segments With {.SegType = Recipe.Segments.SegmentType.EndProgram}}
        ' These header values are what the report text box and the PDF text are checked against,
        ' such as "Profile 4" and the serial prefix "201531".
        Dim report As New TestReport With {.ProfileRun = "Profile 4", .ProfileID = 3, .UnitType = "CZ-", .UnitVariant = "3", .UnitSerial = "42",
                                           .UnitSerialPrefix = "201531", .TestedBy = "sysadmin", .TestDateTime = New DateTime(2026, 12, 15, 10, 0, 0),
                                           .ProgramRecipe = program, .TestDateFile = "run.GEF"}
        ' t counts minutes across all three loops, so sample times follow on. With
        ' firstRampMinutes = 4 the hold starts at 5 min and the last ramp at 16 min.
        Dim t As Integer = 0
        ' This loop takes firstRampMinutes + 1 samples from 20 down to 16. For 4 they read 20, 19,
        ' 18, 17 and 16, matching the set 1 °C/min. For 8 they fall 0.5 °C each minute. A value of
        ' 0 divides by zero.
        For m As Integer = 0 To firstRampMinutes
            Dim temp As Decimal = 20 - 4D * m / firstRampMinutes
            ' The fourth argument is the step number that RemoveAll filters on later, and the
            ' fifth is the elapsed time.
            report.AddData(temp, temp, 0, 1, TimeSpan.FromMinutes(t), 0, 50, 1)
            t += 1
        Next
        ' The eleven hold samples read 16.2 against a setpoint of 16, and the analysis passes that
        ' 0.2 deviation.
        For m As Integer = 0 To 10
            report.AddData(16.2D, 16, 0, 2, TimeSpan.FromMinutes(t), 0, 5, 1)
            t += 1
        Next
        ' The twenty-nine samples run from 16 down to 16 - 2 * 28 = -40, at the set 2 °C/min.
        For m As Integer = 0 To 28
            report.AddData(16 - 2D * m, 16 - 2D * m, 0, 3, TimeSpan.FromMinutes(t), 0, 80, 1)
            t += 1
        Next
        Return report
    End Function

    ''' <summary>
    ''' Clicking the report button puts the report screen first in PanelMain. The cast throws if
    ''' another control is there.
    ''' </summary>
    Private Function Report() As UC_Report
        _p.Form.BtnReport.PerformClick()
        Return CType(_p.Form.PanelMain.Controls(0), UC_Report)
    End Function

    <Fact>
    Public Sub ASavedLogShowsItsDetailsAndPassesItsCriteria()
        Dim log As String = Path.Combine(_p.Home, "saved.GEF")
        ' The run passes through the encrypted, compressed log and back, so the report is built
        ' from what LoadDataCryptGz rebuilt.
        Utilities.FileControl.SaveDataCryptGz(log, Run(4))
        Dim loaded As New TestReport
        Assert.True(Utilities.FileControl.LoadDataCryptGz(log, loaded))
        _p.Run(Sub()
                   Dim r As UC_Report = Report()
                   r.ShowReport(loaded)
                   Assert.Contains("Profile: Profile 4", r.Controls.OfType(Of TextBox).First().Text)
                   Assert.Equal(3, r.DataGridViewAnalysis.Rows.Count)
                   Assert.All(r.DataGridViewAnalysis.Rows.Cast(Of DataGridViewRow), Sub(row) Assert.Equal("Pass", row.Cells(9).Value))
                   ' Column 3 is the measured rate to two decimals. The first ramp falls 4 °C in 4
                   ' minutes, which gives 1.00.
                   Assert.Equal("1.00", r.DataGridViewAnalysis.Rows(0).Cells(3).Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub ARampTooSlowOrATemperatureTooFarFails()
        _p.Run(Sub()
                   Dim r As UC_Report = Report()
                   ' With 8 minutes the measured rate is 4 / 8 = 0.5 °C/min against a set 1, so
                   ' the first ramp fails while the hold still passes.
                   Dim slow As List(Of DetailsTestReportDetails) = r.AnalyseSegments(Run(8))
                   Assert.False(slow(0)._passOrFail)
                   Assert.Equal(0.5D, slow(0)._measureRampRate)
                   Assert.True(slow(1)._passOrFail)
                   Dim drifting As TestReport = Run(4)
                   ' Index 8 is the fourth hold sample, because indices 0 to 4 belong to the first
                   ' ramp. Reading 18 against 16 makes the largest deviation 2, so the hold fails.
                   drifting.RecordedData(8).Temperature = 18
                   Dim result As List(Of DetailsTestReportDetails) = r.AnalyseSegments(drifting)
                   Assert.False(result(1)._passOrFail)
                   Assert.Equal(2D, result(1)._maxTempDev)
               End Sub)
    End Sub

    <Fact>
    Public Sub ARampWithoutSamplesShowsNoMeasuredRate()
        Dim stopped As TestReport = Run(4)
        stopped.RecordedData.RemoveAll(Function(sample) sample.StepNumber = 3)
        _p.Run(Sub()
                   Dim r As UC_Report = Report()
                   r.ShowReport(stopped)
                   Dim lastRamp As DataGridViewRow = r.DataGridViewAnalysis.Rows(2)
                   ' With no samples the measured-rate cell is empty rather than zero, while
                   ' column 2 still shows the set rate.
                   Assert.Equal("", lastRamp.Cells(3).Value)
                   Assert.Equal("2.00", lastRamp.Cells(2).Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub DesignedHeaderAndTheRunAppearInThePdfAndTheTsv()
        Dim logo As String = Path.Combine(_p.Home, "logo.png")
        Using bmp As New Drawing.Bitmap(40, 20)
            bmp.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        _p.Run(Sub()
                   _p.Form.BtnReportDesign.PerformClick()
                   ' These are the designer's header areas in control order. The first gets text
                   ' and the second gets the logo.
                   Dim areas As UC_TemplateSetup() = _p.Form.PanelMain.Controls(0).Controls.OfType(Of UC_TemplateSetup).ToArray()
                   areas(0).RbText.Checked = True
                   areas(0).TbText.Text = "Cryo Lab 4"
                   areas(1).RbLogo.Checked = True
                   Config.Instance.Application.ReportTemplate.Area.Index = AreaInfo.Psn.SECOND
                   Config.Instance.Application.ReportTemplate.Area.ImageFilename = "logo.png"
                   Config.Instance.Application.ReportTemplate.Area.CopyImage(logo)
                   ' Closing the designer writes the template to App.xml.
                   CType(_p.Form.PanelMain.Controls(0), UC_ReportDesigner).Closing()
               End Sub)
        ' Loading App.xml into a fresh ApplicationConfig and swapping it in acts as a restart, so
        ' the PDF uses only what was persisted.
        Dim restarted As New ApplicationConfig
        Assert.True(Utilities.FileControl.LoadDataXml(Path.Combine(_p.Home, "CRF Controller", "Config", "App.xml"), restarted))
        Config.Instance.Application = restarted

        Dim pdf As String = Path.Combine(_p.Home, "run.pdf")
        Dim tsv As String = Nothing
        _p.Run(Sub()
                   Dim r As UC_Report = Report()
                   r.ShowReport(Run(4))
                   r.SavePdf(pdf)
                   tsv = r.CreateLogReportTsf(Run(4), False)
               End Sub)
        ' pdftotext and pdfimages must be on the PATH. The "-" argument sends the text to standard
        ' output for Tool to return.
        Dim text As String = Tool("pdftotext", """" & pdf & """ -")
        Assert.Contains("Cryo Lab 4", text)
        Assert.Contains("Run Report", text)
        Assert.Contains("201531", text)
        Assert.Contains("Segment", text)
        Assert.Contains("Pass", text)
        ' pdfimages -list prints one line per image. Soft-mask lines are left out, so only drawn
        ' images are counted.
        Assert.Equal(2, Tool("pdfimages", "-list """ & pdf & """").Split(CChar(vbLf)).Count(Function(line) line.Contains(" image ") AndAlso Not line.Contains("smask")))
        Dim lines As String() = File.ReadAllLines(tsv)
        ' The file has two header lines, then one line per sample: 5 first-ramp, 11 hold and 29
        ' last-ramp samples.
        Assert.Equal(2 + 5 + 11 + 29, lines.Length)
        ' lines(3) is the second sample (m = 1). Its 1 minute is written as 60, followed by 19 as
        ' both temperatures and step 1.
        Assert.Equal({"60", "19", "19", "1", "0", "50", "1"}, lines(3).Split(CChar(vbTab)))
    End Sub

    ''' <summary>
    ''' A PDF into a folder that cannot exist, and a header image into a template folder that
    ''' cannot exist (both under a file): each is told to the user and nothing is kept.
    ''' </summary>
    <Fact>
    Public Sub FilesThatCannotBeWrittenAreReportedAndNotKept()
        ' This is an existing file, so no path beneath it can ever be created.
        Dim blocker As String = Path.Combine(_p.Home, "blocker.bmp")
        File.WriteAllText(blocker, "")
        Dim templates As String = Config.Instance.Application.Report.TemplateDir
        Config.Instance.Application.Report.TemplateDir = blocker & "/"
        _p.Driver.Messages.Clear()
        ' The queued path is the image that the logo button picks up. The last assertion shows its
        ' name is not kept after the failed copy.
        _p.Driver.FilePaths.Enqueue(blocker)
        Dim kept As String = Nothing
        _p.Run(Sub()
                   Dim r As UC_Report = Report()
                   r.ShowReport(Run(4))
                   r.SavePdf(Path.Combine(blocker, "run.pdf"))
                   _p.Form.BtnReportDesign.PerformClick()
                   Dim area As UC_TemplateSetup = _p.Form.PanelMain.Controls(0).Controls.OfType(Of UC_TemplateSetup).Last()
                   area.RbLogo.Checked = True
                   area.BtnClick.PerformClick()
                   kept = Config.Instance.Application.ReportTemplate.Area.ImageFilename
               End Sub)
        ' The setting is restored before any assertion, so a failed assertion cannot leave the
        ' shared configuration pointing under the file.
        Config.Instance.Application.Report.TemplateDir = templates
        Assert.Equal(2, _p.Driver.Messages.Count)
        Assert.StartsWith("Unable to write " & Path.Combine(blocker, "run.pdf"), _p.Driver.Messages(0))
        Assert.StartsWith("Unable to copy the image", _p.Driver.Messages(1))
        Assert.NotEqual("blocker.bmp", kept)
    End Sub

    Private Shared Function Tool(ByVal name As String, ByVal args As String) As String
        Dim info As New ProcessStartInfo(name, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            ' Reading all output before WaitForExit keeps the child process from blocking on a
            ' full pipe.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function
End Class
