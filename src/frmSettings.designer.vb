<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.txtName5 = New System.Windows.Forms.TextBox()
        Me.txtToken5 = New System.Windows.Forms.TextBox()
        Me.txtName4 = New System.Windows.Forms.TextBox()
        Me.txtToken4 = New System.Windows.Forms.TextBox()
        Me.txtName3 = New System.Windows.Forms.TextBox()
        Me.txtToken3 = New System.Windows.Forms.TextBox()
        Me.txtName2 = New System.Windows.Forms.TextBox()
        Me.txtToken2 = New System.Windows.Forms.TextBox()
        Me.txtName1 = New System.Windows.Forms.TextBox()
        Me.txtToken1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRegButtons = New System.Windows.Forms.Label()
        Me.chkCSV1 = New System.Windows.Forms.CheckBox()
        Me.chkPDF1 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkPDF2 = New System.Windows.Forms.CheckBox()
        Me.chkCSV2 = New System.Windows.Forms.CheckBox()
        Me.chkPDF3 = New System.Windows.Forms.CheckBox()
        Me.chkCSV3 = New System.Windows.Forms.CheckBox()
        Me.chkPDF4 = New System.Windows.Forms.CheckBox()
        Me.chkCSV4 = New System.Windows.Forms.CheckBox()
        Me.chkPDF5 = New System.Windows.Forms.CheckBox()
        Me.chkCSV5 = New System.Windows.Forms.CheckBox()
        Me.cmdAbout = New System.Windows.Forms.Button()
        Me.timerSaved = New System.Windows.Forms.Timer(Me.components)
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdKontonr1 = New System.Windows.Forms.Button()
        Me.cmdKontonr2 = New System.Windows.Forms.Button()
        Me.cmdKontonr3 = New System.Windows.Forms.Button()
        Me.cmdKontonr4 = New System.Windows.Forms.Button()
        Me.cmdKontonr5 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblGarvetraXmlFolder = New System.Windows.Forms.Label()
        Me.txtCopyGarvetraStarXml = New System.Windows.Forms.TextBox()
        Me.chkSUPA1 = New System.Windows.Forms.CheckBox()
        Me.chkSUPA2 = New System.Windows.Forms.CheckBox()
        Me.chkSUPA3 = New System.Windows.Forms.CheckBox()
        Me.chkSUPA4 = New System.Windows.Forms.CheckBox()
        Me.chkSUPA5 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnChooseB4wTresor = New System.Windows.Forms.Button()
        Me.btnChooseB4wEXE = New System.Windows.Forms.Button()
        Me.lblb4w5 = New System.Windows.Forms.Label()
        Me.txtBanking4wPassword = New System.Windows.Forms.TextBox()
        Me.lblb4w4 = New System.Windows.Forms.Label()
        Me.lblBanking4WExe = New System.Windows.Forms.Label()
        Me.lblBanking4wTresor = New System.Windows.Forms.Label()
        Me.txtBanking4wToken = New System.Windows.Forms.TextBox()
        Me.lblb4w3 = New System.Windows.Forms.Label()
        Me.lblb4w2 = New System.Windows.Forms.Label()
        Me.lblb4w1 = New System.Windows.Forms.Label()
        Me.optBankingB4w = New System.Windows.Forms.RadioButton()
        Me.optBankingStarMoney = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.openFileExe = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName5
        '
        Me.txtName5.Location = New System.Drawing.Point(15, 211)
        Me.txtName5.Name = "txtName5"
        Me.txtName5.Size = New System.Drawing.Size(96, 23)
        Me.txtName5.TabIndex = 20
        Me.txtName5.Tag = "name5"
        '
        'txtToken5
        '
        Me.txtToken5.Location = New System.Drawing.Point(133, 211)
        Me.txtToken5.Name = "txtToken5"
        Me.txtToken5.Size = New System.Drawing.Size(223, 23)
        Me.txtToken5.TabIndex = 21
        Me.txtToken5.Tag = "name5"
        '
        'txtName4
        '
        Me.txtName4.Location = New System.Drawing.Point(15, 178)
        Me.txtName4.Name = "txtName4"
        Me.txtName4.Size = New System.Drawing.Size(96, 23)
        Me.txtName4.TabIndex = 15
        Me.txtName4.Tag = "name4"
        '
        'txtToken4
        '
        Me.txtToken4.Location = New System.Drawing.Point(133, 178)
        Me.txtToken4.Name = "txtToken4"
        Me.txtToken4.Size = New System.Drawing.Size(223, 23)
        Me.txtToken4.TabIndex = 16
        Me.txtToken4.Tag = "name4"
        '
        'txtName3
        '
        Me.txtName3.Location = New System.Drawing.Point(15, 144)
        Me.txtName3.Name = "txtName3"
        Me.txtName3.Size = New System.Drawing.Size(96, 23)
        Me.txtName3.TabIndex = 10
        Me.txtName3.Tag = "name3"
        '
        'txtToken3
        '
        Me.txtToken3.Location = New System.Drawing.Point(133, 144)
        Me.txtToken3.Name = "txtToken3"
        Me.txtToken3.Size = New System.Drawing.Size(223, 23)
        Me.txtToken3.TabIndex = 11
        Me.txtToken3.Tag = "name3"
        '
        'txtName2
        '
        Me.txtName2.Location = New System.Drawing.Point(15, 111)
        Me.txtName2.Name = "txtName2"
        Me.txtName2.Size = New System.Drawing.Size(96, 23)
        Me.txtName2.TabIndex = 5
        Me.txtName2.Tag = "name2"
        '
        'txtToken2
        '
        Me.txtToken2.Location = New System.Drawing.Point(133, 111)
        Me.txtToken2.Name = "txtToken2"
        Me.txtToken2.Size = New System.Drawing.Size(223, 23)
        Me.txtToken2.TabIndex = 6
        Me.txtToken2.Tag = "name2"
        '
        'txtName1
        '
        Me.txtName1.Location = New System.Drawing.Point(15, 77)
        Me.txtName1.Name = "txtName1"
        Me.txtName1.Size = New System.Drawing.Size(96, 23)
        Me.txtName1.TabIndex = 0
        Me.txtName1.Tag = "name1"
        '
        'txtToken1
        '
        Me.txtToken1.Location = New System.Drawing.Point(133, 77)
        Me.txtToken1.Name = "txtToken1"
        Me.txtToken1.Size = New System.Drawing.Size(223, 23)
        Me.txtToken1.TabIndex = 1
        Me.txtToken1.Tag = "name1"
        Me.txtToken1.Text = "<LOGIN-TOKEN>"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(130, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 15)
        Me.Label2.TabIndex = 133
        Me.Label2.Text = "Token von GARVETRA-LIVE (KEIN Passwort)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 31)
        Me.Label1.TabIndex = 131
        Me.Label1.Text = "Kennzeichnung im Kontextmenü"
        '
        'lblRegButtons
        '
        Me.lblRegButtons.AutoSize = True
        Me.lblRegButtons.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegButtons.Location = New System.Drawing.Point(12, 16)
        Me.lblRegButtons.Name = "lblRegButtons"
        Me.lblRegButtons.Size = New System.Drawing.Size(154, 15)
        Me.lblRegButtons.TabIndex = 129
        Me.lblRegButtons.Text = "Einträge im Kontextmenü:"
        '
        'chkCSV1
        '
        Me.chkCSV1.AutoSize = True
        Me.chkCSV1.Location = New System.Drawing.Point(550, 79)
        Me.chkCSV1.Name = "chkCSV1"
        Me.chkCSV1.Size = New System.Drawing.Size(50, 19)
        Me.chkCSV1.TabIndex = 4
        Me.chkCSV1.Tag = "name1"
        Me.chkCSV1.Text = ".CSV"
        Me.chkCSV1.UseVisualStyleBackColor = True
        '
        'chkPDF1
        '
        Me.chkPDF1.AutoSize = True
        Me.chkPDF1.Location = New System.Drawing.Point(487, 79)
        Me.chkPDF1.Name = "chkPDF1"
        Me.chkPDF1.Size = New System.Drawing.Size(50, 19)
        Me.chkPDF1.TabIndex = 3
        Me.chkPDF1.Tag = "name1"
        Me.chkPDF1.Text = ".PDF"
        Me.chkPDF1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(484, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(165, 15)
        Me.Label6.TabIndex = 155
        Me.Label6.Text = "Dateiendungen de-/aktivieren"
        '
        'chkPDF2
        '
        Me.chkPDF2.AutoSize = True
        Me.chkPDF2.Location = New System.Drawing.Point(487, 113)
        Me.chkPDF2.Name = "chkPDF2"
        Me.chkPDF2.Size = New System.Drawing.Size(50, 19)
        Me.chkPDF2.TabIndex = 8
        Me.chkPDF2.Tag = "name2"
        Me.chkPDF2.Text = ".PDF"
        Me.chkPDF2.UseVisualStyleBackColor = True
        '
        'chkCSV2
        '
        Me.chkCSV2.AutoSize = True
        Me.chkCSV2.Location = New System.Drawing.Point(550, 113)
        Me.chkCSV2.Name = "chkCSV2"
        Me.chkCSV2.Size = New System.Drawing.Size(50, 19)
        Me.chkCSV2.TabIndex = 9
        Me.chkCSV2.Tag = "name2"
        Me.chkCSV2.Text = ".CSV"
        Me.chkCSV2.UseVisualStyleBackColor = True
        '
        'chkPDF3
        '
        Me.chkPDF3.AutoSize = True
        Me.chkPDF3.Location = New System.Drawing.Point(487, 146)
        Me.chkPDF3.Name = "chkPDF3"
        Me.chkPDF3.Size = New System.Drawing.Size(50, 19)
        Me.chkPDF3.TabIndex = 13
        Me.chkPDF3.Tag = "name3"
        Me.chkPDF3.Text = ".PDF"
        Me.chkPDF3.UseVisualStyleBackColor = True
        '
        'chkCSV3
        '
        Me.chkCSV3.AutoSize = True
        Me.chkCSV3.Location = New System.Drawing.Point(550, 146)
        Me.chkCSV3.Name = "chkCSV3"
        Me.chkCSV3.Size = New System.Drawing.Size(50, 19)
        Me.chkCSV3.TabIndex = 14
        Me.chkCSV3.Tag = "name3"
        Me.chkCSV3.Text = ".CSV"
        Me.chkCSV3.UseVisualStyleBackColor = True
        '
        'chkPDF4
        '
        Me.chkPDF4.AutoSize = True
        Me.chkPDF4.Location = New System.Drawing.Point(487, 180)
        Me.chkPDF4.Name = "chkPDF4"
        Me.chkPDF4.Size = New System.Drawing.Size(50, 19)
        Me.chkPDF4.TabIndex = 18
        Me.chkPDF4.Tag = "name4"
        Me.chkPDF4.Text = ".PDF"
        Me.chkPDF4.UseVisualStyleBackColor = True
        '
        'chkCSV4
        '
        Me.chkCSV4.AutoSize = True
        Me.chkCSV4.Location = New System.Drawing.Point(550, 180)
        Me.chkCSV4.Name = "chkCSV4"
        Me.chkCSV4.Size = New System.Drawing.Size(50, 19)
        Me.chkCSV4.TabIndex = 19
        Me.chkCSV4.Tag = "name4"
        Me.chkCSV4.Text = ".CSV"
        Me.chkCSV4.UseVisualStyleBackColor = True
        '
        'chkPDF5
        '
        Me.chkPDF5.AutoSize = True
        Me.chkPDF5.Location = New System.Drawing.Point(487, 213)
        Me.chkPDF5.Name = "chkPDF5"
        Me.chkPDF5.Size = New System.Drawing.Size(50, 19)
        Me.chkPDF5.TabIndex = 23
        Me.chkPDF5.Tag = "name5"
        Me.chkPDF5.Text = ".PDF"
        Me.chkPDF5.UseVisualStyleBackColor = True
        '
        'chkCSV5
        '
        Me.chkCSV5.AutoSize = True
        Me.chkCSV5.Location = New System.Drawing.Point(550, 213)
        Me.chkCSV5.Name = "chkCSV5"
        Me.chkCSV5.Size = New System.Drawing.Size(50, 19)
        Me.chkCSV5.TabIndex = 24
        Me.chkCSV5.Tag = "name5"
        Me.chkCSV5.Text = ".CSV"
        Me.chkCSV5.UseVisualStyleBackColor = True
        '
        'cmdAbout
        '
        Me.cmdAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAbout.Location = New System.Drawing.Point(15, 517)
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.Size = New System.Drawing.Size(75, 27)
        Me.cmdAbout.TabIndex = 168
        Me.cmdAbout.Text = "Info"
        Me.cmdAbout.UseVisualStyleBackColor = True
        '
        'timerSaved
        '
        Me.timerSaved.Interval = 300
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Location = New System.Drawing.Point(519, 517)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 27)
        Me.cmdSave.TabIndex = 169
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.Location = New System.Drawing.Point(600, 517)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 27)
        Me.cmdExit.TabIndex = 170
        Me.cmdExit.Text = "Beenden"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdKontonr1
        '
        Me.cmdKontonr1.Location = New System.Drawing.Point(380, 76)
        Me.cmdKontonr1.Name = "cmdKontonr1"
        Me.cmdKontonr1.Size = New System.Drawing.Size(80, 23)
        Me.cmdKontonr1.TabIndex = 171
        Me.cmdKontonr1.Tag = "name1"
        Me.cmdKontonr1.Text = "Konto-Nr."
        Me.cmdKontonr1.UseVisualStyleBackColor = True
        '
        'cmdKontonr2
        '
        Me.cmdKontonr2.Location = New System.Drawing.Point(380, 110)
        Me.cmdKontonr2.Name = "cmdKontonr2"
        Me.cmdKontonr2.Size = New System.Drawing.Size(80, 23)
        Me.cmdKontonr2.TabIndex = 172
        Me.cmdKontonr2.Tag = "name2"
        Me.cmdKontonr2.Text = "Konto-Nr."
        Me.cmdKontonr2.UseVisualStyleBackColor = True
        '
        'cmdKontonr3
        '
        Me.cmdKontonr3.Location = New System.Drawing.Point(380, 144)
        Me.cmdKontonr3.Name = "cmdKontonr3"
        Me.cmdKontonr3.Size = New System.Drawing.Size(80, 23)
        Me.cmdKontonr3.TabIndex = 173
        Me.cmdKontonr3.Tag = "name3"
        Me.cmdKontonr3.Text = "Konto-Nr."
        Me.cmdKontonr3.UseVisualStyleBackColor = True
        '
        'cmdKontonr4
        '
        Me.cmdKontonr4.Location = New System.Drawing.Point(380, 178)
        Me.cmdKontonr4.Name = "cmdKontonr4"
        Me.cmdKontonr4.Size = New System.Drawing.Size(80, 23)
        Me.cmdKontonr4.TabIndex = 174
        Me.cmdKontonr4.Tag = "name4"
        Me.cmdKontonr4.Text = "Konto-Nr."
        Me.cmdKontonr4.UseVisualStyleBackColor = True
        '
        'cmdKontonr5
        '
        Me.cmdKontonr5.Location = New System.Drawing.Point(380, 211)
        Me.cmdKontonr5.Name = "cmdKontonr5"
        Me.cmdKontonr5.Size = New System.Drawing.Size(80, 23)
        Me.cmdKontonr5.TabIndex = 175
        Me.cmdKontonr5.Tag = "name5"
        Me.cmdKontonr5.Text = "Konto-Nr."
        Me.cmdKontonr5.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(377, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 30)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Kontonummern für Bankdaten"
        '
        'lblGarvetraXmlFolder
        '
        Me.lblGarvetraXmlFolder.AutoSize = True
        Me.lblGarvetraXmlFolder.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGarvetraXmlFolder.Location = New System.Drawing.Point(21, 52)
        Me.lblGarvetraXmlFolder.Name = "lblGarvetraXmlFolder"
        Me.lblGarvetraXmlFolder.Size = New System.Drawing.Size(431, 15)
        Me.lblGarvetraXmlFolder.TabIndex = 178
        Me.lblGarvetraXmlFolder.Text = "Ordner in den die StarMoney-Überweisungen (.fibuxml-Dateien) kopiert werden:"
        '
        'txtCopyGarvetraStarXml
        '
        Me.txtCopyGarvetraStarXml.Location = New System.Drawing.Point(24, 70)
        Me.txtCopyGarvetraStarXml.Name = "txtCopyGarvetraStarXml"
        Me.txtCopyGarvetraStarXml.Size = New System.Drawing.Size(634, 23)
        Me.txtCopyGarvetraStarXml.TabIndex = 177
        '
        'chkSUPA1
        '
        Me.chkSUPA1.AutoSize = True
        Me.chkSUPA1.Location = New System.Drawing.Point(613, 79)
        Me.chkSUPA1.Name = "chkSUPA1"
        Me.chkSUPA1.Size = New System.Drawing.Size(57, 19)
        Me.chkSUPA1.TabIndex = 179
        Me.chkSUPA1.Tag = "name1"
        Me.chkSUPA1.Text = ".SUPA"
        Me.chkSUPA1.UseVisualStyleBackColor = True
        '
        'chkSUPA2
        '
        Me.chkSUPA2.AutoSize = True
        Me.chkSUPA2.Location = New System.Drawing.Point(613, 113)
        Me.chkSUPA2.Name = "chkSUPA2"
        Me.chkSUPA2.Size = New System.Drawing.Size(57, 19)
        Me.chkSUPA2.TabIndex = 180
        Me.chkSUPA2.Tag = "name2"
        Me.chkSUPA2.Text = ".SUPA"
        Me.chkSUPA2.UseVisualStyleBackColor = True
        '
        'chkSUPA3
        '
        Me.chkSUPA3.AutoSize = True
        Me.chkSUPA3.Location = New System.Drawing.Point(613, 146)
        Me.chkSUPA3.Name = "chkSUPA3"
        Me.chkSUPA3.Size = New System.Drawing.Size(57, 19)
        Me.chkSUPA3.TabIndex = 181
        Me.chkSUPA3.Tag = "name3"
        Me.chkSUPA3.Text = ".SUPA"
        Me.chkSUPA3.UseVisualStyleBackColor = True
        '
        'chkSUPA4
        '
        Me.chkSUPA4.AutoSize = True
        Me.chkSUPA4.Location = New System.Drawing.Point(613, 180)
        Me.chkSUPA4.Name = "chkSUPA4"
        Me.chkSUPA4.Size = New System.Drawing.Size(57, 19)
        Me.chkSUPA4.TabIndex = 182
        Me.chkSUPA4.Tag = "name4"
        Me.chkSUPA4.Text = ".SUPA"
        Me.chkSUPA4.UseVisualStyleBackColor = True
        '
        'chkSUPA5
        '
        Me.chkSUPA5.AutoSize = True
        Me.chkSUPA5.Location = New System.Drawing.Point(613, 213)
        Me.chkSUPA5.Name = "chkSUPA5"
        Me.chkSUPA5.Size = New System.Drawing.Size(57, 19)
        Me.chkSUPA5.TabIndex = 183
        Me.chkSUPA5.Tag = "name5"
        Me.chkSUPA5.Text = ".SUPA"
        Me.chkSUPA5.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnChooseB4wTresor)
        Me.Panel1.Controls.Add(Me.btnChooseB4wEXE)
        Me.Panel1.Controls.Add(Me.lblb4w5)
        Me.Panel1.Controls.Add(Me.txtBanking4wPassword)
        Me.Panel1.Controls.Add(Me.lblb4w4)
        Me.Panel1.Controls.Add(Me.lblBanking4WExe)
        Me.Panel1.Controls.Add(Me.lblBanking4wTresor)
        Me.Panel1.Controls.Add(Me.txtBanking4wToken)
        Me.Panel1.Controls.Add(Me.lblb4w3)
        Me.Panel1.Controls.Add(Me.lblb4w2)
        Me.Panel1.Controls.Add(Me.lblb4w1)
        Me.Panel1.Controls.Add(Me.optBankingB4w)
        Me.Panel1.Controls.Add(Me.optBankingStarMoney)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.lblGarvetraXmlFolder)
        Me.Panel1.Controls.Add(Me.txtCopyGarvetraStarXml)
        Me.Panel1.Location = New System.Drawing.Point(15, 261)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(684, 248)
        Me.Panel1.TabIndex = 184
        '
        'btnChooseB4wTresor
        '
        Me.btnChooseB4wTresor.Location = New System.Drawing.Point(583, 144)
        Me.btnChooseB4wTresor.Name = "btnChooseB4wTresor"
        Me.btnChooseB4wTresor.Size = New System.Drawing.Size(75, 23)
        Me.btnChooseB4wTresor.TabIndex = 189
        Me.btnChooseB4wTresor.Text = "Wählen..."
        Me.btnChooseB4wTresor.UseVisualStyleBackColor = True
        '
        'btnChooseB4wEXE
        '
        Me.btnChooseB4wEXE.Location = New System.Drawing.Point(583, 117)
        Me.btnChooseB4wEXE.Name = "btnChooseB4wEXE"
        Me.btnChooseB4wEXE.Size = New System.Drawing.Size(75, 23)
        Me.btnChooseB4wEXE.TabIndex = 188
        Me.btnChooseB4wEXE.Text = "Wählen..."
        Me.btnChooseB4wEXE.UseVisualStyleBackColor = True
        '
        'lblb4w5
        '
        Me.lblb4w5.AutoSize = True
        Me.lblb4w5.Location = New System.Drawing.Point(365, 204)
        Me.lblb4w5.Name = "lblb4w5"
        Me.lblb4w5.Size = New System.Drawing.Size(61, 15)
        Me.lblb4w5.TabIndex = 187
        Me.lblb4w5.Text = "(Optional)"
        '
        'txtBanking4wPassword
        '
        Me.txtBanking4wPassword.Location = New System.Drawing.Point(147, 201)
        Me.txtBanking4wPassword.Name = "txtBanking4wPassword"
        Me.txtBanking4wPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtBanking4wPassword.Size = New System.Drawing.Size(210, 23)
        Me.txtBanking4wPassword.TabIndex = 186
        '
        'lblb4w4
        '
        Me.lblb4w4.AutoSize = True
        Me.lblb4w4.Location = New System.Drawing.Point(20, 204)
        Me.lblb4w4.Name = "lblb4w4"
        Me.lblb4w4.Size = New System.Drawing.Size(120, 15)
        Me.lblb4w4.TabIndex = 185
        Me.lblb4w4.Text = "Datentresor-Passwort"
        '
        'lblBanking4WExe
        '
        Me.lblBanking4WExe.Location = New System.Drawing.Point(145, 121)
        Me.lblBanking4WExe.Name = "lblBanking4WExe"
        Me.lblBanking4WExe.Size = New System.Drawing.Size(434, 15)
        Me.lblBanking4WExe.TabIndex = 184
        Me.lblBanking4WExe.Text = "- NICHT ANGEBEN -"
        '
        'lblBanking4wTresor
        '
        Me.lblBanking4wTresor.Location = New System.Drawing.Point(145, 148)
        Me.lblBanking4wTresor.Name = "lblBanking4wTresor"
        Me.lblBanking4wTresor.Size = New System.Drawing.Size(432, 21)
        Me.lblBanking4wTresor.TabIndex = 183
        Me.lblBanking4wTresor.Text = "- NICHT ANGEBEN -"
        '
        'txtBanking4wToken
        '
        Me.txtBanking4wToken.Location = New System.Drawing.Point(148, 172)
        Me.txtBanking4wToken.Name = "txtBanking4wToken"
        Me.txtBanking4wToken.Size = New System.Drawing.Size(511, 23)
        Me.txtBanking4wToken.TabIndex = 182
        '
        'lblb4w3
        '
        Me.lblb4w3.AutoSize = True
        Me.lblb4w3.Location = New System.Drawing.Point(21, 175)
        Me.lblb4w3.Name = "lblb4w3"
        Me.lblb4w3.Size = New System.Drawing.Size(104, 15)
        Me.lblb4w3.TabIndex = 181
        Me.lblb4w3.Text = "Datentresor-Token"
        '
        'lblb4w2
        '
        Me.lblb4w2.AutoSize = True
        Me.lblb4w2.Location = New System.Drawing.Point(21, 148)
        Me.lblb4w2.Name = "lblb4w2"
        Me.lblb4w2.Size = New System.Drawing.Size(100, 15)
        Me.lblb4w2.TabIndex = 180
        Me.lblb4w2.Text = "Datentresor-Datei"
        '
        'lblb4w1
        '
        Me.lblb4w1.AutoSize = True
        Me.lblb4w1.Location = New System.Drawing.Point(21, 121)
        Me.lblb4w1.Name = "lblb4w1"
        Me.lblb4w1.Size = New System.Drawing.Size(90, 15)
        Me.lblb4w1.TabIndex = 179
        Me.lblb4w1.Text = "Programmdatei"
        '
        'optBankingB4w
        '
        Me.optBankingB4w.AutoSize = True
        Me.optBankingB4w.Checked = True
        Me.optBankingB4w.Location = New System.Drawing.Point(3, 99)
        Me.optBankingB4w.Name = "optBankingB4w"
        Me.optBankingB4w.Size = New System.Drawing.Size(82, 19)
        Me.optBankingB4w.TabIndex = 2
        Me.optBankingB4w.TabStop = True
        Me.optBankingB4w.Text = "BankingZV"
        Me.optBankingB4w.UseVisualStyleBackColor = True
        '
        'optBankingStarMoney
        '
        Me.optBankingStarMoney.AutoSize = True
        Me.optBankingStarMoney.Location = New System.Drawing.Point(6, 30)
        Me.optBankingStarMoney.Name = "optBankingStarMoney"
        Me.optBankingStarMoney.Size = New System.Drawing.Size(82, 19)
        Me.optBankingStarMoney.TabIndex = 1
        Me.optBankingStarMoney.Text = "StarMoney"
        Me.optBankingStarMoney.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(184, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Verwendete Banking-Software:"
        '
        'openFileExe
        '
        Me.openFileExe.FileName = "OpenFileDialog1"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 556)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkSUPA5)
        Me.Controls.Add(Me.chkSUPA4)
        Me.Controls.Add(Me.chkSUPA3)
        Me.Controls.Add(Me.chkSUPA2)
        Me.Controls.Add(Me.chkSUPA1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdKontonr5)
        Me.Controls.Add(Me.cmdKontonr4)
        Me.Controls.Add(Me.cmdKontonr3)
        Me.Controls.Add(Me.cmdKontonr2)
        Me.Controls.Add(Me.cmdKontonr1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdAbout)
        Me.Controls.Add(Me.chkPDF5)
        Me.Controls.Add(Me.chkCSV5)
        Me.Controls.Add(Me.chkPDF4)
        Me.Controls.Add(Me.chkCSV4)
        Me.Controls.Add(Me.chkPDF3)
        Me.Controls.Add(Me.chkCSV3)
        Me.Controls.Add(Me.chkPDF2)
        Me.Controls.Add(Me.chkCSV2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chkPDF1)
        Me.Controls.Add(Me.chkCSV1)
        Me.Controls.Add(Me.txtName5)
        Me.Controls.Add(Me.txtToken5)
        Me.Controls.Add(Me.txtName4)
        Me.Controls.Add(Me.txtToken4)
        Me.Controls.Add(Me.txtName3)
        Me.Controls.Add(Me.txtToken3)
        Me.Controls.Add(Me.txtName2)
        Me.Controls.Add(Me.txtToken2)
        Me.Controls.Add(Me.txtName1)
        Me.Controls.Add(Me.txtToken1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRegButtons)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Konfiguration"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtName5 As System.Windows.Forms.TextBox
    Friend WithEvents txtToken5 As System.Windows.Forms.TextBox
    Friend WithEvents txtName4 As System.Windows.Forms.TextBox
    Friend WithEvents txtToken4 As System.Windows.Forms.TextBox
    Friend WithEvents txtName3 As System.Windows.Forms.TextBox
    Friend WithEvents txtToken3 As System.Windows.Forms.TextBox
    Friend WithEvents txtName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtToken2 As System.Windows.Forms.TextBox
    Friend WithEvents txtName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtToken1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRegButtons As System.Windows.Forms.Label
    Friend WithEvents chkCSV1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDF1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkPDF2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSV2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDF3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSV3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDF4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSV4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDF5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSV5 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAbout As System.Windows.Forms.Button
    Friend WithEvents timerSaved As System.Windows.Forms.Timer
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdKontonr1 As System.Windows.Forms.Button
    Friend WithEvents cmdKontonr2 As System.Windows.Forms.Button
    Friend WithEvents cmdKontonr3 As System.Windows.Forms.Button
    Friend WithEvents cmdKontonr4 As System.Windows.Forms.Button
    Friend WithEvents cmdKontonr5 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblGarvetraXmlFolder As System.Windows.Forms.Label
    Friend WithEvents txtCopyGarvetraStarXml As System.Windows.Forms.TextBox
    Friend WithEvents chkSUPA1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSUPA2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSUPA3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSUPA4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSUPA5 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optBankingB4w As System.Windows.Forms.RadioButton
    Friend WithEvents optBankingStarMoney As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblBanking4WExe As System.Windows.Forms.Label
    Friend WithEvents lblBanking4wTresor As System.Windows.Forms.Label
    Friend WithEvents txtBanking4wToken As System.Windows.Forms.TextBox
    Friend WithEvents lblb4w3 As System.Windows.Forms.Label
    Friend WithEvents lblb4w2 As System.Windows.Forms.Label
    Friend WithEvents lblb4w1 As System.Windows.Forms.Label
    Friend WithEvents lblb4w5 As System.Windows.Forms.Label
    Friend WithEvents txtBanking4wPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblb4w4 As System.Windows.Forms.Label
    Friend WithEvents btnChooseB4wTresor As System.Windows.Forms.Button
    Friend WithEvents btnChooseB4wEXE As System.Windows.Forms.Button
    Friend WithEvents openFileExe As System.Windows.Forms.OpenFileDialog
End Class
