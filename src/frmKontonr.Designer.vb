<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKontonr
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKontonrName = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtKontonr1 = New System.Windows.Forms.TextBox()
        Me.txtKontonr4 = New System.Windows.Forms.TextBox()
        Me.txtKontonr7 = New System.Windows.Forms.TextBox()
        Me.txtKontonr2 = New System.Windows.Forms.TextBox()
        Me.txtKontonr3 = New System.Windows.Forms.TextBox()
        Me.txtKontonr5 = New System.Windows.Forms.TextBox()
        Me.txtKontonr6 = New System.Windows.Forms.TextBox()
        Me.txtKontonr8 = New System.Windows.Forms.TextBox()
        Me.txtKontonr9 = New System.Windows.Forms.TextBox()
        Me.txtKontonr10 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Kontonummern für "
        '
        'lblKontonrName
        '
        Me.lblKontonrName.AutoSize = True
        Me.lblKontonrName.Location = New System.Drawing.Point(131, 9)
        Me.lblKontonrName.Name = "lblKontonrName"
        Me.lblKontonrName.Size = New System.Drawing.Size(41, 15)
        Me.lblKontonrName.TabIndex = 1
        Me.lblKontonrName.Text = "Label2"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(370, 344)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 346)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Je Zeile eine Kontonr.!"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(289, 344)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtKontonr1
        '
        Me.txtKontonr1.Location = New System.Drawing.Point(15, 32)
        Me.txtKontonr1.Name = "txtKontonr1"
        Me.txtKontonr1.Size = New System.Drawing.Size(430, 23)
        Me.txtKontonr1.TabIndex = 6
        '
        'txtKontonr4
        '
        Me.txtKontonr4.Location = New System.Drawing.Point(15, 119)
        Me.txtKontonr4.Name = "txtKontonr4"
        Me.txtKontonr4.Size = New System.Drawing.Size(430, 23)
        Me.txtKontonr4.TabIndex = 7
        '
        'txtKontonr7
        '
        Me.txtKontonr7.Location = New System.Drawing.Point(12, 206)
        Me.txtKontonr7.Name = "txtKontonr7"
        Me.txtKontonr7.Size = New System.Drawing.Size(433, 23)
        Me.txtKontonr7.TabIndex = 8
        '
        'txtKontonr2
        '
        Me.txtKontonr2.Location = New System.Drawing.Point(15, 61)
        Me.txtKontonr2.Name = "txtKontonr2"
        Me.txtKontonr2.Size = New System.Drawing.Size(430, 23)
        Me.txtKontonr2.TabIndex = 9
        '
        'txtKontonr3
        '
        Me.txtKontonr3.Location = New System.Drawing.Point(15, 90)
        Me.txtKontonr3.Name = "txtKontonr3"
        Me.txtKontonr3.Size = New System.Drawing.Size(430, 23)
        Me.txtKontonr3.TabIndex = 10
        '
        'txtKontonr5
        '
        Me.txtKontonr5.Location = New System.Drawing.Point(12, 148)
        Me.txtKontonr5.Name = "txtKontonr5"
        Me.txtKontonr5.Size = New System.Drawing.Size(433, 23)
        Me.txtKontonr5.TabIndex = 11
        '
        'txtKontonr6
        '
        Me.txtKontonr6.Location = New System.Drawing.Point(12, 177)
        Me.txtKontonr6.Name = "txtKontonr6"
        Me.txtKontonr6.Size = New System.Drawing.Size(433, 23)
        Me.txtKontonr6.TabIndex = 12
        '
        'txtKontonr8
        '
        Me.txtKontonr8.Location = New System.Drawing.Point(12, 235)
        Me.txtKontonr8.Name = "txtKontonr8"
        Me.txtKontonr8.Size = New System.Drawing.Size(433, 23)
        Me.txtKontonr8.TabIndex = 13
        '
        'txtKontonr9
        '
        Me.txtKontonr9.Location = New System.Drawing.Point(12, 264)
        Me.txtKontonr9.Name = "txtKontonr9"
        Me.txtKontonr9.Size = New System.Drawing.Size(433, 23)
        Me.txtKontonr9.TabIndex = 14
        '
        'txtKontonr10
        '
        Me.txtKontonr10.Location = New System.Drawing.Point(12, 293)
        Me.txtKontonr10.Name = "txtKontonr10"
        Me.txtKontonr10.Size = New System.Drawing.Size(433, 23)
        Me.txtKontonr10.TabIndex = 15
        '
        'frmKontonr
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(459, 380)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtKontonr10)
        Me.Controls.Add(Me.txtKontonr9)
        Me.Controls.Add(Me.txtKontonr8)
        Me.Controls.Add(Me.txtKontonr6)
        Me.Controls.Add(Me.txtKontonr5)
        Me.Controls.Add(Me.txtKontonr3)
        Me.Controls.Add(Me.txtKontonr2)
        Me.Controls.Add(Me.txtKontonr7)
        Me.Controls.Add(Me.txtKontonr4)
        Me.Controls.Add(Me.txtKontonr1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblKontonrName)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmKontonr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kontonummern für die Zuordnung der CSV-Dateien"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lblKontonrName As Label
    Friend WithEvents cmdCancel As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdOK As Button
    Friend WithEvents txtKontonr1 As TextBox
    Friend WithEvents txtKontonr4 As TextBox
    Friend WithEvents txtKontonr7 As TextBox
    Friend WithEvents txtKontonr2 As TextBox
    Friend WithEvents txtKontonr3 As TextBox
    Friend WithEvents txtKontonr5 As TextBox
    Friend WithEvents txtKontonr6 As TextBox
    Friend WithEvents txtKontonr8 As TextBox
    Friend WithEvents txtKontonr9 As TextBox
    Friend WithEvents txtKontonr10 As TextBox
End Class
