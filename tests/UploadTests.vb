Public Class UploadTests
    Inherits ProgramTest

    Private Const IbanA = "DE02120300000000202051"
    Private ReadOnly data As String

    Public Sub New(server As ServerFixture)
        data = server.Data
    End Sub

    Private Function Received(token As String, kind As String, file As String) As Boolean
        Return IO.File.Exists(Path.Combine(data, token, kind, Path.GetFileName(file)))
    End Function

    Private Shared Function NewFile(name As String, content As String) As String
        Dim file = Path.Combine(NewFolder(), name)
        IO.File.WriteAllText(file, content)
        Return file
    End Function

    ''' <summary>Job 6: a PDF goes to the login's token and the program ends without a message.</summary>
    <Fact>
    Public Sub PdfIsUploadedToLogin()
        Dim pdf = NewFile("rechnung.pdf", "%PDF-1.4 Rechnung")
        ' Bert (name2) holds TokenA and Anna (name1) holds TokenB. A file landing under TokenA
        ' therefore shows the login was chosen by the "name2" argument, not by the first entry.
        Dim program = Start(Install("[login]", "name1_name=Anna", "name1_token=" & TokenB, "name2_name=Bert", "name2_token=" & TokenA), "name2", pdf)
        Assert.True(Ended(program))
        Assert.Equal(0, program.ExitCode)
        Assert.Equal("%PDF-1.4 Rechnung", IO.File.ReadAllText(Path.Combine(data, TokenA, "dokumente", "rechnung.pdf")))
    End Sub

    <Fact>
    Public Sub UnknownTokenShowsServerRefusal()
        Dim pdf = NewFile("abgelehnt.pdf", "%PDF")
        Dim program = Start(Install("[login]", "name1_name=Anna", "name1_token=ffffffff-ab12-abc12-ab12-abcdef123456"), "name1", pdf)
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
    End Sub

    ''' <summary>Job 7: a .supa goes to the active login that lists its OwnrAcctIBAN.</summary>
    <Fact>
    Public Sub BankDataGoesToLoginOfIban()
        ' The statement's OwnrAcctIBAN column gives IbanA. Only name2's kontonr list, "DE77|" plus
        ' IbanA, contains it, so TokenA must receive the file and TokenB, whose list is DE99, must
        ' not.
        Dim supa = NewFile("umsaetze.supa", "BookgDt" & vbTab & "OwnrAcctIBAN" & vbLf & "2026-12-01" & vbTab & IbanA & vbLf)
        Dim program = Start(Install("[login]", "name1_token=" & TokenB, "name1_aktiv=1", "name2_token=" & TokenA, "name2_aktiv=1", "[kontonr]", "name1=DE99", "name2=DE77|" & IbanA), "bankdaten", supa)
        Assert.True(Ended(program))
        Assert.True(Received(TokenA, "import", supa))
        Assert.False(Received(TokenB, "import", supa))
    End Sub

    <Fact>
    Public Sub LoginIsFoundByFileNameOnlyAmongActiveLogins()
        Dim settings = {"[login]", "name1_token=" & TokenA, "name1_aktiv=1", "name2_token=" & TokenB, "name2_aktiv=0", "[kontonr]", "name1=DE11", "name2=DE22"}
        ' The name prefix DE11 matches name1's account, and name1 is active.
        Dim csv = NewFile("DE11_auszug.csv", "x")
        Assert.True(Ended(Start(Install(settings), "bankdaten", csv)))
        Assert.True(Received(TokenA, "import", csv))

        ' DE22 belongs to name2, which has aktiv=0, so the program must answer with a message and
        ' nothing reaches TokenB.
        Dim inactive = NewFile("DE22_auszug.csv", "x")
        Dim program = Start(Install(settings), "bankdaten", inactive)
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        Assert.False(Received(TokenB, "import", inactive))
    End Sub

    <Fact>
    Public Sub SupaWithoutIbanOrMissingFileIsRefused()
        Dim settings = {"[login]", "name1_token=" & TokenA, "name1_aktiv=1", "[kontonr]", "name1=ohne"}
        ' This statement has no OwnrAcctIBAN column and its name begins with "_", so it carries no
        ' IBAN, and the program must refuse it with a message.
        Dim supa = NewFile("_umsaetze.supa", "BookgDt" & vbTab & "Amt" & vbLf & "2026-12-01" & vbTab & "1.00" & vbLf)
        Dim program = Start(Install(settings), "bankdaten", supa)
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
        Assert.False(Received(TokenA, "import", supa))

        ' The path points into a brand-new empty folder, so the file cannot exist.
        program = Start(Install(settings), "bankdaten", Path.Combine(NewFolder(), "fehlt.csv"))
        Assert.True(Answer(AppTitle))
        Assert.True(Ended(program))
    End Sub

End Class
