''' <summary>
''' Drives the configuration window under X with xdotool and checks what it saves: settings.ini
''' lines, plus the context-menu and file-type keys in Mono's registry folders. Registry keys
''' outlive a run, so tests remove or create them first. Only the first test starts without
''' settings.ini and answers the first-start notice. The others preset exeCopyInfo=1, the line that
''' first start saves, and answer no notice.
''' </summary>
Public Class ConfigurationTests
    Inherits ProgramTest

    Private Const Window = "Konfiguration$"
    Private Const VerbAnna = "SystemFileAssociations\.pdf\shell\GARVETRA LIVE: hochladen zu ""Anna"""
    Private Const VerbCsv = "SystemFileAssociations\.csv\shell\GARVETRA LIVE: Bankdaten hochladen"

    ''' <summary>Job 1: first start, two logins, context-menu entries, file types, Banking ZV, Speichern.</summary>
    <Fact>
    Public Sub FirstStartSavesLoginsEntriesAndBankingZV()
        ClassesRoot.Remove(VerbAnna)
        ClassesRoot.Remove(VerbCsv)
        ClassesRoot.Remove("Fibub4wxml")
        Dim folder = Install()
        Dim program = Start(folder)
        Assert.True(Answer("^WICHTIGER HINWEIS$"))
        Assert.True(Shows(Window))
        ' Space toggles a box that ends up saved as name1_aktiv=0, and the two further Tabs reach
        ' login 2's name field.
        Type("Anna") : Xdotool("key Tab") : Type(TokenA) : Xdotool("key Tab space Tab Tab")
        Type("Bert") : Xdotool("key Tab") : Type(TokenB)
        ' Index 1 takes the second window titled .CSV, counting from the top.
        Click("^\.CSV$", 1)
        ' The second Konto-Nr. button belongs to login 2, so the number is saved as name2.
        Click("^Konto-Nr\.$", 1) : Xdotool("key Tab Tab") : Type("DE02120300000000202051") : Click("^OK$")
        Click("^BankingZV$")
        Click("^Datentresor-Token$", x:=200) : Type("vt123")
        Click("^Datentresor-Passwort$", x:=200) : Type("geheim")
        Click("^Speichern$")
        Threading.Thread.Sleep(4000) ' Mono writes a changed registry key to disk 3 s later
        Click("^Beenden$")
        Assert.True(Ended(program))

        Dim settings = Ini(folder)
        For Each line In {"exeCopyInfo=1", "name1_name=Anna", "name1_token=" & TokenA, "name2_name=Bert", "name2_token=" & TokenB,
                          "name1_aktiv=0", "name2_aktiv=1", "name2=DE02120300000000202051", "bankingSoftware=banking4w", "tokenTresor=vt123"}
            Assert.Contains(line & vbCrLf, settings)
        Next
        ' The vault password is stored, but not as it was typed.
        Assert.DoesNotContain("geheim", settings)
        Assert.Matches("passwordTresor=\S+", settings)
        ' Backslashes become slashes and doubled ones collapse, so the path compares the same
        ' whichever separators the program wrote.
        Assert.Equal(Q(Path.Combine(folder, "GARVETRA-LIVE-Transfer.exe")) & " ""name1"" ""%1""", ClassesRoot.DefaultValue(VerbAnna & "\command").Replace("\", "/").Replace("//", "/"))
        Assert.Contains("""bankdaten""", ClassesRoot.DefaultValue(VerbCsv & "\command"))
        Assert.Equal("Fibub4wxml", ClassesRoot.DefaultValue(".fibub4wxml"))
        Assert.Equal(Q(Path.Combine(folder, "GARVETRA-LIVE-Transfer.exe")) & " ""%l"" ", ClassesRoot.DefaultValue("Fibub4wxml\shell\open\command"))
    End Sub

    ''' <summary>Job 2: the account numbers of a login are shown one a box, upper-cased, cleaned to 0-9A-Z and saved as "A|B".</summary>
    <Fact>
    Public Sub AccountNumbersAreCleanedAndSavedAsList()
        Dim folder = Install("[settings]", "exeCopyInfo=1", "[kontonr]", "name1=DE11|DE22")
        Dim program = Start(folder)
        Click("^Konto-Nr\.$")
        Assert.True(Shows("^Kontonummern"))
        Xdotool("key Tab Tab Tab")
        ' "de-33 X" becomes DE33X, upper-cased with the dash and space dropped, and is appended to
        ' the two saved numbers after a |.
        Type("de-33 X")
        Click("^OK$")
        Click("^Speichern$")
        Click("^Beenden$")
        Assert.True(Ended(program))
        Assert.Contains("name1=DE11|DE22|DE33X" & vbCrLf, Ini(folder))
    End Sub

    ''' <summary>Job 3: Info opens the About box.</summary>
    <Fact>
    Public Sub InfoShowsAboutBox()
        Dim program = Start(Install("[settings]", "exeCopyInfo=1"))
        Click("^Info$")
        ' The title comes from AboutBox1's load: "Info " plus the application title.
        Assert.True(Answer("^Info GARVETRA-LIVE-Transfer$"))
        Click("^Beenden$")
        Assert.True(Ended(program))
    End Sub

    <Fact>
    Public Sub InvalidTokenIsRefusedAndClosingAsksToSave()
        Dim folder = Install("[settings]", "exeCopyInfo=1")
        Dim program = Start(folder)
        Assert.True(Shows(Window))
        ' The upper-cased token is refused when saving, and a message box reports it.
        Type("Anna") : Xdotool("key Tab") : Type(TokenA.ToUpper())
        Click("^Speichern$")
        Assert.True(Answer(AppTitle))
        ' Yes on closing saves; the refused token keeps the window open
        Click("^Beenden$")
        Assert.True(Answer("^Beenden$"))
        Assert.True(Answer(AppTitle))
        Assert.False(program.WaitForExit(2000))
        Click("^Beenden$")
        ' Tab Return picks the other button, so the program closes without saving and no name1
        ' line reaches settings.ini.
        Assert.True(Answer("^Beenden$", "Tab Return"))
        Assert.True(Ended(program))
        Assert.DoesNotContain("name1", Ini(folder))
    End Sub

    <Fact>
    Public Sub UntickingPdfRemovesTheEntry()
        Dim verb = "SystemFileAssociations\.pdf\shell\GARVETRA LIVE: hochladen zu ""Carla"""
        ' The entry for Carla exists before start, so the .PDF box should come up ticked, and the
        ' click unticks it.
        Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(verb & "\command").Close()
        Dim folder = Install("[settings]", "exeCopyInfo=1", "[login]", "name1_name=Carla", "name1_token=" & TokenA)
        Dim program = Start(folder)
        Click("^\.PDF$")
        Click("^Speichern$")
        Threading.Thread.Sleep(4000)
        Click("^Beenden$")
        Assert.True(Ended(program))
        Assert.False(Directory.Exists(ClassesRoot.KeyFolder(verb)))
    End Sub

End Class
