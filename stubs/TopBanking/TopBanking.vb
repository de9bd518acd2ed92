' Stand-in for Banking ZV's command line (TopBanking.exe), a host program that is not to be had
' here. It knows only the calls the program makes; there is no bank to call. Exit codes are those
' of frmMain's Banking4WExitCodes table.
'
' The vault (-Wallet, a .sub file) is plain text, one tab-separated record a line:
'   Token    <vault token>
'   Acct     <IBAN> <account or card number> <GIRO|CRDC> <booked balance> <CRDT|DBIT> <current balance>
'   Bookg    <IBAN or account number> <yyyy-mm-dd> <amount> <text>
'   Paymt    <IBAN> <the imported row>                      (pending payments, appended by -ImportPaymts)
'
'   -Cmd -Wallet W -Token T -SendRecv Rundruf
'   -Cmd -Wallet W -Token T -ExportAccts F
'   -Cmd -Wallet W -Token T -AcctIBAN I | -AcctNo N -ExportFrom D -ExportSplits -ExportStmt F
'   -Cmd -Wallet W -AcctIBAN I -Token T -ImportPaymts F
'   W [-Password P] -View Payments
' The vault it opened last is recorded as HKCU\Software\Subsembly\TopBanking LastWallet.
Imports Microsoft.Win32

Module TopBanking

    Const InvalidArguments = 10000, VaultNotOpened = 10002, InvalidImport = 10004

    Function Main(args As String()) As Integer
        Dim options As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim wallet As String = Nothing
        Dim i = 0
        While i < args.Length
            If args(i) = "-Cmd" OrElse args(i) = "-ExportSplits" Then
                options(args(i)) = ""
            ElseIf args(i).StartsWith("-") AndAlso i + 1 < args.Length Then
                options(args(i)) = args(i + 1)
                i += 1
            ElseIf Not args(i).StartsWith("-") AndAlso wallet Is Nothing Then
                wallet = args(i)
            Else
                Return InvalidArguments
            End If
            i += 1
        End While
        If options.ContainsKey("-Wallet") Then wallet = options("-Wallet")
        If wallet Is Nothing OrElse Not File.Exists(wallet) Then Return VaultNotOpened

        Dim vault = File.ReadAllLines(wallet).Select(Function(l) l.Split(ControlChars.Tab)).ToList()
        Registry.CurrentUser.CreateSubKey("Software\Subsembly\TopBanking").SetValue("LastWallet", Path.GetFullPath(wallet))

        If Not options.ContainsKey("-Cmd") Then
            If options.ContainsKey("-View") Then
                For Each payment In vault.Where(Function(r) r(0) = "Paymt")
                    Console.WriteLine("Zahlung " & String.Join(" ", payment.Skip(1)))
                Next
                Return 0
            End If
            Return InvalidArguments
        End If

        Dim token As String = Nothing
        If Not options.TryGetValue("-Token", token) OrElse Not vault.Any(Function(r) r(0) = "Token" AndAlso r(1) = token) Then Return VaultNotOpened
        Dim accounts = vault.Where(Function(r) r(0) = "Acct").ToList()

        If options.ContainsKey("-SendRecv") Then
            Return 0
        ElseIf options.ContainsKey("-ExportAccts") Then
            Dim rows As New List(Of String) From {"AcctId" & vbTab & "AcctNm" & vbTab & "IBAN" & vbTab & "AcctNo" & vbTab & "BIC" & vbTab & "BankCode" & vbTab & "Ccy" & vbTab & "OwnrNm" & vbTab & "AcctTpCd" & vbTab & "LastBookgDt" & vbTab & "LastBookgId" & vbTab & "BookgCount" & vbTab & "BalDt" & vbTab & "BalAmt" & vbTab & "BalCdtDbtInd" & vbTab & "CurBalDt" & vbTab & "CurBalAmt"}
            For n = 0 To accounts.Count - 1
                Dim a = accounts(n)
                rows.Add(String.Join(vbTab, {CStr(n + 1), a(3) & " " & a(2), a(1), a(2), "", "", "EUR", "", a(3), "", "", "", "", a(4), a(5), "", a(6)}))
            Next
            File.WriteAllText(options("-ExportAccts"), String.Join(vbCrLf, rows) & vbCrLf)
            Return 0
        ElseIf options.ContainsKey("-ExportStmt") Then
            Dim account = accounts.FirstOrDefault(Function(a) (options.ContainsKey("-AcctIBAN") AndAlso a(1) = options("-AcctIBAN")) OrElse (options.ContainsKey("-AcctNo") AndAlso a(2) = options("-AcctNo")))
            Dim from As Date
            If account Is Nothing OrElse Not options.ContainsKey("-ExportFrom") OrElse Not Date.TryParse(options("-ExportFrom"), from) Then Return InvalidArguments
            Dim rows As New List(Of String) From {"OwnrAcctIBAN" & vbTab & "OwnrAcctNo" & vbTab & "BookgDt" & vbTab & "Amt" & vbTab & "RmtInf"}
            For Each b In vault.Where(Function(r) r(0) = "Bookg" AndAlso (r(1) = account(1) OrElse r(1) = account(2)) AndAlso Date.Parse(r(2)) >= from)
                rows.Add(String.Join(vbTab, {account(1), account(2), b(2), b(3), b(4)}))
            Next
            File.WriteAllText(options("-ExportStmt"), String.Join(vbCrLf, rows) & vbCrLf)
            Return 0
        ElseIf options.ContainsKey("-ImportPaymts") Then
            Dim iban As String = Nothing
            If Not options.TryGetValue("-AcctIBAN", iban) OrElse Not accounts.Any(Function(a) a(1) = iban) OrElse Not File.Exists(options("-ImportPaymts")) Then Return InvalidImport
            Dim lines = File.ReadAllText(options("-ImportPaymts")).Split(ControlChars.Lf).Select(Function(l) l.TrimEnd(ControlChars.Cr)).Where(Function(l) l <> "").ToList()
            Dim column = If(lines.Count > 1, Array.IndexOf(lines(0).Split(ControlChars.Tab), "OwnrAcctIBAN"), -1)
            If column < 0 OrElse lines.Skip(1).Any(Function(l) l.Split(ControlChars.Tab).ElementAtOrDefault(column)?.Replace(" ", "") <> iban) Then Return InvalidImport
            File.AppendAllLines(wallet, lines.Skip(1).Select(Function(l) "Paymt" & vbTab & iban & vbTab & l))
            Return 0
        End If
        Return InvalidArguments
    End Function

End Module
