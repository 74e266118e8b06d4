Imports System.IO
Imports CRF1
Imports Xunit

<Collection("System event log")>
Public Class FileControlTests
    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own unused folder. The
    ''' folder is neither created here nor deleted.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "crf-files-" & Guid.NewGuid().ToString("N"))

    <Fact>
    Public Sub CryptGzLogReadsBackEqualAndIsNotPlainXml()
        Dim saved As New RangeCriteria
        Call New DefaultRange().Create(saved)
        ' The logs folder does not exist yet, so the save has to create it.
        Dim path As String = IO.Path.Combine(_folder, "logs", "run.GEF")

        Assert.True(FileControl.SaveDataCryptGz(path, saved))
        ' The element name is absent from the saved bytes, which shows the file is not plain XML.
        Assert.DoesNotContain("RangeModel", File.ReadAllText(path))

        Dim loaded As New RangeCriteria
        Assert.True(FileControl.LoadDataCryptGz(path, loaded))
        ' DefaultRange fills ten range models, and the tenth has a minimum of -90.
        Assert.Equal(10, loaded.RangeModel.Count)
        Assert.Equal("Flat", loaded.Head3.Text)
        Assert.Equal(-90D, loaded.RangeModel(9).TemperatureRange.Min)
    End Sub

    <Fact>
    Public Sub LoadFailsAndKeepsTargetOnMissingOrForeignFile()
        Dim target As New RangeCriteria
        target.Issue = "kept"
        Assert.False(FileControl.LoadDataXml(IO.Path.Combine(_folder, "none.xml"), target))
        Assert.False(FileControl.LoadDataCryptGz(IO.Path.Combine(_folder, "none.GEF"), target))

        Dim plain As String = IO.Path.Combine(_folder, "plain.xml")
        ' Both loaders return False on a plain XML file holding a Users object, and the target
        ' keeps its Issue value.
        FileControl.SaveDataXml(plain, New Users("a", "b", Users.UserLevel.Admin, "today"))
        Assert.False(FileControl.LoadDataCryptGz(plain, target))
        Assert.False(FileControl.LoadDataXml(plain, target))
        Assert.Equal("kept", target.Issue)
    End Sub

    <Fact>
    Public Sub CheckFolderExistsCreatesTheFolderOfAFileOrFolderPath()
        Dim logFile As String = Path.Combine(_folder, "net", "log.GEF")
        ' For a path that ends in a file name, only the parent folder is created and the file is
        ' not.
        Assert.True(FileControl.CheckFolderExists(logFile))
        Assert.True(Directory.Exists(Path.Combine(_folder, "net")))
        Assert.False(File.Exists(logFile))

        ' A trailing separator makes the whole path a folder, even with the dot in a.b.
        Dim folder As String = Path.Combine(_folder, "a.b", "c") & Path.DirectorySeparatorChar
        Assert.True(FileControl.CheckFolderExists(folder))
        Assert.True(Directory.Exists(folder))

        Dim blocker As String = Path.Combine(_folder, "blocker")
        File.WriteAllText(blocker, "x")
        ' The method returns False when the folder would lie under an existing file, and also for
        ' an empty path.
        Assert.False(FileControl.CheckFolderExists(Path.Combine(blocker, "sub") & Path.DirectorySeparatorChar))
        Assert.False(FileControl.CheckFolderExists(String.Empty))
    End Sub
End Class
