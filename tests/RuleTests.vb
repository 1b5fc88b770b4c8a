''' <summary>
''' The rules that the context-menu run rests on, through a form instance's public functions.
''' </summary>
Public Class RuleTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own form and empty folder,
    ''' and Dispose removes both.
    ''' </summary>
    Private ReadOnly form As New frmRenameLikeLegalDoes()
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    <Fact>
    Public Sub CheckFileExistsPlacesTheDateAndNumbersClashes()
        Dim today As String = Now.ToString("yyyyMMdd")
        Dim filePath As String = Path.Combine(folder, "my report.txt")
        WriteSettings("suffix")
        ' Suffix puts underscore and date between name and extension; no clash file exists yet.
        Assert.Equal(Path.Combine(folder, "my report_" & today & ".txt"), form.CheckFileExists(filePath))
        WriteSettings("prefix")
        File.WriteAllText(Path.Combine(folder, today & "_my report.txt"), "")
        ' Once the prefixed name exists, a clash number follows the date, rising to 3 when 2 is
        ' also taken.
        Assert.Equal(Path.Combine(folder, today & "_2_my report.txt"), form.CheckFileExists(filePath))
        File.WriteAllText(Path.Combine(folder, today & "_2_my report.txt"), "")
        Assert.Equal(Path.Combine(folder, today & "_3_my report.txt"), form.CheckFileExists(filePath))
        WriteSettings("middle")
        ' The location middle gives an empty string rather than a path.
        Assert.Equal("", form.CheckFileExists(filePath))
    End Sub

    <Fact>
    Public Sub IsFileLockedRejectsBadPathsAndSeesAnOpenHandle()
        ' Bad paths throw rather than reading as locked or unlocked.
        Assert.Throws(Of ArgumentException)(Sub() form.IsFileLocked(""))
        Assert.Throws(Of FileNotFoundException)(Sub() form.IsFileLocked(Path.Combine(folder, "missing.txt")))
        Dim filePath As String = Path.Combine(folder, "held.txt")
        File.WriteAllText(filePath, "")
        ' Even a handle from this same process, sharing nothing, reads as locked.
        Using File.Open(filePath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.True(form.IsFileLocked(filePath))
        End Using
        Assert.False(form.IsFileLocked(filePath))
    End Sub

    <Fact>
    Public Sub ReadRegValueGivesNothingForAMissingValue()
        WriteSettings("prefix")
        ' A missing value gives Nothing, not an exception.
        Assert.Null(form.ReadRegValue(VerbKey, "Missing"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

End Class
