Imports Xunit

Public Class SysInfoTests
    <Fact>
    Public Sub EachGroupFillsOnlyItsOwnListFromThisMachine()
        Dim info As New SysInfo

        ' Each Read fills its own list and empties the list of the group read before, which the
        ' Empty checks after each call confirm.
        info.Read(SysInfo.GetInfo.OperatingSystem)
        Assert.Equal(1, info.OSList.Count)
        Assert.False(String.IsNullOrEmpty(info.OSList(0).Name))
        Assert.Contains("Service Pack 0.0", info.OSList(0).Version)
        Assert.Empty(info.ProcList)

        info.Read(SysInfo.GetInfo.Processor)
        ' There is one entry per logical processor reported by the runtime.
        Assert.Equal(Environment.ProcessorCount, info.ProcList.Count)
        Assert.False(String.IsNullOrEmpty(info.ProcList(0).Name))
        Assert.Empty(info.OSList)

        info.Read(SysInfo.GetInfo.MotherBoard)
        Assert.Equal(1, info.MBList.Count)
        Assert.Empty(info.ProcList)

        info.Read(SysInfo.GetInfo.HardDrive)
        Assert.NotEmpty(info.HDList)
        ' Size and Remain are strings parsed as numbers. Free space must be positive and no larger
        ' than the size.
        Assert.True(CLng(info.HDList(0).Size) >= CLng(info.HDList(0).Remain))
        Assert.True(CLng(info.HDList(0).Remain) > 0)
        Assert.Empty(info.MBList)
    End Sub

    <Fact>
    Public Sub AllFillsEveryList()
        Dim info As New SysInfo
        info.Read(SysInfo.GetInfo.All)
        Assert.NotEmpty(info.OSList)
        Assert.NotEmpty(info.ProcList)
        Assert.NotEmpty(info.MBList)
        Assert.NotEmpty(info.HDList)
    End Sub
End Class
