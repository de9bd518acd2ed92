' Manages the settings window for up to five upload logins, each with a name and a token. It adds
' or removes Explorer context-menu verbs for .pdf, .csv and .supa files under
' HKEY_CLASSES_ROOT\SystemFileAssociations, and registers open commands for four custom file
' extensions. frmSettings_Load runs an update check, clears verbs found under the current ProgIDs,
' and requires administrator rights. It then fills the controls from MyGetSetting and MySettings
' and ticks each box whose verb already exists. Every wired change handler sets AnyChanged through
' SetAnyChangedStatus, and frmSettings_Shown clears it after loading. cmdSave_Click checks the
' tokens, stores names and tokens, then passes each check box to DetermineCheckStateAndSetAction,
' which adds or removes verbs and per-login flags.
Option Explicit On

Imports System
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Environment
Imports System.Globalization.CultureInfo
Imports System.Text

Public Class frmSettings

    ''' <summary>
    ''' Unsaved-changes flag read by frmSettings_FormClosing. It is assigned only inside
    ''' SetAnyChangedStatus, so the flag and cmdSave.Enabled always change together.
    ''' </summary>
    Private AnyChanged = False
    ''' <summary>
    ''' Account-number text per login, keyed "name1" to "name5". In memory the numbers are separated
    ''' by line breaks; in the stored setting they are separated by "|". Load fills all five keys,
    ''' and cmdSave_Click writes back each key it finds. DetermineCheckStateAndSetAction refuses a
    ''' ticked CSV or SUPA box on save when the key is missing or empty. The field is Public, so
    ''' code outside this form can read or replace the entries.
    ''' </summary>
    Public KontonrTemp As New Dictionary(Of String, String)

    ''' <summary>
    ''' Single switch for the dirty state. Passing True enables the save button and passing False
    ''' disables it. Callers are the change handlers (True) and the end of a successful save and
    ''' frmSettings_Shown (False).
    ''' </summary>
    Public Sub SetAnyChangedStatus(changed As Boolean)
        AnyChanged = changed
        If AnyChanged = True Then
            cmdSave.Enabled = True
        Else
            cmdSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a dictionary with exactly two keys. "default" holds the machine-wide ProgID for the
    ''' extension, and "user" holds the per-user choice. Each of the four registry reads has its own
    ''' empty Catch, so a missing or unreadable key only leaves the value from the previous step.
    ''' Example for ".csv": if HKCR\.csv has default value A and OpenWithProgIDs lists B first,
    ''' "default" becomes B. If the per-user OpenWithProgids lists C and UserChoice holds D, "user"
    ''' becomes D.
    ''' </summary>
    Private Function RegKeyReadFileAssign(extension As String) As Dictionary(Of String, String)

        ' default:
        '   Standard
        ' user:
        '   quasi aktuell (überschreibt OHNE AUSWAHLDIALOG):  Eigene Auswahl

        Dim filePointDefault = ""
        Dim filePointUser = ""
        Dim key As Object

        ' 1.1 default: Standard für Dateiendung.. z. Bsp. ".csv" (Klassiker) - dafür nicht nötig
        '               HKEY_CLASSES_ROOT\.csv\Default("")
        Try
            ' A missing key or value yields Nothing here. VB string comparison treats Nothing as
            ' equal to "", so callers testing <> "" skip it.
            filePointDefault = CStr(Registry.ClassesRoot.OpenSubKey(extension)?.GetValue(""))

        Catch ex As Exception
        End Try

        ' 1.2 default: Standard für Dateiendung .. z. Bsp. ".csv"      - dafür nicht nötig
        '              HKEY_CLASSES_ROOT\.csv\OpenWithProgids\(erster Wert)
        '              (andere Reihenfolge aber genauso richtig)
        '
        ' HKEY_CLASSES_ROOT\.csv\OpenWithProgIDs
        ' HKEY_CLASSES_ROOT\.pdf\OpenWithProgIDs
        ' HKEY_CLASSES_ROOT\.supa\OpenWithProgIDs

        Try
            ' This overwrites the default value from step 1.1 whenever the key has at least one
            ' value name. The first name in the order the registry returns wins.
            key = Registry.ClassesRoot.OpenSubKey(extension)?.OpenSubKey("OpenWithProgIDs")
            If Not IsNothing(key) Then
                Dim valueNames = CType(key.GetValueNames, String())
                If valueNames.Length >= 1 Then
                    filePointDefault = valueNames(0)
                End If
            End If
        Catch ex As Exception
        End Try

        ' 2.1 user: Benutzerdefinierte Auswahl (Für GARVETRA LIVE)
        '           HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.csv\OpenWithProgids\(erster Wert)
        '
        ' HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.pdf


        Try
            ' Same pattern as the step above, but reading under HKEY_CURRENT_USER, so the result
            ' reflects only the current user's profile.
            key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\" & extension & "\OpenWithProgids")
            If Not IsNothing(key) Then
                Dim valueNames = CType(key.GetValueNames, String())
                If valueNames.Length >= 1 Then
                    filePointUser = valueNames(0)
                End If
            End If 'Eventuell nicht vorhanden, nicht weiter beachten!
        Catch ex As Exception
        End Try

        ' 2.2 user: Benutzerdefinierte Auswahl (Für GARVETRA LIVE)
        '           HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.pdf\UserChoice -> Value: Progid

        Try
            ' UserChoice is read last, so a non-empty Progid here replaces whatever the
            ' OpenWithProgids step found. An empty value leaves the earlier result in place.
            key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\" & extension & "\UserChoice")
            If Not IsNothing(key) Then
                Dim value = CStr(key.GetValue("Progid"))
                If value <> "" Then filePointUser = value
            End If 'Eventuell nicht vorhanden, nicht weiter beachten!
        Catch ex As Exception
        End Try

        ' Userauswahl hat Vorrang!
        Dim d As New Dictionary(Of String, String)
        ' Both keys are always added, even when empty, so callers can index "default" and "user"
        ' without ContainsKey.
        d.Add("default", filePointDefault)
        d.Add("user", filePointUser)

        Return d

    End Function

    ''' <summary>
    ''' Reports whether the PDF verb for one login exists. It uses the name stored in settings, not
    ''' the text currently in the name box, so it matches what ContextAddPDF wrote only if the name
    ''' was saved before the verb was added. cmdSave_Click keeps that order.
    ''' </summary>
    Private Function RegKeyExistsPDF(ident As String) As Boolean
        Dim regKeyPDF As RegistryKey = Nothing

        ' ident is "name1" to "name5", so the setting read is, for example, "name3_name".
        Dim loginName = CStr(MyGetSetting(AppNameSetting, "login", ident & "_name", ""))
        ' Kontextmenüeinträge identifizieren, nach den Progid überprüfen:
        ' "SystemFileAssociations" ist die beste Methode, um auf Anwenderprogid zuzugreifen. Die schwächste
        ' zuerst suchen, die stärkste in der Prioritätsreihenfolge zuletzt. Die stärksten überschreiben die schwächsten.
        ' (Quelle: Hersteller Komtextmenüeintrag)

        ' System (veraltet HKEY_CLASSES_ROOT\ExampleType\shell)
        ' User (neu: HKEY_CURRENT_USER\Software\Classes\ExampleType\shell)
        ' SystemFileAssociations (neu: HKEY_CLASSES_ROOT\SystemFileAssociations\.ExampleExtension\shell)

        If loginName <> "" Then

            'Versuchen, Eintragung zu finden:
            '  HKEY_CLASSES_ROOT\SystemFileAssociations\.pdf\shell\GARVETRA LIVE: hochladen zu "Mustermann"\command -> "...fibulive...\GARVETRA-LIVE-Transfer.exe" "name1"

            Try
                ' The verb text must stay identical to the one ContextAddPDF passes, quotes
                ' included. For example, the name Demo gives the key GARVETRA LIVE: hochladen zu
                ' "Demo".
                regKeyPDF = Registry.ClassesRoot.OpenSubKey("SystemFileAssociations")?.OpenSubKey(".pdf")?.OpenSubKey("shell")?.OpenSubKey("GARVETRA LIVE: hochladen zu """ & loginName & """")
                If IsNothing(regKeyPDF) Then
                    Return False 'Existiert nicht
                Else
                    Return True 'Existiert!
                End If
            Catch ex As Exception
                Return False 'Existiert nicht
            End Try
        Else
            ' Without a stored name no verb text can be built, so an empty name counts as "no
            ' verb".
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks for the single .csv verb. That verb is shared by all logins, so a True result says
    ''' nothing about which login is active. The per-login nameN_aktiv flags carry that.
    ''' </summary>
    Private Function RegKeyExistsCSV() As Boolean
        Dim regKeyCsv As RegistryKey = Nothing
        Try
            regKeyCsv = Registry.ClassesRoot.OpenSubKey("SystemFileAssociations")?.OpenSubKey(".csv")?.OpenSubKey("shell")?.OpenSubKey("GARVETRA LIVE: Bankdaten hochladen")
            If IsNothing(regKeyCsv) Then
                Return False 'Existiert nicht
            Else
                Return True 'Existiert!
            End If
        Catch ex As Exception
            Return False 'Existiert nicht
        End Try
    End Function

    ''' <summary>
    ''' Same check as RegKeyExistsCSV with the identical verb text, but under the .supa extension.
    ''' </summary>
    Private Function RegKeyExistsSUPA() As Boolean
        Dim regKeyCsv As RegistryKey = Nothing
        Try
            regKeyCsv = Registry.ClassesRoot.OpenSubKey("SystemFileAssociations")?.OpenSubKey(".supa")?.OpenSubKey("shell")?.OpenSubKey("GARVETRA LIVE: Bankdaten hochladen")
            If IsNothing(regKeyCsv) Then
                Return False 'Existiert nicht
            Else
                Return True 'Existiert!
            End If
        Catch ex As Exception
            Return False 'Existiert nicht
        End Try
    End Function

    ''' <summary>
    ''' On Yes the save runs through cmdSave.PerformClick. A successful save clears AnyChanged, so
    ''' the form closes. If the save stops at a message, the flag stays set and the form stays open
    ''' with the changes unsaved.
    ''' </summary>
    Private Sub frmSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If AnyChanged = True Then
            Dim result As DialogResult
            result = MessageBox.Show("Änderungen speichern?", "Beenden", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)

            If result = DialogResult.Yes Then
                cmdSave.PerformClick()
                e.Cancel = AnyChanged
            ElseIf result = DialogResult.No Then
                'Escape or close the application.
            ElseIf result = DialogResult.Cancel Then
                e.Cancel = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs in a fixed order: update check, removal of verbs found under the current ProgIDs, the
    ''' administrator check, a one-time hint, then loading of all fields. Every assignment to a text
    ''' box or check box here fires its change handler and sets AnyChanged. frmSettings_Shown resets
    ''' the flag afterwards.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As System.Object,
                              ByVal e As System.EventArgs) Handles MyBase.Load

        ' Update notwendig ?!?
        If internetConnection.isAvailable Then
            AutoUpdate.AutoUpdate.RemotePath = urlPullUpdates
            AutoUpdate.AutoUpdate.UpdateFileName = "update.dat"
            AutoUpdate.AutoUpdate.ErrorMessage = "Leider ist beim Autoupdate ein Fehler aufgetreten."
            ' A True result from UpdateFiles ends the process before any setting is read or any
            ' control is filled.
            If AutoUpdate.AutoUpdate.UpdateFiles("") = True Then
                MyBase.Dispose()
                Application.Exit()
                Exit Sub
            End If
        End If
        ' End Update

        Try
            ' Clears verbs registered under the ProgIDs that RegKeyReadFileAssign returns, not
            ' under SystemFileAssociations where ContextAdd* writes. These calls run before the
            ' administrator check, and any exception from them is swallowed.
            ContextRemoveCSV()

            ContextRemovePDF(chkPDF1)
            ContextRemovePDF(chkPDF2)
            ContextRemovePDF(chkPDF3)
            ContextRemovePDF(chkPDF4)
            ContextRemovePDF(chkPDF5)
        Catch ex As Exception

        End Try

        ' Prefixes the window caption with AppName, for example "AppName - <designer caption>".
        Me.Text = AppName & " - " & Me.Text

        ' End stops the whole process at once, so nothing after this line runs for a user without
        ' administrator rights. Writing under HKEY_CLASSES_ROOT later in this form depends on that
        ' right.
        If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) = False Then
            MessageBox.Show("Für die Einstellungen starten Sie die Anwendung bitte mit Administratorrechten!" & vbNewLine & vbNewLine & "Rechte Maustaste -> ""Als Administrator ausführen""", "Keine Administratorrechte", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        ' The warning appears only while the setting is empty. Writing "1" right after showing it
        ' makes it a once-only hint.
        If MyGetSetting(AppNameSetting, "settings", "exeCopyInfo", "") = "" Then
            MessageBox.Show("Nach dem Hinzufügen der Kontextmenü-Einträge darf die EXE-Datei nicht in einen anderen Ordner verschoben werden!", "WICHTIGER HINWEIS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Call MySaveSetting("settings", "exeCopyInfo", "1")
        End If


        Dim copyPathGarvetraStarXml = ""
        copyPathGarvetraStarXml = CStr(MyGetSetting(AppNameSetting, "settings", "copyPathGarvetraStarXml", ""))

        ''''''''''''''''''''''''
        ' Begin Settings laden
        ''''''''''''''''''''''''

        If copyPathGarvetraStarXml = "" Then copyPathGarvetraStarXml = DefaultCopyPathGarvetraStarXml
        ' An empty stored folder falls back to DefaultCopyPathGarvetraStarXml, and the first save then
        ' stores that default.
        txtCopyGarvetraStarXml.Text = copyPathGarvetraStarXml

        ' Each login row is filled the same way. If its PDF verb exists, the name box is locked
        ' and the PDF box is ticked, so the verb text and the stored name stay identical.
        txtName1.Text = CStr(MyGetSetting(AppNameSetting, "login", "name1_name", ""))
        txtToken1.Text = CStr(MyGetSetting(AppNameSetting, "login", "name1_token", ""))
        If RegKeyExistsPDF("name1") Then
            DisableFields("name1")
            chkPDF1.Checked = True
        End If

        txtName2.Text = CStr(MyGetSetting(AppNameSetting, "login", "name2_name", ""))
        txtToken2.Text = CStr(MyGetSetting(AppNameSetting, "login", "name2_token", ""))
        If RegKeyExistsPDF("name2") Then
            DisableFields("name2")
            chkPDF2.Checked = True
        End If

        txtName3.Text = CStr(MyGetSetting(AppNameSetting, "login", "name3_name", ""))
        txtToken3.Text = CStr(MyGetSetting(AppNameSetting, "login", "name3_token", ""))
        If RegKeyExistsPDF("name3") Then
            DisableFields("name3")
            chkPDF3.Checked = True
        End If

        txtName4.Text = CStr(MyGetSetting(AppNameSetting, "login", "name4_name", ""))
        txtToken4.Text = CStr(MyGetSetting(AppNameSetting, "login", "name4_token", ""))
        If RegKeyExistsPDF("name4") Then
            DisableFields("name4")
            chkPDF4.Checked = True
        End If

        txtName5.Text = CStr(MyGetSetting(AppNameSetting, "login", "name5_name", ""))
        txtToken5.Text = CStr(MyGetSetting(AppNameSetting, "login", "name5_token", ""))
        If RegKeyExistsPDF("name5") Then
            DisableFields("name5")
            chkPDF5.Checked = True
        End If

        ' CSV and SUPA of one login share the single setting nameN_aktiv. A box is ticked only
        ' when the shared verb exists and that flag is "1". In cmdSave_Click an unticked box
        ' clears the flag only when the other box of that login is unticked too.
        If RegKeyExistsCSV() Then
            If MyGetSetting(AppNameSetting, "login", "name1_aktiv", "") = "1" Then
                chkCSV1.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name2_aktiv", "") = "1" Then
                chkCSV2.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name3_aktiv", "") = "1" Then
                chkCSV3.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name4_aktiv", "") = "1" Then
                chkCSV4.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name5_aktiv", "") = "1" Then
                chkCSV5.Checked = True
            End If
        End If

        ' Mirrors the CSV block. The same nameN_aktiv flags decide the SUPA boxes, so a login with
        ' the flag "1" gets both boxes ticked whenever both verbs exist.
        If RegKeyExistsSUPA() Then
            If MyGetSetting(AppNameSetting, "login", "name1_aktiv", "") = "1" Then
                chkSUPA1.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name2_aktiv", "") = "1" Then
                chkSUPA2.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name3_aktiv", "") = "1" Then
                chkSUPA3.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name4_aktiv", "") = "1" Then
                chkSUPA4.Checked = True
            End If
            If MyGetSetting(AppNameSetting, "login", "name5_aktiv", "") = "1" Then
                chkSUPA5.Checked = True
            End If
        End If

        ' Turns the stored "|" separators into line breaks. For example, "111|222" becomes "111",
        ' a line break, then "222". cmdSave_Click reverses this before writing.
        KontonrTemp.Add("name1", CStr(MyGetSetting(AppNameSetting, "kontonr", "name1", "").Replace("|", vbNewLine)))
        KontonrTemp.Add("name2", CStr(MyGetSetting(AppNameSetting, "kontonr", "name2", "").Replace("|", vbNewLine)))
        KontonrTemp.Add("name3", CStr(MyGetSetting(AppNameSetting, "kontonr", "name3", "").Replace("|", vbNewLine)))
        KontonrTemp.Add("name4", CStr(MyGetSetting(AppNameSetting, "kontonr", "name4", "").Replace("|", vbNewLine)))
        KontonrTemp.Add("name5", CStr(MyGetSetting(AppNameSetting, "kontonr", "name5", "").Replace("|", vbNewLine)))

        ''''''''''''''''''''''''
        ' Banking4wZV
        ''''''''''''''''''''''''

        Dim ms As New MySettings()
        ' Fields for the other banking option come from MySettings rather than MyGetSetting. The
        ' two path labels are display-only and are changed only by the choose buttons.
        txtBanking4wToken.Text = ms.tokenTresor
        lblBanking4WExe.Text = ms.pathBanking4W
        lblBanking4wTresor.Text = ms.pathBanking4WTresor
        txtBanking4wPassword.Text = ms.passwordTresor

        'Seleted Banking software
        Dim bankingSoftware As String = ms.bankingSoftware
        ' Any stored value other than "starmoney", including an empty one, selects optBankingB4w.
        Select Case bankingSoftware
            Case "starmoney"
                optBankingStarMoney.Checked = True
                ' The MouseUp handler is called directly with Nothing arguments to apply the same
                ' field enabling and stored choice as a real click. The Checked assignment above
                ' also fires CheckedChanged.
                optBankingStarMoney_MouseUp(Nothing, Nothing)
            Case Else
                optBankingB4w.Checked = True
                optBankingB4w_MouseUp(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Registers the PDF verb for one login. The Tag of the check box ("name1" to "name5") selects
    ''' which name and token boxes are read. Any other Tag leaves name empty, and the method stops
    ''' at the first message.
    ''' </summary>
    Private Sub ContextAddPDF(sender As CheckBox)

        Dim token = ""
        Dim kontonr = ""
        Dim name = ""
        Dim ident = CType(sender.Tag, String)
        Dim extension = ""

        extension = ".pdf"

        If ident = "name1" Then
            name = txtName1.Text
            token = txtToken1.Text
        ElseIf ident = "name2" Then
            name = txtName2.Text
            token = txtToken2.Text
        ElseIf ident = "name3" Then
            name = txtName3.Text
            token = txtToken3.Text
        ElseIf ident = "name4" Then
            name = txtName4.Text
            token = txtToken4.Text
        ElseIf ident = "name5" Then
            name = txtName5.Text
            token = txtToken5.Text
        End If

        ' Both checks repeat what DetermineCheckStateAndSetAction already verified on save. They
        ' guard direct calls that bypass it.
        If name = "" Then
            MessageBox.Show("Name wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If token = "" Then
            MessageBox.Show("Login-Token wurden nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Builds the command line for the verb. With DirectoryPath C:\Tools and AssemblyName
        ' Upload it becomes "C:\Tools\Upload.exe" "name2" "%1", and Explorer replaces %1 with the
        ' clicked file's path.
        Dim args = """" & My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"" " & """" & ident & """" & " " & """" & "%1" & """"

        ' The verb text embeds the name from the text box. RegKeyExistsPDF and
        ' ContextRemovePDF_NEW rebuild it from the stored name, which cmdSave_Click has just
        ' saved.
        AddToExplorerContextMenuSystem(extension, "GARVETRA LIVE: hochladen zu """ & name & """", args)
        ' Locks the name box so the name cannot drift away from the text inside the registered
        ' verb. ContextRemovePDF_NEW unlocks it once the verb is gone.
        DisableFields(ident)


    End Sub

    ''' <summary>
    ''' The CSV verb passes the fixed word "bankdaten" instead of a login ident, so one verb serves
    ''' every login, for example "C:\Tools\Upload.exe" "bankdaten" "%1".
    ''' </summary>
    Private Sub ContextAddCSV()
        Dim args = """" & My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"" " & """" & "bankdaten" & """" & " " & """" & "%1" & """"

        AddToExplorerContextMenuSystem(".csv", "GARVETRA LIVE: Bankdaten hochladen", args)
    End Sub
    ''' <summary>
    ''' Same command line as ContextAddCSV, registered for the .supa extension under the same verb
    ''' text.
    ''' </summary>
    Private Sub ContextAddSUPA()
        Dim args = """" & My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"" " & """" & "bankdaten" & """" & " " & """" & "%1" & """"

        AddToExplorerContextMenuSystem(".supa", "GARVETRA LIVE: Bankdaten hochladen", args)
    End Sub

    ''' <summary>
    ''' The Tag of the text box supplies the key prefix. txtToken4 with Tag "name4" and field
    ''' "token" writes the setting "name4_token". Any other field value writes nothing.
    ''' </summary>
    Private Sub SaveFieldValues(field As String, sender As TextBox)
        Dim Ident = CType(sender.Tag, String)

        If field = "name" Then
            MySaveSetting("login", Ident & "_name", sender.Text)
        ElseIf field = "token" Then
            MySaveSetting("login", Ident & "_token", sender.Text)
        End If
    End Sub

    ''' <summary>
    ''' Only the name box is locked, because only the name is part of the verb text. The token box
    ''' stays editable.
    ''' </summary>
    Private Sub DisableFields(ident As String)
        If ident = "name1" Then
            txtName1.Enabled = False
        ElseIf ident = "name2" Then
            txtName2.Enabled = False
        ElseIf ident = "name3" Then
            txtName3.Enabled = False
        ElseIf ident = "name4" Then
            txtName4.Enabled = False
        ElseIf ident = "name5" Then
            txtName5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Inverse of DisableFields for the same five idents. An unknown ident does nothing.
    ''' </summary>
    Private Sub EnableFields(ident As String)
        If ident = "name1" Then
            txtName1.Enabled = True
        ElseIf ident = "name2" Then
            txtName2.Enabled = True
        ElseIf ident = "name3" Then
            txtName3.Enabled = True
        ElseIf ident = "name4" Then
            txtName4.Enabled = True
        ElseIf ident = "name5" Then
            txtName5.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the PDF verb of one login from the ProgIDs that RegKeyReadFileAssign finds. Load
    ''' uses it to clear those locations. The verb text is rebuilt from the stored name.
    ''' </summary>
    Private Sub ContextRemovePDF(sender As CheckBox)
        Dim extension = ""

        ' Maps the check box caption to the registry extension, for example ".PDF" to ".pdf".
        If sender.Text = ".PDF" Then
            extension = ".pdf"
        ElseIf sender.Text = ".CSV" Then
            extension = ".csv"
        End If

        Dim ident = CType(sender.Tag, String)
        Dim loginName = CStr(MyGetSetting(AppNameSetting, "login", ident & "_name", ""))

        '' Kontextmenüeinträge identifizieren, nach den Progid überprüfen:
        '' "SystemFileAssociations" ist die beste Methode, um auf Anwenderprogid zuzugreifen. Die schwächste
        '' zuerst suchen, die stärkste in der Prioritätsreihenfolge zuletzt. Die stärksten überschreiben die schwächsten.
        '' (Quelle: Hersteller Komtextmenüeintrag)

        '' System (veraltet)
        '' HKEY_CLASSES_ROOT\ExampleType\shell
        '' User
        '' HKEY_CURRENT_USER\Software\Classes\ExampleType\shell
        '' SystemFileAssociations
        '' HKEY_CLASSES_ROOT\SystemFileAssociations\.ExampleExtension\shell

        '' Zunächst: HKEY_CLASSES_ROOT\SystemFileAssociations\.ExampleExtension\shell
        '' dann ggfs. überschreiben: HKEY_CURRENT_USER\Software\Classes\ExampleType\shell

        Dim keys As Dictionary(Of String, String) = RegKeyReadFileAssign(extension)

        ' Each ProgID is processed only when non-empty. When "default" and "user" name the same
        ' ProgID, the removal is simply attempted twice.
        If keys("default") <> "" Then RemoveFromExplorerContextMenu(keys("default"), "GARVETRA LIVE: hochladen zu """ & loginName & """")
        If keys("user") <> "" Then RemoveFromExplorerContextMenu(keys("user"), "GARVETRA LIVE: hochladen zu """ & loginName & """")
    End Sub

    ''' <summary>
    ''' Removes the PDF verb from the SystemFileAssociations location that ContextAddPDF writes to.
    ''' The verb text comes from the stored name, so it must equal the name that was saved when the
    ''' verb was added.
    ''' </summary>
    Private Sub ContextRemovePDF_NEW(sender As CheckBox)

        Dim extension = ".pdf"

        Dim ident = CType(sender.Tag, String)
        Dim loginname = CStr(MyGetSetting(AppNameSetting, "login", ident & "_name", ""))

        ' Only after the removal can RegKeyExistsPDF report False, so the re-check below must
        ' follow it.
        RemoveFromExplorerContextMenuSystem(extension, "GARVETRA LIVE: hochladen zu """ & loginname & """")

        'Inverse Function to DisableFields
        If Not RegKeyExistsPDF(ident) Then EnableFields(ident)

    End Sub

    ''' <summary>
    ''' Same ProgID-based removal as ContextRemovePDF, for the shared .csv verb. Load calls it once
    ''' without a login.
    ''' </summary>
    Private Sub ContextRemoveCSV()
        Dim extension = ".csv"

        Dim keys As Dictionary(Of String, String) = RegKeyReadFileAssign(extension)

        If keys("default") <> "" Then RemoveFromExplorerContextMenu(keys("default"), "GARVETRA LIVE: Bankdaten hochladen")
        If keys("user") <> "" Then RemoveFromExplorerContextMenu(keys("user"), "GARVETRA LIVE: Bankdaten hochladen")
    End Sub

    ''' <summary>
    ''' Removes the shared .csv verb from SystemFileAssociations. It is called only when no CSV box
    ''' is ticked.
    ''' </summary>
    Private Sub ContextRemoveCSV_NEW()
        RemoveFromExplorerContextMenuSystem(".csv", "GARVETRA LIVE: Bankdaten hochladen")
    End Sub
    ''' <summary>
    ''' Removes the shared .supa verb. It is called only when no SUPA box is ticked.
    ''' </summary>
    Private Sub ContextRemoveSUPA_NEW()
        RemoveFromExplorerContextMenuSystem(".supa", "GARVETRA LIVE: Bankdaten hochladen")
    End Sub

    Private Sub cmdAdd1_Click(ByVal sender As System.Object,
                              ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdRemove1_Click(ByVal sender As System.Object,
                              ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object,
                              ByVal e As System.EventArgs)

        End

    End Sub

    Private Sub txtUpload_TextChanged(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs)
        SetAnyChangedStatus(True)
    End Sub

    Private Sub cmdExit_Click_1(ByVal sender As System.Object,
                         ByVal e As System.EventArgs)

        End

    End Sub

    Private Sub cmdAdd1_Click_1(ByVal sender As System.Object,
                         ByVal e As System.EventArgs)

    End Sub

    Private Sub txtName1_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub txtName1_TextChanged_1(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtName1.TextChanged
        ' This handler and the matching name, token, check-box, option and path handlers below all
        ' do the same one thing: mark the form as changed.
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtName2_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtName2.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtName3_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtName3.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtName4_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtName4.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtName5_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtName5.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtToken1_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtToken1.TextChanged

        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtToken2_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtToken2.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtToken3_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtToken3.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtToken4_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtToken4.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtToken5_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles txtToken5.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtPwd1_TextChanged(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPwd2_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPwd3_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs)
    End Sub

    Private Sub txtPwd4_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs)
    End Sub

    Private Sub txtPwd5_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs)
    End Sub
    Private Sub chkPDF1_CheckedChanged(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles chkPDF1.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub
    ''' <summary>
    ''' Validates and applies one check box. The Tag names the login and the Text (".PDF", ".CSV",
    ''' ".SUPA") names the action. With submit False it only validates a ticked box and never
    ''' touches the registry or settings. A ticked box needs a name and a token, and on submit a CSV
    ''' or SUPA box also needs account numbers in KontonrTemp. Returns False at the first failed
    ''' check, after showing a message, so cmdSave_Click stops.
    ''' </summary>
    Public Function DetermineCheckStateAndSetAction(ByVal sender As System.Windows.Forms.CheckBox,
                                                    submit As Boolean) As Boolean

        If sender.Checked = True Then
            ' The Tag is compared with "name1" to "name5" in turn. A box whose Tag matches none of
            ' them passes every check and goes straight to the submit part.
            If sender.Tag = "name1" Then
                If txtName1.Text = "" Then
                    MessageBox.Show("Name wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtName1.Focus()
                    Return False
                End If
                If txtToken1.Text = "" Then
                    MessageBox.Show("Login-Token wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtToken1.Focus()
                    Return False
                End If
                Dim missKnr = False
                ' Account numbers are required only on submit and only for CSV or SUPA, because
                ' only those uploads use them.
                If (sender.Text = ".CSV" Or sender.Text = ".SUPA") And submit Then
                    missKnr = False
                    If KontonrTemp.ContainsKey("name1") = False Then
                        missKnr = True
                    Else
                        If KontonrTemp("name1") = "" Then missKnr = True
                    End If
                    If missKnr Then
                        MessageBox.Show("Noch keinen Kontonummern für CSV-/SUPA-Upload Zugang 1 angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            If sender.Tag = "name2" Then
                If txtName2.Text = "" Then
                    MessageBox.Show("Name wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtName2.Focus()
                    Return False
                End If
                If txtToken2.Text = "" Then
                    MessageBox.Show("Login-Token wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtToken2.Focus()
                    Return False
                End If
                Dim missKnr = False
                If (sender.Text = ".CSV" Or sender.Text = ".SUPA") And submit Then
                    missKnr = False
                    If KontonrTemp.ContainsKey("name2") = False Then
                        missKnr = True
                    Else
                        If KontonrTemp("name2") = "" Then missKnr = True
                    End If
                    If missKnr Then
                        MessageBox.Show("Noch keinen Kontonummern für CSV-/SUPA-Upload Zugang 2 angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            If sender.Tag = "name3" Then
                If txtName3.Text = "" Then
                    MessageBox.Show("Name wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtName3.Focus()
                    Return False
                End If
                If txtToken3.Text = "" Then
                    MessageBox.Show("Login-Token wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtToken3.Focus()
                    Return False
                End If
                Dim missKnr = False
                If (sender.Text = ".CSV" Or sender.Text = ".SUPA") And submit Then
                    missKnr = False
                    If KontonrTemp.ContainsKey("name3") = False Then
                        missKnr = True
                    Else
                        If KontonrTemp("name3") = "" Then missKnr = True
                    End If
                    If missKnr Then
                        MessageBox.Show("Noch keinen Kontonummern für CSV-/SUPA-Upload Zugang 3 angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            If sender.Tag = "name4" Then
                If txtName4.Text = "" Then
                    MessageBox.Show("Name wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtName4.Focus()
                    Return False
                End If
                If txtToken4.Text = "" Then
                    MessageBox.Show("Login-Token wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtToken4.Focus()
                    Return False
                End If
                Dim missKnr = False
                If (sender.Text = ".CSV" Or sender.Text = ".SUPA") And submit Then
                    missKnr = False
                    If KontonrTemp.ContainsKey("name4") = False Then
                        missKnr = True
                    Else
                        If KontonrTemp("name4") = "" Then missKnr = True
                    End If
                    If missKnr Then
                        MessageBox.Show("Noch keinen Kontonummern für CSV-/SUPA-Upload Zugang 4 angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            If sender.Tag = "name5" Then
                If txtName5.Text = "" Then
                    MessageBox.Show("Name wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtName5.Focus()
                    Return False
                End If
                If txtToken5.Text = "" Then
                    MessageBox.Show("Login-Token wurde nicht angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtToken5.Focus()
                    Return False
                End If
                Dim missKnr = False
                If (sender.Text = ".CSV" Or sender.Text = ".SUPA") And submit Then
                    missKnr = False
                    If KontonrTemp.ContainsKey("name5") = False Then
                        missKnr = True
                    Else
                        If KontonrTemp("name5") = "" Then missKnr = True
                    End If
                    If missKnr Then
                        MessageBox.Show("Noch keinen Kontonummern für CSV-/SUPA-Upload Zugang 5 angegeben!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            ' Reached only when every check passed. A ticked PDF box registers its own verb, while
            ' a ticked CSV or SUPA box only sets the login flag. The shared verb itself is added
            ' in cmdSave_Click.
            If submit Then
                If sender.Text = ".PDF" Then
                    ContextAddPDF(sender)
                ElseIf sender.Text = ".CSV" Or sender.Text = ".SUPA" Then
                    ' With Tag "name3" this writes "name3_aktiv" = "1".
                    Call MySaveSetting("login", sender.Tag & "_aktiv", "1")
                End If
            End If
        Else
            ' An unticked PDF box removes its verb. An unticked CSV or SUPA box clears the shared
            ' flag only when no other non-PDF box with the same Tag on the form is still ticked.
            If submit Then
                If sender.Text = ".PDF" Then
                    ContextRemovePDF_NEW(sender)
                ElseIf (sender.Text = ".CSV" Or sender.Text = ".SUPA") And Not Controls.OfType(Of CheckBox).Any(Function(c) c.Tag = sender.Tag And c.Text <> ".PDF" And c.Checked) Then
                    Call MySaveSetting("login", sender.Tag & "_aktiv", "0")
                End If
            End If
        End If

        ' Unticked boxes always pass, so removing an entry never blocks the save.
        Return True

    End Function

    Private Sub chkCSV1_CheckedChanged(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles chkCSV1.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkPDF2_CheckedChanged(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles chkPDF2.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkCSV2_CheckedChanged(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles chkCSV2.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkPDF3_CheckedChanged(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles chkPDF3.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkCSV3_CheckedChanged(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles chkCSV3.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkPDF4_CheckedChanged(ByVal sender As System.Object,
                              ByVal e As System.EventArgs) Handles chkPDF4.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkCSV4_CheckedChanged(ByVal sender As System.Object,
                              ByVal e As System.EventArgs) Handles chkCSV4.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkPDF5_CheckedChanged(ByVal sender As System.Object,
                            ByVal e As System.EventArgs) Handles chkPDF5.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkCSV5_CheckedChanged(ByVal sender As System.Object,
                   ByVal e As System.EventArgs) Handles chkCSV5.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs)
        SetAnyChangedStatus(True)
    End Sub

    Private Sub frmSettings_MouseDown(ByVal sender As System.Object,
                            ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

    End Sub

    Private Sub frmSettings_Shown(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Puts the cursor into the first empty name box from 1 to 5. If all names are filled,
        ' focus stays where the designer put it.
        If txtName1.Text = "" Then
            txtName1.Focus()
        ElseIf txtName2.Text = "" Then
            txtName2.Focus()
        ElseIf txtName3.Text = "" Then
            txtName3.Focus()
        ElseIf txtName4.Text = "" Then
            txtName4.Focus()
        ElseIf txtName5.Text = "" Then
            txtName5.Focus()
        End If
        ' Loading fields in frmSettings_Load fired the change handlers. Clearing the flag here
        ' makes a freshly opened window count as unchanged.
        SetAnyChangedStatus(False)
    End Sub

    Private Sub cmdAbout_Click(sender As Object, e As EventArgs) Handles cmdAbout.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub chkPDF1_Click(sender As Object, e As EventArgs) Handles chkPDF1.Click
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, so the unsaved-changes prompt applies here as well.
    ''' </summary>
    Private Sub cmdExit_Click_2(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves in this order: token checks, names and tokens, the fifteen check boxes, the shared CSV
    ''' and SUPA verbs, the file-type registrations, account numbers, then the banking token and
    ''' password. Any early Exit Sub keeps AnyChanged set, which frmSettings_FormClosing uses to
    ''' keep the form open.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        'Check input token
        ' xxxxxxxx-xxxx-xxxxx-xxxx-xxxxxxxxxxxx
        Dim tokenRegex As New System.Text.RegularExpressions.Regex("^([a-z0-9]{8})-([a-z0-9]{4})-([a-z0-9]{5})-([a-z0-9]{4})-([a-z0-9]{12})$")

        'Check if tokens ok
        txtToken1.Text = txtToken1.Text.Trim
        ' An empty token passes here. It is rejected later only if one of its login's boxes is
        ' ticked. Trimming happens first, so surrounding spaces never fail the pattern.
        If txtToken1.Text <> "" And tokenRegex.IsMatch(txtToken1.Text) = False Then
            MessageBox.Show("Der Login-Token für den 1. Zugang ist ungültig!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtToken1.Focus()
            Exit Sub
        End If
        txtToken2.Text = txtToken2.Text.Trim
        If txtToken2.Text <> "" And tokenRegex.IsMatch(txtToken2.Text) = False Then
            MessageBox.Show("Der Login-Token für den 2. Zugang ist ungültig!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtToken2.Focus()
            Exit Sub
        End If
        txtToken3.Text = txtToken3.Text.Trim
        If txtToken3.Text <> "" And tokenRegex.IsMatch(txtToken3.Text) = False Then
            MessageBox.Show("Der Login-Token für den 3. Zugang ist ungültig!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtToken3.Focus()
            Exit Sub
        End If
        txtToken4.Text = txtToken4.Text.Trim
        If txtToken4.Text <> "" And tokenRegex.IsMatch(txtToken4.Text) = False Then
            MessageBox.Show("Der Login-Token für den 4. Zugang ist ungültig!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtToken4.Focus()
            Exit Sub
        End If
        txtToken5.Text = txtToken5.Text.Trim
        If txtToken5.Text <> "" And tokenRegex.IsMatch(txtToken5.Text) = False Then
            MessageBox.Show("Der Login-Token für den 5. Zugang ist ungültig!", AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtToken5.Focus()
            Exit Sub
        End If

        ' Names are stored before the check boxes are processed. ContextAddPDF reads the text box,
        ' while RegKeyExistsPDF and ContextRemovePDF_NEW read the stored name, and this order
        ' keeps them equal. Names and tokens stay stored even if a later check stops the save.
        SaveFieldValues("name", txtName1)
        SaveFieldValues("name", txtName2)
        SaveFieldValues("name", txtName3)
        SaveFieldValues("name", txtName4)
        SaveFieldValues("name", txtName5)
        SaveFieldValues("token", txtToken1)
        SaveFieldValues("token", txtToken2)
        SaveFieldValues("token", txtToken3)
        SaveFieldValues("token", txtToken4)
        SaveFieldValues("token", txtToken5)

        ' The boxes are processed in a fixed order, and the first failure stops the rest. Registry
        ' and flag changes already made for earlier boxes remain in place.
        If DetermineCheckStateAndSetAction(chkPDF1, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkPDF2, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkPDF3, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkPDF4, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkPDF5, True) = False Then Exit Sub

        If DetermineCheckStateAndSetAction(chkCSV1, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkCSV2, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkCSV3, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkCSV4, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkCSV5, True) = False Then Exit Sub

        If DetermineCheckStateAndSetAction(chkSUPA1, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkSUPA2, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkSUPA3, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkSUPA4, True) = False Then Exit Sub
        If DetermineCheckStateAndSetAction(chkSUPA5, True) = False Then Exit Sub

        ' The CSV verb is shared, so it exists while at least one login has its CSV box ticked and
        ' is removed when none has.
        If chkCSV1.Checked = True Or chkCSV2.Checked = True Or chkCSV3.Checked = True Or chkCSV4.Checked = True Or chkCSV5.Checked = True Then
            ContextAddCSV()
        Else
            ContextRemoveCSV_NEW()
        End If

        ' Same rule for the shared SUPA verb.
        If chkSUPA1.Checked = True Or chkSUPA2.Checked = True Or chkSUPA3.Checked = True Or chkSUPA4.Checked = True Or chkSUPA5.Checked = True Then
            ContextAddSUPA()
        Else
            ContextRemoveSUPA_NEW()
        End If

        'Textbox txtCopyGarvetraStarXml
        Call MySaveSetting("settings", "copyPathGarvetraStarXml", txtCopyGarvetraStarXml.Text)

        'Betriebssystem Fibustarxml einrichten
        'Fibustarxml
        '    Signatur:    Fibustarxml
        '    Icon:        App-Icon
        '    Öffnen mit:  "...bin\...\...exe""

        ' Neu
        'Fibuxml
        '    Signatur:    Fibuxml
        '    Icon:        App-Icon
        '    Öffnen mit:  "...bin\...\...exe""

        Try
            'Fibustarxml
            My.Computer.Registry.ClassesRoot.CreateSubKey(".fibustarxml").SetValue("", "Fibustarxml", RegistryValueKind.String)
            ' ",2" selects the icon with index 2 inside the executable. The open command is the
            ' quoted exe path followed by "%l", the long path of the opened file.
            My.Computer.Registry.ClassesRoot.CreateSubKey(".fibustarxml\DefaultIcon").SetValue("", Application.ExecutablePath & ",2", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey("Fibustarxml\shell\open\command").SetValue("", """" & Application.ExecutablePath & """ ""%l""" & " ", RegistryValueKind.String)

            'Fibuxml
            My.Computer.Registry.ClassesRoot.CreateSubKey(".fibuxml").SetValue("", "Fibuxml", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(".fibuxml\DefaultIcon").SetValue("", Application.ExecutablePath & ",2", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey("Fibuxml\shell\open\command").SetValue("", """" & Application.ExecutablePath & """ ""%l""" & " ", RegistryValueKind.String)

            'Fibub4wxml
            My.Computer.Registry.ClassesRoot.CreateSubKey(".fibub4wxml").SetValue("", "Fibub4wxml", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(".fibub4wxml\DefaultIcon").SetValue("", Application.ExecutablePath & ",2", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey("Fibub4wxml\shell\open\command").SetValue("", """" & Application.ExecutablePath & """ ""%l""" & " ", RegistryValueKind.String)

            'B4wrundruf
            My.Computer.Registry.ClassesRoot.CreateSubKey(".b4wrundruf").SetValue("", "B4wrundruf", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(".b4wrundruf\DefaultIcon").SetValue("", Application.ExecutablePath & ",2", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey("B4wrundruf\shell\open\command").SetValue("", """" & Application.ExecutablePath & """ ""%l""" & " ", RegistryValueKind.String)
        Catch ex As Exception
            ' A failure while writing the file-type keys is shown, but the save continues with the
            ' account numbers and the banking settings.
            MessageBox.Show(ex.Message)
        End Try

        ' Line breaks go back to "|" so each login's list fits into one setting value. For
        ' example, "111", a line break, then "222" becomes "111|222".
        If KontonrTemp.ContainsKey("name1") Then Call MySaveSetting("kontonr", "name1", KontonrTemp("name1").Replace(vbNewLine, "|"))
        If KontonrTemp.ContainsKey("name2") Then Call MySaveSetting("kontonr", "name2", KontonrTemp("name2").Replace(vbNewLine, "|"))
        If KontonrTemp.ContainsKey("name3") Then Call MySaveSetting("kontonr", "name3", KontonrTemp("name3").Replace(vbNewLine, "|"))
        If KontonrTemp.ContainsKey("name4") Then Call MySaveSetting("kontonr", "name4", KontonrTemp("name4").Replace(vbNewLine, "|"))
        If KontonrTemp.ContainsKey("name5") Then Call MySaveSetting("kontonr", "name5", KontonrTemp("name5").Replace(vbNewLine, "|"))

        '''''''''''''''''''''''
        ' Banking4wZV
        '''''''''''''''''''''''
        Dim ms As New MySettings()
        ' Only the token and password are written here. Both path values were already assigned
        ' when chosen in btnChooseB4wEXE_Click and btnChooseB4wTresor_Click.
        ms.tokenTresor = txtBanking4wToken.Text
        ms.passwordTresor = txtBanking4wPassword.Text


        ' Reached only when no check stopped the save. Clearing the flag lets a pending close
        ' continue.
        SetAnyChangedStatus(False)

    End Sub

    ''' <summary>
    ''' One handler serves all five account-number buttons. The Tag of the clicked button identifies
    ''' the login.
    ''' </summary>
    Private Sub cmdKontonr1_Click(sender As Object, e As EventArgs) Handles cmdKontonr5.Click, cmdKontonr4.Click, cmdKontonr3.Click, cmdKontonr2.Click, cmdKontonr1.Click
        EingabeFormKontonr(CType(sender, System.Windows.Forms.Button))

    End Sub

    ''' <summary>
    ''' Opens the account-number window modally for one login. The call blocks until that window
    ''' closes.
    ''' </summary>
    Public Sub EingabeFormKontonr(sender As Button)
        Dim btnKontonr = CType(sender, Button)
        ' CurrentName is set before ShowDialog, so the dialog already knows the login (for example
        ' "name2") when it loads.
        frmKontonr.CurrentName = CStr(btnKontonr.Tag)
        frmKontonr.ShowDialog()
    End Sub

    Private Sub txtCopyGarvetraStarXml_TextChanged(sender As Object, e As EventArgs) Handles txtCopyGarvetraStarXml.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkSUPA4_CheckedChanged(sender As Object, e As EventArgs) Handles chkSUPA4.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkSUPA1_CheckedChanged(sender As Object, e As EventArgs) Handles chkSUPA1.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkSUPA2_CheckedChanged(sender As Object, e As EventArgs) Handles chkSUPA2.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkSUPA3_CheckedChanged(sender As Object, e As EventArgs) Handles chkSUPA3.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub chkSUPA5_CheckedChanged(sender As Object, e As EventArgs) Handles chkSUPA5.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub optBankingStarMoney_CheckedChanged(sender As Object, e As EventArgs) Handles optBankingStarMoney.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    ''' <summary>
    ''' Acts only when the button is checked after the mouse is released. frmSettings_Load also
    ''' calls it directly to apply the stored choice.
    ''' </summary>
    Private Sub optBankingStarMoney_MouseUp(sender As Object, e As MouseEventArgs) Handles optBankingStarMoney.MouseUp
        If optBankingStarMoney.Checked Then
            SetBankingSoftwareTo("starmoney")
        End If
    End Sub

    Private Sub optBankingB4w_CheckedChanged(sender As Object, e As EventArgs) Handles optBankingB4w.CheckedChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub optBankingB4w_MouseUp(sender As Object, e As MouseEventArgs) Handles optBankingB4w.MouseUp

        If optBankingB4w.Checked Then
            SetBankingSoftwareTo("banking4w")
        End If
    End Sub

    ''' <summary>
    ''' Stores the choice right away on a new MySettings instance, outside cmdSave_Click, then
    ''' enables the fields of the chosen option and disables the rest. "banking4w" enables the
    ''' token, password, path and lblb4w fields. "starmoney" enables only the copy-folder field. Any
    ''' other value disables both groups.
    ''' </summary>
    Public Sub SetBankingSoftwareTo(software As String)
        Dim ms As New MySettings
        Dim SelectionStarMoney As Boolean = False
        Dim SelectionB4w As Boolean = False

        'Setzen und aktivieren des Inputfelds
        If software = "starmoney" Then
            SelectionStarMoney = True
            SelectionB4w = False
        ElseIf software = "banking4w" Then
            SelectionStarMoney = False
            SelectionB4w = True
        End If

        ' The value passes through unchanged, so an unknown string is stored as it is, even though
        ' it disables every field below.
        ms.bankingSoftware = software

        lblBanking4WExe.Enabled = SelectionB4w
        lblBanking4wTresor.Enabled = SelectionB4w
        txtBanking4wToken.Enabled = SelectionB4w
        txtBanking4wPassword.Enabled = SelectionB4w
        lblb4w1.Enabled = SelectionB4w
        lblb4w2.Enabled = SelectionB4w
        lblb4w3.Enabled = SelectionB4w
        lblb4w4.Enabled = SelectionB4w
        lblb4w5.Enabled = SelectionB4w

        lblGarvetraXmlFolder.Enabled = SelectionStarMoney
        txtCopyGarvetraStarXml.Enabled = SelectionStarMoney
    End Sub
    Private Sub txtBanking4wToken_TextChanged(sender As Object, e As EventArgs) Handles txtBanking4wToken.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    Private Sub txtBanking4wPassword_TextChanged(sender As Object, e As EventArgs) Handles txtBanking4wPassword.TextChanged
        SetAnyChangedStatus(True)
    End Sub

    ''' <summary>
    ''' The chosen program path goes straight into MySettings and the label. It does not wait for
    ''' cmdSave_Click, and AnyChanged is not touched.
    ''' </summary>
    Private Sub btnChooseB4wEXE_Click(sender As Object, e As EventArgs) Handles btnChooseB4wEXE.Click

        Dim ms As New MySettings()

        'Show search dialog for ".exe"
        openFileExe.CheckFileExists = True
        openFileExe.CheckPathExists = True
        openFileExe.Filter = "Banking ZV EXE-Datei|*.exe"
        ' Clearing FileName stops the previous choice from being offered again. The same dialog
        ' also serves btnChooseB4wTresor_Click.
        openFileExe.FileName = ""
        openFileExe.Multiselect = False
        openFileExe.Title = "Banking ZV Programmdatei angeben"

        If openFileExe.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ms.pathBanking4W = openFileExe.FileName

            'label lblBanking4WExe
            lblBanking4WExe.Text = ms.pathBanking4W
        End If
    End Sub

    ''' <summary>
    ''' Reuses openFileExe, so every property, including Filter and Title, is set again to replace
    ''' what the program-file dialog left behind. The chosen path is stored immediately, like the
    ''' program path.
    ''' </summary>
    Private Sub btnChooseB4wTresor_Click(sender As Object, e As EventArgs) Handles btnChooseB4wTresor.Click
        Dim ms As New MySettings()

        'Show search dialog for ".sub"
        openFileExe.CheckFileExists = True
        openFileExe.CheckPathExists = True
        openFileExe.Filter = "Banking ZV Datentresor-Datei|*.sub"
        openFileExe.FileName = ""
        openFileExe.Multiselect = False
        openFileExe.Title = "Banking ZV Datentresor-Datei angeben"

        If openFileExe.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ms.pathBanking4WTresor = openFileExe.FileName

            'label lblBanking4wTresor
            lblBanking4wTresor.Text = ms.pathBanking4WTresor
        End If
    End Sub

End Class
