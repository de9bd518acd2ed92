Public Class UpdateTests
    Inherits ProgramTest

    Private ReadOnly updates As String

    Public Sub New(server As ServerFixture)
        updates = Path.Combine(server.Data, "updates")
        ' Overwriting is needed because xUnit builds a new instance for each test, so the copy
        ' from an earlier test is already there.
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "newer", "GARVETRA-LIVE-Transfer.exe"), Path.Combine(updates, "GARVETRA-LIVE-Transfer.exe"), True)
    End Sub

    Private Sub List(ParamArray rows As String())
        ' Rows are joined with LF, the separator NewerFiles splits on. The trailing LF yields an
        ' empty last row, which NewerFiles skips because its name is "".
        IO.File.WriteAllText(Path.Combine(updates, "update.dat"), String.Join(vbLf, rows) & vbLf)
    End Sub

    Private Shared Function Version(folder As String) As String
        ' This is the same FileVersion that IsNewer parses for the local file.
        Return FileVersionInfo.GetVersionInfo(Path.Combine(folder, "GARVETRA-LIVE-Transfer.exe")).FileVersion
    End Function

    ''' <summary>Job 4: on a first start the configuration window installs the newer file, keeps the old one, ends and starts again.</summary>
    <Fact>
    Public Sub ConfigurationInstallsUpdateAndRestarts()
        List("GARVETRA-LIVE-Transfer.exe;9.0.0.0")
        Dim folder = Install()
        Try
            Dim program = Start(folder)
            Assert.True(Ended(program))
            Assert.Equal("9.0.0.0", Version(folder))
            Assert.Equal("1.0.0.0", FileVersionInfo.GetVersionInfo(Path.Combine(folder, "GARVETRA-LIVE-Transfer.exe.old")).FileVersion)
            Assert.True(Answer("^WICHTIGER HINWEIS$"))
            Assert.True(Shows("Konfiguration$"))
        Finally
            IO.File.Delete(Path.Combine(updates, "update.dat"))
        End Try
    End Sub

    ''' <summary>Job 5: a command-line job only tells of the new version and ends without uploading.</summary>
    <Fact>
    Public Sub CommandLineJobTellsOfNewVersion()
        List("GARVETRA-LIVE-Transfer.exe;9.0.0.0")
        Dim folder = Install("[login]", "name1_name=Anna", "name1_token=" & TokenA)
        Dim pdf = Path.Combine(folder, "neu.pdf")
        IO.File.WriteAllText(pdf, "%PDF")
        Try
            Dim program = Start(folder, "name1", pdf)
            Assert.True(Answer(AppTitle))
            Assert.True(Ended(program))
            ' The job only reports the update, so the installed build keeps its own version.
            Assert.Equal("1.0.0.0", Version(folder))
        Finally
            IO.File.Delete(Path.Combine(updates, "update.dat"))
        End Try
    End Sub

    <Fact>
    Public Sub FileMissingOnServerLeavesProgramAsItWas()
        List("GARVETRA-LIVE-Transfer.exe;9.0.0.0", "fehlt.dll;1.0.0.0")
        Dim folder = Install("[settings]", "exeCopyInfo=1")
        Try
            Dim program = Start(folder)
            Assert.True(Answer(AppTitle))
            Assert.True(Shows("Konfiguration$"))
            Assert.Equal("1.0.0.0", Version(folder))
            Assert.False(IO.File.Exists(Path.Combine(folder, "GARVETRA-LIVE-Transfer.exe.old")))
        Finally
            IO.File.Delete(Path.Combine(updates, "update.dat"))
        End Try
    End Sub

    <Fact>
    Public Sub VersionRules()
        Dim exe = "GARVETRA-LIVE-Transfer.exe"
        Assert.True(AutoUpdate.AutoUpdate.IsNewer("fehlt.dll", "1.0.0.0"))
        Assert.True(AutoUpdate.AutoUpdate.IsNewer("fehlt.txt", ""))
        Assert.True(AutoUpdate.AutoUpdate.IsNewer(exe, "1.0.0.1"))
        Assert.False(AutoUpdate.AutoUpdate.IsNewer(exe, "1.0.0.0"))
        Assert.False(AutoUpdate.AutoUpdate.IsNewer(exe, "0.9"))
        Assert.False(AutoUpdate.AutoUpdate.IsNewer(exe, ""))
    End Sub

End Class
