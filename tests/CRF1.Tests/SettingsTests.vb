Imports System.IO
Imports Utilities
Imports Xunit

''' <summary>
''' The settings files as FormMain reads them: App.xml and Address.xml in DefaultConfigPath,
''' Range.xml in AppFolder/Resources; a missing file is written from the defaults.
''' </summary>
Public Class SettingsTests
    Shared Sub New()
        ' The shared constructor points XDG_CONFIG_HOME at a new temp folder before any test reads
        ' DefaultPaths. The first assertion in the test expects DefaultConfigPath under that
        ' folder, so the test never writes to the real config folder.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), "crf-home-" & Guid.NewGuid().ToString("N")))
    End Sub

    Private Shared ReadOnly Property AppPath As String
        Get
            Return DefaultPaths.DefaultConfigPath & "App.xml"
        End Get
    End Property

    Private Shared ReadOnly Property AddressPath As String
        Get
            Return DefaultPaths.DefaultConfigPath & "Address.xml"
        End Get
    End Property

    Private Shared ReadOnly Property RangePath As String
        Get
            Return DefaultPaths.AppFolder & "Resources/Range.xml"
        End Get
    End Property

    <Fact>
    Public Sub DefaultsAreWrittenThenReadBackAndAnEditedRangeFileLoads()
        Assert.StartsWith(Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), DefaultPaths.DefaultConfigPath)
        Assert.EndsWith(Path.DirectorySeparatorChar, DefaultPaths.DefaultLogPath)
        ' Range.xml is deleted first, so the file read back below is the one written from the
        ' defaults in this test.
        File.Delete(RangePath)

        ' SaveDataXml creates any missing folder on the path, so these saves work in the new temp
        ' folder.
        Assert.True(FileControl.SaveDataXml(AppPath, New ApplicationConfig))
        Dim addresses As New EurothermConfigList
        Call New DefaultEurothermConfig().Create(addresses)
        Assert.True(FileControl.SaveDataXml(AddressPath, addresses))
        Dim ranges As New RangeCriteria
        Call New DefaultRange().Create(ranges)
        Assert.True(FileControl.SaveDataXml(RangePath, ranges))

        ' DeviceID is preset to 9 so the next check shows that LoadDataXml replaced the object:
        ' the 1 can only have come from the file written from the defaults.
        Dim app As New ApplicationConfig With {.DeviceID = 9}
        Assert.True(FileControl.LoadDataXml(AppPath, app))
        Assert.Equal(1, app.DeviceID)
        Assert.Equal(9600, app.Comms.Baud)
        Assert.Equal(DefaultPaths.DefaultLogPath, app.Log.DefaultDir)
        Assert.Equal({"1"}, app.CRF1CloneFile)
        ' Format.Convert joins the date parts with the given separator, so 15 December 2026 with
        ' "_" gives "2026_12_15".
        Assert.Equal("2026_12_15", app.Format.Convert(New DateTime(2026, 12, 15), "_"))

        Dim readAddresses As New EurothermConfigList
        Assert.True(FileControl.LoadDataXml(AddressPath, readAddresses))
        ' The firmware maps come back in the order they were saved: 2.81, 2.70, 2.61.
        Assert.Equal({"2.81", "2.70", "2.61"}, readAddresses.ConfigList.Select(Function(c) c.FirmwareVersion))
        Assert.Equal(50796, readAddresses.ConfigList(0).CloneFileInfo.Address)
        Assert.Equal(EurothermConfigData.DataType.Float32IEE, readAddresses.ConfigList(1).SegTimeRemaining.Type)
        ' This checks the raw XML text, not the loaded object: the file must contain an attribute
        ' Type="DBL".
        Assert.Contains("Type=""DBL""", File.ReadAllText(AddressPath))

        Dim readRanges As New RangeCriteria
        Assert.True(FileControl.LoadDataXml(RangePath, readRanges))
        ' The default ranges hold 10 models. Head 9 is named "Variable", and model 4 has a minimum
        ' heating rate of 0.12.
        Assert.Equal(10, readRanges.RangeModel.Count)
        Assert.Equal("Variable", readRanges.Head9.Text)
        Assert.Equal(0.12D, readRanges.RangeModel(4).RateRange(RateRanges.Heating).Min)

        ' The raw XML is edited as text, as a hand edit would be, to show that an edited Range.xml
        ' still loads. Replace changes every <Text>Flat</Text> in the file.
        File.WriteAllText(RangePath, File.ReadAllText(RangePath).Replace("<Text>Flat</Text>", "<Text>Flat plate</Text>"))
        Dim edited As New RangeCriteria
        Assert.True(FileControl.LoadDataXml(RangePath, edited))
        Assert.Equal("Flat plate", edited.Head3.Text)
    End Sub

    <Fact>
    Public Sub ReportAreasKeepTheirOwnTextAndImageAcrossSaving()
        Dim app As New ApplicationConfig
        ' The template folder is unique to this run and ends with a separator, because the image
        ' path is later built by plain concatenation with sPosition.
        app.Report.TemplateDir = Path.Combine(Path.GetTempPath(), "crf-tpl-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        ' Config.Instance.Application is set to the object under test before the area is used, and
        ' set again to the loaded object before the area is checked.
        Config.Instance.Application = app
        Dim logo As String = Path.GetTempFileName()
        File.WriteAllBytes(logo, {1, 2, 3})

        ' Index picks which area position DisplayText and ImageFilename apply to. FIRST gets text
        ' and SECOND gets an image.
        app.ReportTemplate.Area.Index = AreaInfo.Psn.FIRST
        app.ReportTemplate.Area.DisplayText = "Lab 4"
        app.ReportTemplate.Area.Index = AreaInfo.Psn.SECOND
        ' The image stays invalid even after ImageFilename is set; only CopyImage makes it valid,
        ' by copying the file in.
        Assert.False(app.ReportTemplate.Area.IsImageValid)
        app.ReportTemplate.Area.ImageFilename = "logo.bmp"
        Assert.False(app.ReportTemplate.Area.IsImageValid)
        app.ReportTemplate.Area.CopyImage(logo)

        ' Writing App.xml into the template folder keeps the real config App.xml out of this test.
        Dim appXml As String = Path.Combine(app.Report.TemplateDir, "App.xml")
        FileControl.SaveDataXml(appXml, app)
        Dim loaded As New ApplicationConfig
        FileControl.LoadDataXml(appXml, loaded)
        Config.Instance.Application = loaded
        Dim area As AreaInfo = loaded.ReportTemplate.Area

        area.Index = AreaInfo.Psn.FIRST
        ' sPosition is the position's name as text. For SECOND, the image is expected at
        ' TemplateDir & "SECOND".
        Assert.Equal("FIRST", area.sPosition)
        Assert.True(area.IsTextValid)
        Assert.False(area.IsImageValid)
        Assert.Equal("Lab 4", area.DisplayText)
        area.Index = AreaInfo.Psn.SECOND
        Assert.False(area.IsTextValid)
        Assert.True(area.IsImageValid)
        ' The bytes {1, 2, 3} read back show that the file was copied, under the position's name,
        ' into the template folder.
        Assert.Equal({1, 2, 3}, File.ReadAllBytes(loaded.Report.TemplateDir & area.sPosition).Select(Function(b) CInt(b)))
    End Sub
End Class
