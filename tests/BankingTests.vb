Public Class BankingTests
    Inherits ProgramTest

    Private Const IbanA = "DE02120300000000202051", IbanB = "DE11520513735120710131", Card = "4111222233334444"
    Private Const IbanC = "DE89370400440532013000", IbanD = "DE44500105175407324931", IbanE = "DE12500105170648489890"
    Private ReadOnly data As String
    ''' <summary>
    ''' xUnit makes one instance per test, so each test starts from a fresh vault.
    ''' </summary>
    Private ReadOnly vault As String = Path.Combine(NewFolder(), "tresor.sub")
    Private ReadOnly logs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), LocalData)

    Public Sub New(server As ServerFixture)
        data = server.Data
        ' The balances are chosen for job 9: IbanA has a current balance of 1100.50 CRDT, IbanB a
        ' current balance of 60.00 with DBIT, and Card only a booked 20.00 DBIT.
        IO.File.WriteAllText(vault, String.Join(vbLf, {
            "Token" & vbTab & "vt123",
            "Acct" & vbTab & IbanA & vbTab & "202051" & vbTab & "GIRO" & vbTab & "1000.00" & vbTab & "CRDT" & vbTab & "1100.50",
            "Acct" & vbTab & IbanB & vbTab & "710131" & vbTab & "GIRO" & vbTab & "50.00" & vbTab & "DBIT" & vbTab & "60.00",
            "Acct" & vbTab & "" & vbTab & Card & vbTab & "CRDC" & vbTab & "20.00" & vbTab & "DBIT" & vbTab & "",
            "Acct" & vbTab & IbanC & vbTab & "532013000" & vbTab & "GIRO" & vbTab & "5.00" & vbTab & "CRDT" & vbTab & "5.00",
            "Acct" & vbTab & IbanD & vbTab & "7324931" & vbTab & "GIRO" & vbTab & "1.00" & vbTab & "CRDT" & vbTab & "1.00",
            "Acct" & vbTab & IbanE & vbTab & "648489890" & vbTab & "GIRO" & vbTab & "7.00" & vbTab & "CRDT" & vbTab & "7.00",
            "Bookg" & vbTab & IbanA & vbTab & "2026-12-10" & vbTab & "-20.00" & vbTab & "Miete",
            "Bookg" & vbTab & Card & vbTab & "2026-12-05" & vbTab & "-9.99" & vbTab & "Karte"}) & vbLf)
    End Sub

    Private Function BankingZV(ParamArray more As String()) As String
        ' The extra lines follow [settings], so callers may open further sections such as [login]
        ' and [kontonr].
        Return Install({"[settings]", "bankingSoftware=banking4w", "pathBanking4WTresor=" & vault, "tokenTresor=vt123"}.Concat(more).ToArray())
    End Function

    Private Function Imported(token As String, account As String) As String
        ' Gives the saldo uploaded with that account's statement, which the server keeps beside it
        ' as .saldo; Nothing means no statement reached that token.
        Dim file = Path.Combine(data, token, "import", account & ".supa")
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file & ".saldo"), Nothing)
    End Function

    Private Shared Function PaymentFile(name As String, iban As String) As String
        Dim file = Path.Combine(NewFolder(), name)
        ' The XML stands before the breakerline marker, and a tab-separated list of two payments
        ' follows it.
        IO.File.WriteAllText(file, "<Document/>" & vbLf & "<!-- breakerline -->" & vbLf &
            "OwnrAcctIBAN" & vbTab & "RmtdNm" & vbTab & "InstdAmt" & vbLf &
            iban & vbTab & "Meier" & vbTab & "12.50" & vbLf & iban & vbTab & "Schulz" & vbTab & "7.00" & vbLf)
        Return file
    End Function

    ''' <summary>Job 8, Banking ZV: the payments after the marker go into the vault, then Banking ZV shows them.</summary>
    <Fact>
    Public Sub PaymentsAreImportedIntoBankingZV()
        ' The IBAN in the file has spaces, which the stub drops; the rows must still land under
        ' the unspaced IbanA passed as -AcctIBAN.
        Dim program = Start(BankingZV(), PaymentFile("zahlung.fibub4wxml", "DE02 1203 0000 0000 2020 51"))
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        Assert.Equal(2, IO.File.ReadAllLines(vault).Count(Function(l) l.StartsWith("Paymt" & vbTab & IbanA)))
        ' The names come from the stub's -View listing and are read from the program's redirected
        ' output.
        Dim shown = program.StandardOutput.ReadToEnd()
        Assert.Contains("Meier", shown)
        Assert.Contains("Schulz", shown)
    End Sub

    <Fact>
    Public Sub WrongVaultTokenImportsNothing()
        ' The stub rejects the token anders on every -Cmd call, so no Paymt row may appear.
        Dim program = Start(Install("[settings]", "bankingSoftware=banking4w", "pathBanking4WTresor=" & vault, "tokenTresor=anders"), PaymentFile("zahlung.fibuxml", IbanA))
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        Assert.DoesNotContain("Paymt", IO.File.ReadAllText(vault))
    End Sub

    ''' <summary>Job 8, StarMoney: the part before the marker is copied once as .xml.</summary>
    <Fact>
    Public Sub StarMoneyGetsXmlOnce()
        Dim folder = NewFolder()
        Dim file = PaymentFile("ueberweisung.fibustarxml", IbanA)
        Dim app = Install("[settings]", "bankingSoftware=starmoney", "copyPathGarvetraStarXml=" & folder)
        Dim program = Start(app, file)
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        ' Only the part before the marker is copied, renamed to .xml.
        Assert.Equal("<Document/>" & vbLf, IO.File.ReadAllText(Path.Combine(folder, "ueberweisung.xml")))

        IO.File.WriteAllText(Path.Combine(folder, "ueberweisung.xml"), "schon da")
        program = Start(app, file)
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        Assert.Equal("schon da", IO.File.ReadAllText(Path.Combine(folder, "ueberweisung.xml")))
    End Sub

    <Fact>
    Public Sub SplitSepaXmlRules()
        ' splitSepaXml uses nothing of the form, so it needs no window (and no X display)
        Dim main = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        Dim file = PaymentFile("teile.fibub4wxml", IbanA)
        ' splitSepaXml returns the path of a file that holds the part before ("first") or after
        ' ("second") the marker line.
        Assert.Equal("<Document/>" & vbLf, IO.File.ReadAllText(main.splitSepaXml(file, "first")))
        Assert.StartsWith("OwnrAcctIBAN" & vbTab, IO.File.ReadAllText(main.splitSepaXml(file, "second")))
        IO.File.WriteAllText(file, "<Document/>" & vbLf)
        ' Without a marker there is no first part, so the result is an empty string instead of a
        ' path.
        Assert.Equal("", main.splitSepaXml(file, "first"))
        IO.File.WriteAllText(file, "<Document/>" & vbCrLf & "<!-- breakerline -->" & vbCrLf & "OwnrAcctIBAN" & vbCrLf)
        ' A second part that has only its header and no payment rows also gives an empty string,
        ' here with CR LF line ends.
        Assert.Equal("", main.splitSepaXml(file, "second"))
    End Sub

    ''' <summary>Job 9: each IBAN's statement goes to its login's token with its current balance.</summary>
    <Fact>
    Public Sub RundrufUploadsStatementsWithSaldo()
        Dim file = Path.Combine(NewFolder(), "abruf.b4wrundruf")
        IO.File.WriteAllText(file, IbanA & ";2026-12-01" & vbLf & IbanB & ";2026-11-01" & vbLf & Card & ";2026-12-01" & vbLf)
        ' IbanA and Card belong to login 1 and IbanB to login 2. Card has no IBAN, so it is
        ' fetched by its card number.
        Dim program = Start(BankingZV("[login]", "name1_token=" & TokenA, "name2_token=" & TokenB, "[kontonr]", "name1=" & IbanA & "|" & Card, "name2=" & IbanB), file)
        Assert.True(Answer(AppTitle, "Tab Return"))
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        ' The saldo is the current balance signed by the indicator: 1100.50 CRDT stays 1100.50,
        ' and 60.00 DBIT gives -60.00. The card has no current balance, so it falls back to its
        ' booked 20.00 DBIT, giving -20.00.
        Assert.Equal("1100.50", Imported(TokenA, IbanA))
        Assert.Equal("-20.00", Imported(TokenA, Card))
        Assert.Equal("-60.00", Imported(TokenB, IbanB))
        ' Miete, booked 2026-12-10, falls after IbanA's start date of 2026-12-01 and so is in its
        ' statement.
        Assert.Contains("Miete", IO.File.ReadAllText(Path.Combine(data, TokenA, "import", IbanA & ".supa")))
        Assert.Contains("Rundruf Exit Code: 0", IO.File.ReadAllText(Path.Combine(logs, "progress.log")))
    End Sub

    <Fact>
    Public Sub RundrufRefusesIbanOfTwoLogins()
        Dim file = Path.Combine(NewFolder(), "doppelt.b4wrundruf")
        IO.File.WriteAllText(file, IbanD & ";2026-12-01" & vbLf)
        Dim program = Start(BankingZV("[login]", "name1_token=" & TokenA, "name2_token=" & TokenB, "[kontonr]", "name1=" & IbanD, "name2=" & IbanD), file)
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        Assert.Null(Imported(TokenA, IbanD))
        Assert.Null(Imported(TokenB, IbanD))
    End Sub

    ''' <summary>Job 10: each login's dates come from the service; a 1970 date is skipped; no question, no closing message.</summary>
    <Fact>
    Public Sub AutomatikTakesDatesFromService()
        ' These files are written first because any import rewrites the token's konten.txt with
        ' that day's date.
        IO.File.WriteAllText(Path.Combine(data, TokenA, "konten.txt"), IbanC & ";2026-12-01" & vbLf)
        IO.File.WriteAllText(Path.Combine(data, TokenB, "konten.txt"), IbanE & ";2026-12-01" & vbLf & IbanD & ";1970-01-01" & vbLf)
        ' With -automatik there is nothing to answer; the program must end by itself with exit
        ' code 0.
        Dim program = Start(BankingZV("[login]", "name1_token=" & TokenA, "name2_token=" & TokenB, "[kontonr]", "name1=" & IbanC, "name2=" & IbanE & "|" & IbanD), "-automatik")
        Assert.True(Ended(program))
        Assert.Equal(0, program.ExitCode)
        Assert.Equal("5.00", Imported(TokenA, IbanC))
        Assert.Equal("7.00", Imported(TokenB, IbanE))
        ' IbanD's 1970-01-01 date makes the program skip it.
        Assert.Null(Imported(TokenB, IbanD))
    End Sub

End Class
