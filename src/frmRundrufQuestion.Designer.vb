<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRundrufQuestion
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
        btnOhneRundruf = New Button()
        btnMitRundruf = New Button()
        Label2 = New Label()
        btnCancel = New Button()
        SuspendLayout()
        ' 
        ' btnOhneRundruf
        ' 
        btnOhneRundruf.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnOhneRundruf.DialogResult = DialogResult.Yes
        btnOhneRundruf.Font = New Font("Segoe UI", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnOhneRundruf.Location = New Point(12, 58)
        btnOhneRundruf.Name = "btnOhneRundruf"
        btnOhneRundruf.Size = New Size(190, 74)
        btnOhneRundruf.TabIndex = 0
        btnOhneRundruf.Text = "OHNE" & vbCrLf & "Rundruf"
        btnOhneRundruf.UseVisualStyleBackColor = True
        ' 
        ' btnMitRundruf
        ' 
        btnMitRundruf.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnMitRundruf.DialogResult = DialogResult.No
        btnMitRundruf.Font = New Font("Segoe UI", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnMitRundruf.Location = New Point(210, 58)
        btnMitRundruf.Name = "btnMitRundruf"
        btnMitRundruf.Size = New Size(190, 74)
        btnMitRundruf.TabIndex = 1
        btnMitRundruf.Text = "MIT" & vbCrLf & "Rundruf"
        btnMitRundruf.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.Location = New Point(12, 9)
        Label2.Name = "Label2"
        Label2.Size = New Size(378, 42)
        Label2.TabIndex = 3
        Label2.Text = "Wenn Sie die Kontoumsätze heute bereits in Banking ZV abgerufen haben können Sie, um Zeit zu sparen, den Rundruf überspringen."
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(325, 156)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(75, 23)
        btnCancel.TabIndex = 4
        btnCancel.Text = "Abbrechen"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' frmRundrufQuestion
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = SystemColors.Control
        ClientSize = New Size(412, 191)
        ControlBox = False
        Controls.Add(btnCancel)
        Controls.Add(Label2)
        Controls.Add(btnMitRundruf)
        Controls.Add(btnOhneRundruf)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmRundrufQuestion"
        StartPosition = FormStartPosition.CenterScreen
        Text = "APPNAME"
        ResumeLayout(False)

    End Sub

    Friend WithEvents btnOhneRundruf As Button
    Friend WithEvents btnMitRundruf As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents btnCancel As Button
End Class
