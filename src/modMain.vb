Imports System.Net
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
''' <summary>
''' Holds the configuration values and the routine that refreshes bank accounts through an external
''' banking program, exports their statements and balances, and uploads each statement with its
''' account token. Progress and command lines are written to log files under the user's local
''' application data folder.
''' </summary>
Module modMain
    Public AppNameSetting As String = "GARVETRA Upload"
    Public AppName As String = "GARVETRA-LIVE-Transfer"
    Public DefaultUploadPath As String = "https://www.garvetra-live.example/app/autoit/upload/dokumente"
    Public DefaultUploadPathCSV As String = "https://www.garvetra-live.example/app/autoit/upload/import"
    Public DefaultCopyPathGarvetraStarXml As String = ""
    Public cryptPassword As String = "PASSWORD_PLACEHOLDER"
    Public urlPullUpdates As String = "http://tools.garvetra-live.example/"
    Public urlPushErrors As String = "http://tools.garvetra-live.example/errorFromTool.php"
    Public extensionStartUmsatzImportFromGarvetra As String = ".b4wrundruf"
    Public passCrypt As String = "PASSPHRASE_PLACEHOLDER"
    Public crypt_saltValue As String = "SALT_PLACEHOLDER"
    Public crypt_hashAlgorithm As String = "SHA-256"
    Public crypt_passwordIterations As Integer = 2
    Public crypt_initVector As String = "IV_PLACEHOLDER16"
    Public crypt_keySize As Integer = 256

    Public cmdArguments As String = ""
    ''' <summary>
    ''' Maps an exit code, as text, to a readable message for ExitCodeFehlermeldung. A code without
    ''' an entry is shown as the raw number.
    ''' </summary>
    Public Banking4WExitCodes As New Dictionary(Of String, String)

    ''' <summary>
    ''' Upload client. rundrufKontoUndUploadGarvetra replaces it with a fresh instance for every
    ''' account it uploads.
    ''' </summary>
    Public client As New clsWebdownload

    ''' <summary>
    ''' Returns True as soon as any running process name begins with the given prefix, so one match
    ''' is enough. The comparison is a plain StartsWith, so case must match. An empty prefix matches
    ''' every process.
    ''' </summary>
    Public Function IsProcessRunning(name As String) As Boolean
        ' check running processes
        For Each clsProcess As Process In Process.GetProcesses()
            If clsProcess.ProcessName.StartsWith(name) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs the whole job in one pass. It validates settings, collects "IBAN;date" lines, and
    ''' optionally starts a refresh in the external banking program. It then exports account
    ''' balances, exports one statement file per account from its date onward, and uploads each
    ''' file. Every failure shows a message and calls Environment.Exit, so the process ends instead
    ''' of returning to the caller. A normal finish also exits.
    ''' </summary>
    Public Function rundrufKontoUndUploadGarvetra(xmlFile As String, Optional automatik As Boolean = False)
        Dim Setting As New MySettings

        If Setting.pathBanking4WTresor = "" Then
            MessageBox.Show("Bitte die Datentresor-Datei in der Konfiguration angeben.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(0)
            Return False
        End If

        If Setting.tokenTresor = "" Then
            MessageBox.Show("Bitte den Datentresor-Token in der Konfiguration angeben.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(0)
            Return False
        End If

        ' In automatic mode the file does not have to exist, because the IBAN/date lines are then
        ' fetched from the server instead of read from it.
        If Not My.Computer.FileSystem.FileExists(xmlFile) And Not automatik Then
            MessageBox.Show("Datei """ & xmlFile & """ ist nicht vorhanden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(0)
            Return False
        End If

        ' The external banking program must not already be running, since the exports below start
        ' their own instance against the same data vault.
        If IsProcessRunning("TopBanking") Then
            MessageBox.Show("Bitte beenden Sie Banking ZV zuerst!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(0)
            Return False
        End If


        Dim xmlConfig As String = ""

        ' Manual mode reads the IBAN/date list from the given file. Automatic mode leaves
        ' xmlConfig empty and shows the progress form instead.
        If Not automatik Then
            xmlConfig = My.Computer.FileSystem.ReadAllText(xmlFile, Encoding.Default)

            If String.IsNullOrWhiteSpace(xmlConfig) Then
                MessageBox.Show("Datei """ & xmlFile & """ ist leer!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Environment.Exit(0)
                Return False
            End If
        Else
            frmAutomatik.Show()
        End If

        ' Truncates progress.log, so each run's log begins empty before any writeLogProgress call.
        clearLogProgress()

        Dim rundrufDate As New Dictionary(Of String, String)
        Dim rundrufTokens As New Dictionary(Of String, String)
        Dim arrFileContent As String()
        ' Starts as a zero-length array rather than Nothing, so the server lines below can be
        ' appended and the For Each loop can run even when no file content exists.
        ReDim arrFileContent(-1)

        If Not xmlConfig = "" Then
            ' Splits on line feed only. Any carriage return left at the end of a line is stripped
            ' later in the parsing loop.
            arrFileContent = xmlConfig.Split(vbLf)
        End If

        ' Six-by-six array, but only rows 0 to 4 and columns 0 and 1 are filled. Column 0 is the
        ' settings prefix used to look up the "_token" value, and column 1 is a "|" separated list
        ' of account identifiers. Row 5 stays Nothing, so every loop over it skips it.
        Dim konton(5, 5) As String
        konton(0, 0) = "name1"
        konton(0, 1) = MyGetSetting(AppNameSetting, "kontonr", "name1", "")
        konton(1, 0) = "name2"
        konton(1, 1) = MyGetSetting(AppNameSetting, "kontonr", "name2", "")
        konton(2, 0) = "name3"
        konton(2, 1) = MyGetSetting(AppNameSetting, "kontonr", "name3", "")
        konton(3, 0) = "name4"
        konton(3, 1) = MyGetSetting(AppNameSetting, "kontonr", "name4", "")
        konton(4, 0) = "name5"
        konton(4, 1) = MyGetSetting(AppNameSetting, "kontonr", "name5", "")

        Dim token As String = ""

        If automatik Then
            ' LBound and UBound without a dimension argument give the first dimension, 0 to 5.
            ' Groups with no configured accounts are skipped.
            For count As Integer = LBound(konton) To UBound(konton)
                If String.IsNullOrWhiteSpace(konton(count, 1)) Then
                    Continue For
                End If

                token = MyGetSetting(AppNameSetting, "login", konton(count, 0) & "_token", "")
                ' Logs only whether a token exists, writing "***" in place of its value.
                writeLogProgress("token: " & If(String.IsNullOrEmpty(token), "", "***"))
                If Not String.IsNullOrEmpty(token) Then
                    ' Asks the server for the date lines of this token's accounts. Each non-empty
                    ' token causes one request, and any failure or empty answer ends the program.
                    Dim request As WebRequest = WebRequest.Create("https://www.garvetra-live.example/app/autoit/status/konto?token=" & token.Trim)
                    Try
                        Dim response As WebResponse = request.GetResponse
                        Dim reader As New StreamReader(response.GetResponseStream())
                        Dim returnFromServer As String = reader.ReadToEnd()
                        response.Close()
                        writeLogProgress("API ABRUF: " & returnFromServer)
                        If String.IsNullOrEmpty(returnFromServer) Then
                            MessageBox.Show("Abruf der Datumsangaben für Zugang """ & konton(count, 0) & """ war nicht erfolgreich!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Environment.Exit(0)
                            Return False
                        End If

                        ' Appends the server's lines to any existing content, so lines from
                        ' several tokens accumulate in one array.
                        Dim list As List(Of String) = arrFileContent.ToList
                        list.AddRange(returnFromServer.Split(vbLf).ToList)
                        arrFileContent = list.ToArray
                    Catch ex As System.Exception
                        MessageBox.Show("Abruf der Datumsangaben für Zugang """ & konton(count, 0) & """ war nicht erfolgreich!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Environment.Exit(0)
                        Return False
                    End Try
                End If
            Next
        End If

        writeLogProgress("arrFileContent: " & String.Join(",", arrFileContent))

        Dim rundrufCSV As String()
        ReDim rundrufCSV(-1)
        Dim rundrufCSVAccount As New Dictionary(Of String, String)


        Dim processExport As New Process()
        Dim startInfo As New ProcessStartInfo


        ' Each line is expected as "identifier;date". For example, "A1;D" splits into two fields
        ' and maps A1 to D. A line with one field or three fields is ignored, as is a date
        ' beginning with "1970". When an identifier appears twice, the first date is kept.
        For Each row In arrFileContent
            row = row.Replace(vbLf, "").Replace(vbCr, "").Replace(vbCrLf, "").Trim
            rundrufCSV = row.Split(";")
            If rundrufCSV.Count = 2 Then
                Dim iban As String = rundrufCSV(0)
                Dim rundrufDatum As String = rundrufCSV(1)
                If Not rundrufDatum.StartsWith("1970") Then
                    If Not rundrufCSVAccount.ContainsKey(iban) Then
                        rundrufCSVAccount.Add(iban, rundrufDatum)
                    End If
                End If
            End If
        Next

        Dim allDatesAvailable As Boolean = False

        For count As Integer = LBound(konton) To UBound(konton)
            If String.IsNullOrWhiteSpace(konton(count, 1)) Then
                Continue For
            End If

            ' A value such as "A|B|" gives "A", "B" and "", and the empty item is skipped.
            Dim ibanList As String() = konton(count, 1).Split("|")
            For Each ibanItem As String In ibanList
                If Not String.IsNullOrEmpty(ibanItem) Then
                    ' All identifiers in one group share the group's token.
                    token = MyGetSetting(AppNameSetting, "login", konton(count, 0) & "_token", "")

                    If Not String.IsNullOrEmpty(token) Then
                        ' The same identifier configured under two groups with tokens aborts the
                        ' run, because rundrufTokens can map each identifier to only one token.
                        ' Identifiers without a token are never added, which later stops the
                        ' upload for them.
                        If rundrufTokens.ContainsKey(ibanItem) Then
                            MessageBox.Show("Bitte prüfen Sie die Konfiguration." & vbNewLine & vbNewLine & "Die IBAN """ & ibanItem & """ ist mehrfach hinterlegt!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Environment.Exit(0)
                            Return False
                        Else
                            writeLogProgress("rundrufTokens: " & ibanItem & ", ***")
                            rundrufTokens.Add(ibanItem, token)
                        End If
                    End If

                    ' Only identifiers that are configured and also have a date line take part in
                    ' the export and upload. Others are just logged.
                    If rundrufCSVAccount.ContainsKey(ibanItem) Then
                        writeLogProgress("rundruf ADD: " & ibanItem & ", " & rundrufCSVAccount(ibanItem))
                        rundrufDate.Add(ibanItem, rundrufCSVAccount(ibanItem))
                    Else
                        writeLogProgress("KEIN DATUM GEFUNDEN FUER: " & ibanItem)
                    End If
                End If
            Next
        Next

        If rundrufDate.Count = 0 Then
            MessageBox.Show("Keine IBANs vorhanden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(0)
            Return False
        End If

        Dim ohneRundruf As Boolean = False

        'frmRundrufQuestion
        If Not automatik Then
            ' Yes skips the refresh and exports immediately, Cancel ends the program, and No keeps
            ' ohneRundruf False so the refresh runs. Automatic mode always refreshes.
            Select Case frmRundrufQuestion.ShowDialog()
                Case DialogResult.Yes
                    ohneRundruf = True
                Case DialogResult.Cancel
                    Environment.Exit(0)
                Case DialogResult.No
            End Select
        End If


        ' Starts as "0", so skipping the refresh is treated as a successful refresh in the check
        ' below.
        Dim returnCodeProcessRundruf As String = "0"

        If Not ohneRundruf Then
            writeLogProgress("Rundruf auslösen: " & returnCodeProcessRundruf)
            processExport = New Process()
            startInfo = New ProcessStartInfo

            ' Refresh command for the whole vault. The vault token is passed in clear on the
            ' command line, and the log line below masks it with "***".
            startInfo.Arguments = "-Cmd -Wallet """ & Setting.pathBanking4WTresor & """ -Token """ & Setting.tokenTresor & """ -SendRecv Rundruf"
            startInfo.FileName = Setting.pathBanking4W
            processExport.StartInfo = startInfo
            processExport.Start()
            processExport.WaitForExit()
            returnCodeProcessRundruf = processExport.ExitCode.ToString

            writeLogProgress("Rundruf CMD: " & Setting.pathBanking4W & " " & startInfo.Arguments.Replace(Setting.tokenTresor, "***"))
            writeLogProgress("Rundruf Exit Code: " & returnCodeProcessRundruf)
        End If

        ' processExport here is the refresh process. Because this branch only runs after a
        ' non-zero code, the refresh must have started, so its arguments exist.
        If Not returnCodeProcessRundruf = "0" Then
            writeLogProcessArguments(processExport.StartInfo.Arguments.Replace(Setting.tokenTresor, "***"), returnCodeProcessRundruf)
            MessageBox.Show("Rundruf konnte nicht durchgeführt werden!" & vbNewLine & vbNewLine & ExitCodeFehlermeldung(returnCodeProcessRundruf), AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(0)
            Return False
        Else
            ' Temporary folder named after the assembly. This differs from the statement folder
            ' below, which is named after AppNameSetting.
            Dim localPathAccoutInfo As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & My.Application.Info.AssemblyName & "\temp"
            If Not My.Computer.FileSystem.DirectoryExists(localPathAccoutInfo) Then
                My.Computer.FileSystem.CreateDirectory(localPathAccoutInfo)
            End If
            Dim exportAccountInfos As String = localPathAccoutInfo + "\accts.supa"


            Dim contoDate As New Dictionary(Of String, String)
            ' Exports one tab-separated account list to collect a balance per account. These
            ' balances are sent with the uploads as "saldo".
            Try
                'Initial die Konten ermitteln
                writeLogProgress("Starte Export Accounts: " & vbCrLf & "-Cmd -Wallet """ & Setting.pathBanking4WTresor & """ -Token ""***"" -ExportAccts """ & exportAccountInfos & """")
                processExport = New Process()
                processExport.StartInfo.FileName = Setting.pathBanking4W
                processExport.StartInfo.Arguments = "-Cmd -Wallet """ & Setting.pathBanking4WTresor & """ -Token """ & Setting.tokenTresor & """ -ExportAccts """ & exportAccountInfos & """"
                processExport.StartInfo.UseShellExecute = False
                processExport.StartInfo.RedirectStandardOutput = True
                writeLogProcessArguments("Prozess FileName: " & Setting.pathBanking4W, "")
                writeLogProcessArguments("Starte Prozess mit Parametern:", "")
                writeLogProcessArguments(processExport.StartInfo.Arguments.Replace(Setting.tokenTresor, "***"), "")

                processExport.Start()
                processExport.WaitForExit()
                returnCodeProcessRundruf = processExport.ExitCode.ToString
                Debug.WriteLine("Out Accts: " & returnCodeProcessRundruf)

                writeLogProgress("ExitCode Export: " & returnCodeProcessRundruf)
                writeLogProcessArguments("exitCode", returnCodeProcessRundruf)
                If Not returnCodeProcessRundruf = "0" Then
                    writeLogProcessArguments(processExport.StartInfo.Arguments.Replace(Setting.tokenTresor, "***"), returnCodeProcessRundruf)
                    MessageBox.Show("Fehler beim Lesen der Konten für die Saldo-Ermittlung!" & vbNewLine & vbNewLine & ExitCodeFehlermeldung(returnCodeProcessRundruf), AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Environment.Exit(0)
                    Return False
                Else
                    If Not My.Computer.FileSystem.FileExists(exportAccountInfos) Then
                        writeLogProcessArguments(processExport.StartInfo.Arguments.Replace(Setting.tokenTresor, "***"), returnCodeProcessRundruf)
                        MessageBox.Show("Fehler beim Ermitteln der Konten! Datei ist leer!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Environment.Exit(0)
                    Else
                        Dim header As String() = Nothing
                        Dim content As String() = Nothing

                        writeLogProcessArguments("Versuche Kontenzuordnung", "")
                        Try
                            ' The first row read becomes the header. Every later row is checked
                            ' against fixed column positions in that header.
                            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(exportAccountInfos, System.Text.Encoding.Default)
                                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                                MyReader.SetDelimiters(vbTab)
                                While Not MyReader.EndOfData
                                    Dim currentRow As String() = MyReader.ReadFields()
                                    If header Is Nothing Then
                                        header = currentRow
                                    Else
                                        ' The column layout is recognised only when header
                                        ' positions 8, 10, 13 and 14 hold the expected names. Any
                                        ' other layout ends the program at the first data row.
                                        If header(8) = "AcctTpCd" And header(10) = "LastBookgId" And header(13) = "BalAmt" And header(14) = "BalCdtDbtInd" Then
                                            ' A debit balance is stored as a negative string. For
                                            ' example, BalAmt "12.50" with indicator DBIT becomes
                                            ' "-12.50", and column 16 gets the same prefix when it
                                            ' is filled.
                                            If currentRow(14) = "DBIT" Then
                                                currentRow(13) = "-" & currentRow(13)
                                                If Not currentRow(16) = "" Then
                                                    currentRow(16) = "-" & currentRow(16)
                                                End If
                                            End If

                                            ' GIRO accounts are keyed by column 2 and CRDC
                                            ' accounts by column 3. Column 16 is preferred when
                                            ' the header names it CurBalAmt and the row fills it;
                                            ' otherwise column 13 is used. The first balance found
                                            ' per key wins.
                                            If Not contoDate.ContainsKey(currentRow(2)) And currentRow(2) <> "" And currentRow(8) = "GIRO" Then
                                                If header(16) = "CurBalAmt" And Not currentRow(16) = "" Then
                                                    contoDate.Add(currentRow(2), currentRow(16))
                                                Else
                                                    contoDate.Add(currentRow(2), currentRow(13))
                                                End If
                                            End If

                                            If Not contoDate.ContainsKey(currentRow(3)) And currentRow(3) <> "" And currentRow(8) = "CRDC" Then
                                                If header(16) = "CurBalAmt" And Not currentRow(16) = "" Then
                                                    contoDate.Add(currentRow(3), currentRow(16))
                                                Else
                                                    contoDate.Add(currentRow(3), currentRow(13))
                                                End If
                                            End If

                                        Else
                                            MessageBox.Show("Fehler: Dateiformat vom Banking ZV hat sich geändert.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Environment.Exit(0)
                                        End If
                                    End If
                                End While
                            End Using
                        Catch ex As Exception
                            writeLogProcessArguments(ex.Message, "")
                            writeLogProcessArguments(ex.StackTrace, "")
                            writeLogProcessArguments(ex.ToString, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show("Fehler beim ermitteln der Konten für den Saldo!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Environment.Exit(0)
            End Try

            Dim paths As New Dictionary(Of String, String)

            Dim path As String = ""
            Dim ordner As String = ""
            Dim bis As String = ""
            For Each row In rundrufDate
                ordner = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & AppNameSetting
                If Not My.Computer.FileSystem.DirectoryExists(ordner) Then
                    Try
                        My.Computer.FileSystem.CreateDirectory(ordner)
                    Catch ex As Exception

                    End Try
                End If

                ' One statement file per identifier, named "<identifier>.supa". Each run
                ' overwrites the same path, and paths keeps the upload order.
                path = ordner & "\" & row.Key & ".supa"
                paths.Add(row.Key, path)
                ' The date taken from the IBAN/date line becomes the start of the export range.
                bis = row.Value

                processExport = New Process()
                startInfo = New ProcessStartInfo
                ' Keys beginning with "DE" are exported by IBAN, and all others by account number.
                ' Double quotes are removed from the key and the date because both are placed
                ' inside quoted arguments.
                If row.Key.Substring(0, 2) = "DE" Then
                    startInfo.Arguments = "-Cmd -Wallet """ & Setting.pathBanking4WTresor & """ -Token """ & Setting.tokenTresor & """ -AcctIBAN """ & row.Key.Replace("""", "") & """ -ExportFrom """ & bis.Replace("""", "") & """ -ExportSplits -ExportStmt """ & path & """"
                Else
                    startInfo.Arguments = "-Cmd -Wallet """ & Setting.pathBanking4WTresor & """ -Token """ & Setting.tokenTresor & """ -AcctNo """ & row.Key.Replace("""", "") & """ -ExportFrom """ & bis.Replace("""", "") & """ -ExportSplits -ExportStmt """ & path & """"
                End If
                startInfo.FileName = Setting.pathBanking4W
                processExport.StartInfo = startInfo
                processExport.Start()
                processExport.WaitForExit()
                returnCodeProcessRundruf = processExport.ExitCode.ToString

                If Not returnCodeProcessRundruf = "0" Then
                    writeLogProcessArguments(processExport.StartInfo.Arguments.Replace(Setting.tokenTresor, "***"), returnCodeProcessRundruf)
                    MessageBox.Show("Die IBAN """ & row.Key & """ konnte aus Banking ZV nicht exportiert werden!" & vbNewLine & vbNewLine & ExitCodeFehlermeldung(returnCodeProcessRundruf), AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Environment.Exit(0)
                    Return False
                End If
            Next

            Dim nvc As New Specialized.NameValueCollection

            Dim uploadCounter As Integer = 0
            Dim errorOcurred As Boolean = False

            ' Uploads each exported file in turn. An upload error is shown and recorded in
            ' errorOcurred, and the loop continues with the next account instead of stopping.
            For Each row In paths

                uploadCounter += 1

                Dim fileInfo As New FileInfo(row.Value)
                client = New clsWebdownload
                If rundrufTokens.ContainsKey(row.Key) Then
                    token = rundrufTokens(row.Key)
                Else
                    MessageBox.Show("GARVETRA-LIVE Token für """ & row.Key & """ konnte nicht ermittelt werden! Bitte prüfen Sie die Konfiguration!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Environment.Exit(0)
                    Return False
                End If

                nvc = New Specialized.NameValueCollection
                nvc.Add("token", token)
                nvc.Add("filename", fileInfo.Name)
                nvc.Add("contentEncoding", "base64")
                ' The whole statement file is sent in the form body as Base64 text, together with
                ' its file name and the token of its account group.
                nvc.Add("content", Convert.ToBase64String(My.Computer.FileSystem.ReadAllBytes(row.Value)))

                ' An account missing from the balance export is sent with an empty saldo rather
                ' than being left out.
                If contoDate.ContainsKey(row.Key) Then
                    nvc.Add("saldo", contoDate(row.Key))
                Else
                    nvc.Add("saldo", "")
                End If

                Try
                    Dim response() As Byte = client.UploadValues(New Uri(DefaultUploadPathCSV), nvc)
                    ' Success is recognised only by this exact JSON text after trimming. Any other
                    ' answer, including the same JSON with different spacing, counts as an error
                    ' and is shown.
                    Dim backFromServer As String = Encoding.ASCII.GetString(response).Trim
                    If Not backFromServer = "{""success"":true}" Then
                        If backFromServer.Trim = "" Then
                            MessageBox.Show("Fehler bei IBAN """ & row.Key & """: Keine Rückmeldung vom Server", AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Fehler bei IBAN """ & row.Key & """: " & backFromServer, AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        errorOcurred = True
                    End If
                Catch ex As Exception
                    MessageBox.Show("Fehler bei IBAN """ & row.Key & """: " & ex.Message, AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    errorOcurred = True
                End Try
            Next

            ' The success message appears only in manual mode. The error summary appears in both
            ' modes.
            If Not errorOcurred Then
                If Not automatik Then
                    MessageBox.Show("Umsätze wurden in GARVETRA-LIVE importiert.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("Beim übertragen der Daten zu GARVETRA-LIVE sind Fehler aufgetreten.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Environment.Exit(0)
            Return True
        End If
    End Function


    ''' <summary>
    ''' Creates the assembly-named log folder if needed, ignoring failure, then empties
    ''' progress.log. A write failure is reported in a message box.
    ''' </summary>
    Public Sub clearLogProgress()
        Dim ordner As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & My.Application.Info.AssemblyName
        If Not My.Computer.FileSystem.DirectoryExists(ordner) Then
            Try
                My.Computer.FileSystem.CreateDirectory(ordner)
            Catch ex As Exception
            End Try
        End If

        Try
            My.Computer.FileSystem.WriteAllText(ordner & "\progress.log", "", False)
        Catch ex As Exception
            MessageBox.Show("Logfile konnte nicht geschrieben werden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a timestamp line followed by the text to progress.log in the same folder that
    ''' clearLogProgress empties.
    ''' </summary>
    Public Sub writeLogProgress(text As String)
        Dim ordner As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & My.Application.Info.AssemblyName
        If Not My.Computer.FileSystem.DirectoryExists(ordner) Then
            Try
                My.Computer.FileSystem.CreateDirectory(ordner)
            Catch ex As Exception
            End Try
        End If

        Try
            My.Computer.FileSystem.WriteAllText(ordner & "\progress.log", Date.Now.ToString & vbNewLine & text & vbNewLine, True)
        Catch ex As Exception
            MessageBox.Show("Logfile konnte nicht geschrieben werden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one line per call to commandlineArguments.log, in the form "timestamp - ExitCode: X
    ''' &lt;- arguments". Callers pass an empty exit code for plain notes.
    ''' </summary>
    Public Sub writeLogProcessArguments(arguments As String, exitCode As String)
        Dim ordner As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & My.Application.Info.AssemblyName
        If Not My.Computer.FileSystem.DirectoryExists(ordner) Then
            Try
                My.Computer.FileSystem.CreateDirectory(ordner)
            Catch ex As Exception
            End Try
        End If

        Try
            My.Computer.FileSystem.WriteAllText(ordner & "\commandlineArguments.log", Date.Now.ToString & " - ExitCode: " & exitCode & " <- " & arguments & vbNewLine, True)
        Catch ex As Exception
            MessageBox.Show("Logfile konnte nicht geschrieben werden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the message shown for a failed external command. Code "3" with no entry gives
    ''' "ExitCode: 3", and a known code gives its text followed by "(3)".
    ''' </summary>
    Public Function ExitCodeFehlermeldung(exitCode As String) As String
        Dim msg As String = "ExitCode: " & exitCode
        If Banking4WExitCodes.ContainsKey(exitCode) Then
            msg = Banking4WExitCodes(exitCode) & "(" & exitCode & ")"
        End If

        Return msg
    End Function

End Module
