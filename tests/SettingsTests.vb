''' <summary>The settings as the program reads and writes them, in settings.ini beside the program.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' The test assembly's own folder holds settings.ini, and these tests call the settings code
    ''' directly in this process. Each test first overwrites the file so that nothing earlier leaks
    ''' in.
    ''' </summary>
    Private ReadOnly ini As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "settings.ini")

    <Fact>
    Public Sub EmptyIniValueFallsBackToDefault()
        IO.File.WriteAllText(ini, "[login]" & vbCrLf & "name1_name=" & vbCrLf & "name2_name=Bert" & vbCrLf)
        ' An empty value counts as unset: name1_name= gives the default, just as the absent
        ' name3_name does, while name2_name gives its stored value.
        Assert.Equal("vorgabe", GetSaveSetting.MyGetSetting(AppNameSetting, "login", "name1_name", "vorgabe"))
        Assert.Equal("vorgabe", GetSaveSetting.MyGetSetting(AppNameSetting, "login", "name3_name", "vorgabe"))
        Assert.Equal("Bert", GetSaveSetting.MyGetSetting(AppNameSetting, "login", "name2_name", "vorgabe"))
    End Sub

    <Fact>
    Public Sub VaultPasswordIsStoredEncrypted()
        IO.File.WriteAllText(ini, "")
        Dim settings As New MySettings()
        settings.passwordTresor = "geheim ä"
        ' The non-ASCII ä must survive the round trip, and the plain word must not appear in the
        ' file.
        Assert.DoesNotContain("geheim", IO.File.ReadAllText(ini))
        Assert.Equal("geheim ä", settings.passwordTresor)
        settings.passwordTresor = ""
        ' Clearing leaves the key in place as an empty entry rather than removing it.
        Assert.Contains("passwordTresor=" & vbCrLf, IO.File.ReadAllText(ini))
        Assert.Equal("", settings.passwordTresor)
    End Sub

End Class
