Imports System.IO
Imports CRF1
Imports Comms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The programs as the unit holds them, and the run log as it is saved.
''' </summary>
<Collection("Program")>
Public Class RecipeTests
    <Fact>
    Public Sub EverySegmentTypeIsWrittenAndReadBackThroughTheUnit()
        ' This test uses its own unit on its own port and talks to Serial without the form; the
        ' configured port is swapped in and put back in Finally.
        Dim port As String = Config.Instance.Application.Comms.Port
        Using unit As New CrfDeviceStandIn()
            Config.Instance.Application.Comms.Port = unit.PortPath
            Assert.True(Serial.Instance.OpenFendelia())
            Try
                Dim written As New List(Of Recipe.Segments)
                ' One segment of each listed type; the targets step by one from -10.5, and Alarm
                ' is set on odd positions, so a mix-up between segments would show.
                For Each type As Recipe.Segments.SegmentType In {Recipe.Segments.SegmentType.FirstSeg, Recipe.Segments.SegmentType.Temperature,
                        Recipe.Segments.SegmentType.Duration, Recipe.Segments.SegmentType.dataPoint, Recipe.Segments.SegmentType.AbsoluteTemp,
                        Recipe.Segments.SegmentType.PgmInstruction, Recipe.Segments.SegmentType.Loop, Recipe.Segments.SegmentType.Terminate}
                    Dim segment As New Recipe.Segments With {.SegType = type, .TargetSP = -10.5D + written.Count, .RampRate = 1.25D,
                                                             .Duration = TimeSpan.FromSeconds(90), .Alarm = written.Count Mod 2 = 1}
                    segment.EventOuts.SetValue(Recipe.EventOut.BitOffsets.PlatenHeaterOn)
                    ' The Loop segment's RampRate is set to 513, and that value must read back
                    ' unchanged.
                    If type = Recipe.Segments.SegmentType.Loop Then segment.RampRate = 2 * 256 + 1
                    written.Add(segment)
                Next
                ' Writes go through index 6 and reads through number 7; the test expects both to
                ' reach the same unit program.
                Recipe.Program.SelectProgID(6)
                Dim msg As String = ""
                Dim r(256) As Byte
                For idx As Integer = 0 To written.Count - 1
                    Assert.False(written(idx).WriteFendelia(idx, msg), msg)
                    ' The copy call must succeed after every segment write.
                    Assert.Equal("", Serial.Instance.CopyProfileFendelia(0, 7, "Profile 7", r))
                Next
                Dim profile As New Recipe.Profile With {.Name = "Vials", .HeadNumber = 2}
                Assert.False(profile.UpdateFendelia(6, msg), msg)

                Dim read As New Recipe.Profile
                Assert.False(read.ReadFendelia(7, msg), msg)
                Assert.Equal("Vials", read.Name)
                Assert.Equal(2, read.HeadNumber)
                For idx As Integer = 0 To written.Count - 1
                    Dim segment As New Recipe.Segments
                    Assert.False(segment.ReadFendelia(7, idx, msg), msg)
                    ' A Terminate segment reads back as EndProgram; every other type reads back as
                    ' written.
                    Assert.Equal(If(written(idx).SegType = Recipe.Segments.SegmentType.Terminate, Recipe.Segments.SegmentType.EndProgram, written(idx).SegType), segment.SegType)
                    Assert.Equal(written(idx).TargetSP, segment.TargetSP)
                    Assert.Equal(written(idx).Alarm, segment.Alarm)
                    Assert.True(segment.EventOuts.GetValue(Recipe.EventOut.BitOffsets.PlatenHeaterOn))
                    ' Only the bit that was set comes back; LoadLight must stay off.
                    Assert.False(segment.EventOuts.GetValue(Recipe.EventOut.BitOffsets.LoadLight))
                Next
                ' Positions 1, 2 and 6 are the Temperature, Duration and Loop segments, whose
                ' rate, duration and 513 are checked.
                Dim ramp As New Recipe.Segments, hold As New Recipe.Segments, repeat As New Recipe.Segments
                ramp.ReadFendelia(7, 1, msg)
                hold.ReadFendelia(7, 2, msg)
                repeat.ReadFendelia(7, 6, msg)
                Assert.Equal(1.25D, ramp.RampRate)
                Assert.Equal(TimeSpan.FromSeconds(90), hold.Duration)
                Assert.Equal(513D, repeat.RampRate)
                ' Eight segments were written (0 to 7), so reading index 8 fails: True with this
                ' message.
                Assert.True(New Recipe.Segments().ReadFendelia(7, 8, msg))
                Assert.Equal("Bad length in H", msg)
            Finally
                Serial.Instance.CloseFendelia()
                Config.Instance.Application.Comms.Port = port
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub BackupsAndRunLogsReadBackEqual()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "crf-recipe-" & Guid.NewGuid().ToString("N"))
        Dim programs As New Recipe.AllPrograms
        programs.Program(4).Profile.Name = "Straws"
        ' An inserted segment and a renamed profile must survive the save and load.
        programs.Program(4).Segments.Insert(1, New Recipe.Segments With {.TargetSP = -35, .RampRate = 0.5D})
        Assert.True(Recipe.AllPrograms.SaveData(Path.Combine(folder, "all.bck"), programs))
        Dim loaded As New Recipe.AllPrograms
        Assert.True(Recipe.AllPrograms.LoadData(Path.Combine(folder, "all.bck"), loaded))
        Assert.Equal("Straws", loaded.Program(4).Profile.Name)
        Assert.Equal(-35D, loaded.Program(4).Segments(1).TargetSP)
        ' A whole-set backup file is rejected by the single-program loader.
        Assert.False(Recipe.Program.LoadData(Path.Combine(folder, "all.bck"), New Recipe.Program))

        Dim report As New TestReport With {.TestedBy = "sysadmin", .ProfileRun = "Straws", .UnitSerial = "42", .ProgramRecipe = loaded.Program(4),
                                           .TestDateTime = New DateTime(2026, 12, 15, 9, 30, 0)}
        report.AddData(-12.25D, -12D, 30D, 2, TimeSpan.FromSeconds(61), 30D, 0D, 1)
        Dim log As String = Path.Combine(folder, "run.GEF")
        ' The run log goes through SaveDataCryptGz, and the report's time, recipe name and first
        ' recorded point must read back equal.
        Assert.True(Utilities.FileControl.SaveDataCryptGz(log, report))
        Dim back As New TestReport
        Assert.True(Utilities.FileControl.LoadDataCryptGz(log, back))
        Assert.Equal(report.TestDateTime, back.TestDateTime)
        Assert.Equal("Straws", back.ProgramRecipe.Profile.Name)
        Assert.Equal(-12.25D, back.RecordedData(0).Temperature)
        Assert.Equal(TimeSpan.FromSeconds(61), back.RecordedData(0).RecordedTime)
    End Sub
End Class
