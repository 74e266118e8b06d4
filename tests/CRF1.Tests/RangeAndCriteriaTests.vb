Imports Xunit

''' <summary>
''' These tests work through the shared instances Config, Status, Criteria and AvailableProfiles, so
''' every value they assign stays set for any code that runs after them.
''' </summary>
Public Class RangeAndCriteriaTests
    <Fact>
    Public Sub DefaultDeviceTypeAcceptsOnlyHeadsOfTheRangeFile()
        Dim ranges As New RangeCriteria
        ' The test starts from the default ranges, then makes model 3 different and takes out the
        ' entry at index 7, so both a hit and a miss can be checked.
        Call New DefaultRange().Create(ranges)
        ranges.RangeModel(3).TemperatureRange.Min = -40
        ranges.RangeModel.RemoveAt(7)
        Config.Instance.RangeList = ranges

        ' The test expects "03" to select model 3. The -40 minimum set above shows that the range
        ' Config now holds is the edited model 3.
        Assert.True(Status.Instance.DefaultDeviceType("03"))
        Assert.True(Config.Instance.RangeExists)
        Assert.Equal(-40D, Config.Instance.Range.TemperatureRange.Min)
        Assert.Equal(25D, Config.Instance.Range.TemperatureRange.Max)
        Assert.Equal("Cooling", Config.Instance.Range.RateRange(RateRanges.Cooling).Type)

        ' Head "7" has been removed and "x" is not a head, so both lookups fail. The checks that
        ' follow show that a failed lookup keeps HeadProfile "03" and the model 3 range.
        Assert.False(Status.Instance.DefaultDeviceType("7"))
        Assert.False(Status.Instance.DefaultDeviceType("x"))
        Assert.Equal("03", Status.Instance.Device.HeadProfile)
        Assert.Equal(-40D, Config.Instance.Range.TemperatureRange.Min)
        ' After RemoveAt(7) the list still has an entry at index 7, yet HeadRange("7") is Nothing.
        ' The test therefore expects lookups to go by the head, not by list position.
        Assert.Null(Config.Instance.HeadRange("7"))
        ' Assert.Same expects HeadRange to return the very object in RangeModel, not a copy.
        Assert.Same(ranges.RangeModel(0), Config.Instance.HeadRange("0"))
    End Sub

    <Fact>
    Public Sub CommsAddrsFollowsTheUnitFirmwareElseTheFirstMap()
        Dim list As New EurothermConfigList
        Call New DefaultEurothermConfig().Create(list)
        Config.Instance.EurothermList = list
        Dim device As Status.Device_t = Status.Instance.Device
        device.FirmwareVersion = "2.61"
        Status.Instance.Device = device
        ' Firmware "2.61" picks the map whose CloneFileInfo address is 50706. A version no map
        ' lists, such as "9.99", falls back to the first map, "2.81".
        Assert.Equal(50706, Config.Instance.CommsAddrs.CloneFileInfo.Address)
        device.FirmwareVersion = "9.99"
        Status.Instance.Device = device
        Assert.Equal("2.81", Config.Instance.CommsAddrs.FirmwareVersion)
    End Sub

    <Fact>
    Public Sub CriteriaLookupsComeFromTheShippedFile()
        Dim c As Criteria = Criteria.Instance
        Assert.Equal(1, c.PartNo)
        Assert.Equal("Ramp", c.StepType("3", 1, 1))
        Assert.Equal("Dwell", c.StepType("9", 10, 2))
        Assert.Equal(2D, c.RampRateExp("0", 5, 3))
        Assert.Equal(1D, c.TempTolerance("3", 2, 1))
        Assert.Equal(10D, c.DwellExpected("3", 2, 2))
        Assert.Equal(0.2D, c.RateTolerance("3", 2, 1))

        ' Lookups that find nothing return "0" or 0 and do not throw. The cases are head "42",
        ' head "Flat", 11 in the second argument and 9 in the third.
        Assert.Equal("0", c.StepType("42", 1, 1))
        Assert.Equal(0D, c.RampRateExp("Flat", 1, 1))
        Assert.Equal(0D, c.TempTolerance("3", 11, 1))
        Assert.Equal(0D, c.DwellExpected("3", 1, 9))
    End Sub

    <Fact>
    Public Sub UsageComesFromTheShippedFileAndIsNoneForUnknownProfiles()
        Assert.Equal(AvailableProfiles.Usage.User, AvailableProfiles.Instance.GetUsage("1", "2", 0))
        Assert.Equal(AvailableProfiles.Usage.Manufacture, AvailableProfiles.Instance.GetUsage("1", "B", 9))
        ' For head "1", usage is listed for the third argument 0 through 9; 10 gives None, as does
        ' the unknown head "77".
        Assert.Equal(AvailableProfiles.Usage.None, AvailableProfiles.Instance.GetUsage("1", "2", 10))
        Assert.Equal(AvailableProfiles.Usage.None, AvailableProfiles.Instance.GetUsage("77", "A", 0))
    End Sub
End Class
