' Reads its command-line arguments and either uploads a bank file to a web endpoint or hands an
' exported payment XML to the configured banking software. frmMain_Load sets up the upload URLs
' and copy folder, checks for an update, and then dispatches. Two arguments are a type and a file,
' and a type of "bankdaten" is resolved to one of five login profiles by IBAN. One argument is
' either the scheduler flag or a file routed by its extension, and no arguments open the settings
' dialog. uploadFile either posts the file through the shared client, whose completion handler
' shows the server reply and ends the process, or copies or imports the file locally, using
' splitSepaXml to cut combined exports into a temporary part file. The form stays open only while
' an asynchronous upload is running.
Imports System.Net
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Text
Imports System.Threading
Imports Microsoft.VisualBasic.Logging
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography.X509Certificates



''' <summary>
''' Holds the upload targets and the shared web client that frmMain_Load, uploadFile, the two upload
''' handlers and cmdCancel_Click all work with.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Target for .pdf uploads, filled in frmMain_Load from DefaultUploadPath and read by
    ''' uploadFile.
    ''' </summary>
    Public urlUpload As String = ""
    ''' <summary>
    ''' Target for .csv and .supa uploads, filled in frmMain_Load from DefaultUploadPathCSV.
    ''' </summary>
    Public urlUploadCSV As String = ""
    ''' <summary>
    ''' Folder that export XMLs are copied into in copy mode; the stored setting wins, and an empty
    ''' setting falls back to DefaultCopyPathGarvetraStarXml.
    ''' </summary>
    Public pathCopyXml As String = ""
    ''' <summary>
    ''' Kept as a field so that cmdCancel_Click can query IsBusy and cancel the same upload that
    ''' uploadFile started.
    ''' </summary>
    Public client As New clsWebdownload()
    ''' <summary>
    ''' Form fields for the POST; uploadFile builds a new collection before each upload.
    ''' </summary>
    Private arrPost As Collections.Specialized.NameValueCollection

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'TLS 1.2 aktivieren
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Me.Text = AppName

        ' Keys are exit codes as strings, the same form that uploadFile produces with
        ' proc.ExitCode.ToString().
        Banking4WExitCodes.Add("1000", "Der Anwender hat ein Kommando manuell abgebrochen.")
        Banking4WExitCodes.Add("9000", "Von einer Bank wurde bei der Übertragung ein Fehlercode empfangen.")
        Banking4WExitCodes.Add("10000", "Die übergebenen Parameter sind ungültig.")
        Banking4WExitCodes.Add("10001", "Der gewählte Datentresor konnte nicht selektiert werden.")
        Banking4WExitCodes.Add("10002", "Der gewählte Datentresor konnte nicht geöffnet werden.")
        Banking4WExitCodes.Add("10003", "Der gewählte Datentresor existiert nicht und konnte nicht angelegt werden.")
        Banking4WExitCodes.Add("10004", "Die übergebene Importdatei war ungültig.")
        Banking4WExitCodes.Add("10005", "Es liegt keine Business Lizenz vor.")
        Banking4WExitCodes.Add("20000", "Ein interner Fehler ist aufgetreten.")

        ' A stored copy path takes precedence over the built-in default.
        pathCopyXml = GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "copyPathGarvetraStarXml", "")
        If pathCopyXml = "" Then
            pathCopyXml = DefaultCopyPathGarvetraStarXml
        End If

        urlUploadCSV = DefaultUploadPathCSV
        urlUpload = DefaultUploadPath

        'Parameter prüfen
        Dim commandLine = Environment.GetCommandLineArgs.Skip(1)
        ' Skip(1) drops the executable path, so Count is the number of user arguments; with three
        ' or more, neither branch below matches and the form simply stays open.
        If commandLine.Count >= 1 Then
            'Prüfung auf neue Version
            If internetConnection.isAvailable = True Then
                ' The update check runs only when arguments were given and a connection is
                ' available; if an update is found, the process exits with code 0 before the file
                ' is handled.
                If checkUpdate.isAvailable(urlPullUpdates, "update.dat") = True Then
                    MessageBox.Show("Es ist eine NEUE VERSION verfügbar." & vbNewLine & vbNewLine & "Bitte öffnen Sie die ""GARVETRA-LIVE-Transfer-Konfiguration"". Das Update wird dann automatisch installiert.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Environment.Exit(0)
                End If
            End If

            ' The argument order is type first, then file path, for example "bankdaten
            ' C:\in\DE001_umsatz.csv".
            If commandLine.Count = 2 Then     'Upload des Konfigurationsfensters
                Dim strFilename = commandLine(1)
                Dim strType = commandLine(0)

                If My.Computer.FileSystem.FileExists(strFilename) Then
                    Dim file = My.Computer.FileSystem.GetFileInfo(strFilename)
                    lblFileProgress.Text = file.Name

                    ' "bankdaten" must be resolved to a profile key name1 to name5; any other type
                    ' is used directly as the profile key.
                    If strType = "bankdaten" Then
                        Dim s_IdentByFilename = ""
                        ' Split always returns at least one element, so the prefix is the text
                        ' before the first underscore: "DE001_umsatz.csv" gives "DE001", and a
                        ' name without an underscore gives the whole name, extension included.
                        Dim arrFilename = file.Name.Split("_")
                        If arrFilename.Length > 0 Then
                            s_IdentByFilename = arrFilename(0)
                        End If
                        'IBAN aus .supa-Schnittstelle ermitteln
                        If file.Extension.ToLower = ".supa" Then
                            ' A .supa file is tab-separated, with headers on the first line and
                            ' values on the second. Its OwnrAcctIBAN value overrides the filename
                            ' prefix. Lines are split on LF only, so with CRLF endings the last
                            ' field of each line keeps a trailing CR.
                            Dim supadata = My.Computer.FileSystem.ReadAllText(strFilename).Split(vbLf)
                            If supadata.Length > 1 Then
                                Dim arrSupadataHeader = supadata(0).Split(vbTab)
                                Dim arrSupadataValue = supadata(1).Split(vbTab)
                                ' Starting at -1 makes count the zero-based index of the current
                                ' header after the increment; for headers "Name<TAB>OwnrAcctIBAN",
                                ' count ends at 1 and the value is taken from column 1.
                                Dim count = -1
                                Dim b_IBANfound = False
                                For Each s_header In arrSupadataHeader
                                    count += 1
                                    If s_header = "OwnrAcctIBAN" Then
                                        b_IBANfound = True
                                        Exit For
                                    End If
                                Next
                                If b_IBANfound = True Then
                                    ' A value row with fewer columns than the header position
                                    ' makes this index throw.
                                    s_IdentByFilename = arrSupadataValue(count)
                                End If
                            End If
                        End If

                        If s_IdentByFilename <> "" Then
                            Dim bankenIBAN = ""
                            ' Only these five fixed profile slots are searched.
                            For Each strIdent In {"name1", "name2", "name3", "name4", "name5"}
                                ' Inactive profiles are skipped even if their IBAN matches.
                                If GetSaveSetting.MyGetSetting(AppNameSetting, "login", strIdent & "_aktiv", "") = "1" Then    'nur aktive Profile
                                    ' The kontonr setting may hold several IBANs separated by "|",
                                    ' for example "DE001|DE002".
                                    bankenIBAN = GetSaveSetting.MyGetSetting(AppNameSetting, "kontonr", strIdent, "").Trim()
                                    If bankenIBAN <> "" Then
                                        For Each iban In bankenIBAN.Split("|")
                                            ' The match is exact and case-sensitive after
                                            ' trimming. Exit For leaves only the inner loop, so if
                                            ' several active profiles list the same IBAN, the last
                                            ' of them wins.
                                            If iban.Trim <> "" And iban.Trim = s_IdentByFilename.Trim Then
                                                strType = strIdent
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        Else
                            ' Without an identifier, a .supa file aborts here; other files go on
                            ' to the unresolved check below.
                            If file.Extension.ToLower = ".supa" Then
                                MessageBox.Show("Die IBAN konnte nicht aus der Datei ermittelt werden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End
                            End If
                        End If
                    End If

                    ' A type still equal to "bankdaten" means no active profile matched, and End
                    ' terminates the program at once.
                    If strType = "bankdaten" Then
                        MessageBox.Show("Die Datei """ & file.Name & """ konnte nicht zugeordnet werden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End
                    End If
                    ' Appends the profile's display name to the window title.
                    Me.Text = Me.Text + " - " + GetSaveSetting.MyGetSetting(AppNameSetting, "login", strType & "_name", "")

                    ' The profile key is passed so that uploadFile can look up that profile's
                    ' token.
                    uploadFile(strFilename, strType)
                Else
                    MessageBox.Show("Datei """ & strFilename & """ kann nicht gefunden werden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
            ElseIf commandLine.Count = 1 Then
                ' Flag passed by a scheduled task; it runs without a file name.
                If commandLine(0) = "-automatik" Then   'Windows-Tasks-Scheduler
                    rundrufKontoUndUploadGarvetra("", True)
                Else
                    Dim strFilename = commandLine(0)
                    If My.Computer.FileSystem.FileExists(strFilename) Then
                        Dim file = My.Computer.FileSystem.GetFileInfo(strFilename)

                        ' These extension comparisons are case-sensitive, unlike the ToLower
                        ' checks in uploadFile. Because no profile key is passed, uploadFile takes
                        ' its local branch for these files.
                        If file.Extension = ".fibustarxml" Or file.Extension = ".fibuxml" Or file.Extension = ".fibub4wxml" Then
                            'Upload der GARVETRA-Exportdatei
                            uploadFile(strFilename)
                        ElseIf file.Extension = extensionStartUmsatzImportFromGarvetra Then
                            'Start der Umsatz-Download-Automatik
                            rundrufKontoUndUploadGarvetra(strFilename, False)
                        Else
                            ' Unknown extensions end the process without doing anything.
                            MessageBox.Show("Dateityp """ & strFilename & """ wurde nicht erkannt!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Environment.Exit(0)
                        End If
                    Else
                        ' A missing file ends the process after the message.
                        MessageBox.Show("Datei """ & strFilename & """ ist nicht vorhanden!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Environment.Exit(0)
                    End If
                End If
            End If
        Else
            'ohne Parameter -> Konfiguration öffnen
            frmSettings.ShowDialog()
            ' The settings dialog is modal, and the process ends as soon as it closes.
            Environment.Exit(0)
        End If

    End Sub

    ''' <summary>
    ''' Copies the reported percentage into the progress bar.
    ''' </summary>
    Private Sub UploadProgressChanged(sender As Object, e As Net.UploadProgressChangedEventArgs)
        ' Only values strictly between the bounds are written; with Minimum 0 and Maximum 100, 0
        ' and 100 are skipped and 1 to 99 are set.
        If e.ProgressPercentage > ProgressBar1.Minimum And e.ProgressPercentage < ProgressBar1.Maximum Then 'to prevent exception
            ProgressBar1.Value = e.ProgressPercentage
        End If
    End Sub

    ''' <summary>
    ''' Runs once the asynchronous POST finishes. The server signals success only with the exact
    ''' body {"success":true} after trimming; any other body is shown to the user, and a cancelled
    ''' upload shows nothing.
    ''' </summary>
    Private Sub UploadValuesCompleted(sender As Object, e As Net.UploadValuesCompletedEventArgs)
        Dim s_ganzeAntwort = ""
        Try
            If e.Cancelled Then

            Else
                ' If the upload failed, reading e.Result rethrows the error wrapped in a
                ' TargetInvocationException, so network and HTTP errors reach the Catch below,
                ' with the real cause in InnerException.
                Dim responseArray = e.Result
                s_ganzeAntwort = New UTF8Encoding().GetString(responseArray)

                If s_ganzeAntwort.Trim() <> "{""success"":true}" Then
                    If s_ganzeAntwort.Trim() = "" Then
                        MsgBox("Keine Rückmeldung vom Server")
                    Else
                        MsgBox(s_ganzeAntwort)
                    End If
                End If
            End If
        Catch ex As Exception
            Try
                ' Appends to errors.log beside the executable. If InnerException is Nothing,
                ' building this text throws, the inner Try swallows it, and nothing is logged.
                My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath + "\errors.log", DateTime.Now.ToShortDateString() + " " + DateTime.Now.ToShortTimeString() + vbNewLine + ex.Message + vbNewLine + vbNewLine + ex.StackTrace + vbNewLine + vbNewLine + ex.InnerException.Message + vbNewLine + vbNewLine + ex.InnerException.StackTrace + vbNewLine + vbNewLine + s_ganzeAntwort + vbNewLine + vbNewLine, True)
            Catch exe As Exception

            End Try

            MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Whatever the outcome, the process ends here, which is how the upload path terminates.
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Picks the target by extension: .pdf and .csv/.supa are uploaded, the GARVETRA XML types go to
    ''' the banking software. An upload needs both a URL and a profile key; anything else takes the
    ''' local path and ends the program. Always returns True.
    ''' </summary>
    Private Function uploadFile(fileName As String, Optional ident As String = "") As Boolean
        ' The extension decides the target. .pdf, .csv and .supa are compared case-insensitively,
        ' the XML types case-sensitively, and any other extension leaves both urlActive and
        ' startFolder empty.
        Dim fileInfoPath = My.Computer.FileSystem.GetFileInfo(fileName)

        Dim objSettings = New MySettings()

        Dim proc = New Process()
        Dim startInfo = New ProcessStartInfo()

        Dim urlActive = ""
        Dim startFolder = ""

        If fileInfoPath.Extension.ToLower = ".pdf" Then
            urlActive = urlUpload
        ElseIf fileInfoPath.Extension.ToLower = ".csv" Or fileInfoPath.Extension.ToLower = ".supa" Then
            urlActive = urlUploadCSV
        ElseIf fileInfoPath.Extension = ".fibustarxml" Or fileInfoPath.Extension = ".fibuxml" Or fileInfoPath.Extension = ".fibub4wxml" Then
            startFolder = pathCopyXml
        End If

        Try
            ' A web upload needs both a URL and a profile key, so a .csv without a profile falls
            ' through to the local branch just like the XML types.
            If urlActive <> "" And ident <> "" Then
                Dim token = GetSaveSetting.MyGetSetting(AppNameSetting, "login", ident & "_token", "")

                ' Handlers are attached on each call; uploadFile is reached once per process run.
                AddHandler client.UploadProgressChanged, AddressOf UploadProgressChanged
                AddHandler client.UploadValuesCompleted, AddressOf UploadValuesCompleted

                arrPost = New Collections.Specialized.NameValueCollection()
                arrPost.Add("token", token)
                arrPost.Add("filename", fileInfoPath.Name)
                arrPost.Add("contentEncoding", "base64")
                ' The whole file is read into memory and base64-encoded, which makes it about a
                ' third larger; a 3 MB file becomes a field of about 4 MB.
                arrPost.Add("content", System.Convert.ToBase64String(My.Computer.FileSystem.ReadAllBytes(fileName)))

                ' Returns immediately, so frmMain_Load finishes and the form shows progress until
                ' UploadValuesCompleted ends the process.
                client.UploadValuesAsync(New Uri(urlActive), arrPost)
            Else
                If File.Exists(fileName) Then
                    Try
                        ' The bankingSoftware setting chooses between copying into a folder and a
                        ' command-line import; any other value does nothing and reaches the exit
                        ' below.
                        If objSettings.bankingSoftware = "starmoney" Then
                            Dim strFilenameXml = fileInfoPath.Name
                            ' Replace acts anywhere in the name, so "a.fibustarxml" becomes
                            ' "a.xml".
                            strFilenameXml = strFilenameXml.Replace(".fibustarxml", ".xml")
                            strFilenameXml = strFilenameXml.Replace(".fibuxml", ".xml")
                            strFilenameXml = strFilenameXml.Replace(".fibub4wxml", ".xml")
                            Dim copyDestXml = My.Computer.FileSystem.CombinePath(startFolder, strFilenameXml)

                            ' An existing target file means the export was already handed over, so
                            ' it is not copied again.
                            If My.Computer.FileSystem.FileExists(copyDestXml) Then
                                MessageBox.Show("Die Datei wurde bereits kopiert!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                Try
                                    Dim fileNameXmlFirstpart = ""
                                    ' splitSepaXml returns an empty string when the file has no
                                    ' breaker line, and then the original file is copied
                                    ' unchanged.
                                    fileNameXmlFirstpart = splitSepaXml(fileName, "first")
                                    If Not String.IsNullOrEmpty(fileNameXmlFirstpart) Then  'Banking ZV
                                        fileName = fileNameXmlFirstpart
                                    End If

                                    ' Overwrite is requested, although the target was checked
                                    ' above to be absent.
                                    File.Copy(fileName, copyDestXml, True)

                                    If Not String.IsNullOrEmpty(fileNameXmlFirstpart) Then
                                        Try
                                            ' Removes the temporary first-part file after the
                                            ' copy; any failure here is ignored.
                                            My.Computer.FileSystem.DeleteFile(fileNameXmlFirstpart, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                                ' The confirmation only appears if the copy actually produced the
                                ' target file.
                                If My.Computer.FileSystem.FileExists(copyDestXml) Then
                                    frmXMLReady.lblInfotext.Text = "Ihre Überweisung wurde von GARVETRA-Live in StarMoney importiert." & vbNewLine & "Die Verarbeitungszeit von StarMoney beträgt max. 5 Minuten." & vbNewLine & vbNewLine & "Zur Kontrolle finden Sie die SEPA-XML-Datei im Ordner: " + startFolder
                                    frmXMLReady.ShowDialog()
                                End If
                            End If
                        ElseIf objSettings.bankingSoftware = "banking4w" Then
                            ' The import is refused while a process named TopBanking is running;
                            ' the settings below must all be filled.
                            If IsProcessRunning("TopBanking") Then
                                MessageBox.Show("Bitte beenden Sie Banking ZV zuerst!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ElseIf objSettings.pathBanking4W = "" Then
                                MessageBox.Show("Bitte hinterlegen Sie in der Konfiguration den Pfad zur Banking ZV Programmdatei.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ElseIf objSettings.pathBanking4WTresor = "" Then
                                MessageBox.Show("Bitte hinterlegen Sie in der Konfiguration den Pfad zur Banking ZV Datentresordatei.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ElseIf objSettings.tokenTresor = "" Then
                                MessageBox.Show("Bitte hinterlegen Sie in der Konfiguration den Datentresor-Token.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Try
                                    Dim fileNameXmlSecondpart = ""
                                    ' The second part of a combined export is written to a
                                    ' temporary .supa file.
                                    fileNameXmlSecondpart = splitSepaXml(fileName, "second")
                                    If Not String.IsNullOrEmpty(fileNameXmlSecondpart) Then  'Banking ZV
                                        fileName = fileNameXmlSecondpart
                                    End If

                                    Dim IBAN = ""
                                    ' Same header and value parsing as in frmMain_Load: the IBAN
                                    ' comes from the OwnrAcctIBAN column of the second line.
                                    Dim supadata = My.Computer.FileSystem.ReadAllText(fileName).Split(vbLf)
                                    If supadata.Length > 1 Then
                                        Dim arrSupadataHeader = supadata(0).Split(vbTab)
                                        Dim arrSupadataValue = supadata(1).Split(vbTab)
                                        Dim count = -1
                                        Dim b_IBANfound = False
                                        For Each s_header In arrSupadataHeader
                                            count += 1
                                            If s_header = "OwnrAcctIBAN" Then
                                                b_IBANfound = True
                                                Exit For
                                            End If
                                        Next
                                        If b_IBANfound = True Then
                                            IBAN = arrSupadataValue(count)
                                        End If
                                    End If
                                    'nur Buchstaben und Ziffern in die Kommandozeile übernehmen
                                    IBAN = Regex.Replace(IBAN, "[^A-Za-z0-9]", "")
                                    ' After filtering, "DE00 1234-56" becomes "DE00123456"; an
                                    ' empty result ends the process, because the import cannot run
                                    ' without an account.
                                    If String.IsNullOrEmpty(IBAN) Then
                                        MessageBox.Show("Die IBAN für den Import in Banking ZV konnte nicht aus der Datei ermittelt werden.", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Environment.Exit(0)
                                    End If

                                    proc = New Process()
                                    startInfo = New ProcessStartInfo()
                                    startInfo.FileName = objSettings.pathBanking4W
                                    ' The paths and token are quoted, but the IBAN is not, which
                                    ' is why it was reduced to letters and digits first.
                                    startInfo.Arguments = "-Cmd -Wallet """ & objSettings.pathBanking4WTresor & """ -AcctIBAN " & IBAN & " -Token """ & objSettings.tokenTresor & """ -ImportPaymts """ & fileName & """"
                                    proc.StartInfo = startInfo
                                    proc.Start()
                                    ' Blocks the UI thread until the import finishes, which is
                                    ' needed before ExitCode can be read.
                                    proc.WaitForExit()
                                    Dim exitCode = proc.ExitCode.ToString()
                                    If Not String.IsNullOrEmpty(fileNameXmlSecondpart) Then
                                        Try
                                            ' Removes the temporary second-part file, whatever the
                                            ' exit code.
                                            My.Computer.FileSystem.DeleteFile(fileNameXmlSecondpart, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                    ' Exit code 0 means the import succeeded, and the user may
                                    ' then open the payments view.
                                    If exitCode = "0" Then
                                        If MessageBox.Show("Die Daten wurden an Banking ZV übermittelt." & vbNewLine & vbNewLine & "Banking ZV jetzt starten?", AppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                            Try
                                                proc = New Process()
                                                proc.StartInfo.FileName = objSettings.pathBanking4W
                                                ' The password argument is only added when one is
                                                ' configured.
                                                If objSettings.passwordTresor <> "" Then
                                                    proc.StartInfo.Arguments = """" & objSettings.pathBanking4WTresor & """ -Password """ & objSettings.passwordTresor & """ -View Payments"
                                                Else
                                                    proc.StartInfo.Arguments = """" & objSettings.pathBanking4WTresor & """ -View Payments"
                                                End If
                                                proc.Start()
                                            Catch ex As Exception
                                                MessageBox.Show("Banking ZV konnte nicht gestartet werden!" & vbNewLine & vbNewLine & ex.Message, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End Try
                                        End If
                                    Else
                                        ' The token is replaced by "***" before the argument
                                        ' string is logged; the password is not part of this
                                        ' string.
                                        writeLogProcessArguments(proc.StartInfo.Arguments.Replace(objSettings.tokenTresor, "***"), exitCode)
                                        MessageBox.Show("Fehler beim Übermitteln der Daten an Banking ZV!" & vbNewLine & vbNewLine & ExitCodeFehlermeldung(exitCode), AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                Catch ex As Exception
                                    MessageBox.Show("Die Daten konnten nicht an Banking ZV übermittelt werden." & vbNewLine & vbNewLine & ex.Message, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString(), AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    MessageBox.Show(fileName + " nicht gefunden", AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' Every local path ends the process here, while the web-upload path waits for its
                ' completion handler.
                Environment.Exit(0)
            End If
        Catch e As WebException
            MessageBox.Show(e.Message, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Splits a combined export at the breaker line and writes the requested part to a temporary
    ''' file. It returns that file's path, or "" when the file is blank or has no breaker. A part
    ''' other than "first" or "second" writes an empty file named "tmp" and returns its path.
    ''' </summary>
    Function splitSepaXml(fileName As String, part As String) As String
        Dim s_sepa_xml = My.Computer.FileSystem.ReadAllText(fileName)
        Dim SepaXmlPart = ""
        Dim s_extension = ""
        Dim fileNameNew = ""
        ' The marker must be followed directly by LF, so a file with CRLF endings does not match
        ' and is not split.
        Dim breaker = "<!-- breakerline -->" + vbLf

        If Not String.IsNullOrWhiteSpace(s_sepa_xml) Then
            Dim index As Long = s_sepa_xml.IndexOf(breaker)
            If index > -1 Then
                If part = "first" Then
                    ' For "A\n<!-- breakerline -->\nB", the first part is "A\n" and the second is
                    ' "B"; the marker and its LF belong to neither part.
                    SepaXmlPart = s_sepa_xml.Substring(0, index)
                    s_extension = ".xml"
                ElseIf part = "second" Then
                    SepaXmlPart = s_sepa_xml.Substring(index + breaker.Length)
                    s_extension = ".supa"
                End If
                ' A failure to create the folder is swallowed, in which case the write below
                ' throws to the caller.
                Dim TmpDir = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\" + My.Application.Info.AssemblyName
                If Not My.Computer.FileSystem.DirectoryExists(TmpDir) Then
                    Try
                        My.Computer.FileSystem.CreateDirectory(TmpDir)
                    Catch ex As Exception

                    End Try
                End If
                ' The names are fixed, tmp.xml or tmp.supa, and are overwritten on each call
                ' because append is False.
                fileName = TmpDir & "\tmp" & s_extension
                fileNameNew = fileName

                My.Computer.FileSystem.WriteAllText(fileName, SepaXmlPart, False)
            End If
        End If

        Return fileNameNew
    End Function

    ''' <summary>
    ''' Asks for confirmation with No as the default. CancelAsync makes UploadValuesCompleted run
    ''' with Cancelled set, and that handler then ends the process.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If MessageBox.Show("Vorgang wirklich abbrechen?", AppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            Try
                If client.IsBusy = True Then
                    client.CancelAsync()
                    cmdCancel.Enabled = False   'Disable cancel-button
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Has no body; clicking the progress bar does nothing.
    ''' </summary>
    Private Sub ProgressBar1_Click(sender As Object, e As EventArgs) Handles ProgressBar1.Click

    End Sub
End Class
