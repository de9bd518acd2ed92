<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutomatik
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
        Me.lblInfotext = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblInfotext
        '
        Me.lblInfotext.Location = New System.Drawing.Point(12, 20)
        Me.lblInfotext.Name = "lblInfotext"
        Me.lblInfotext.Size = New System.Drawing.Size(360, 40)
        Me.lblInfotext.TabIndex = 0
        Me.lblInfotext.Text = "Die Kontodaten werden abgerufen und an GARVETRA-LIVE übertragen..."
        '
        'frmAutomatik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 81)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInfotext)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAutomatik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAutomatik"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblInfotext As System.Windows.Forms.Label
End Class
