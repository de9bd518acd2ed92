''' <summary>
''' On load, sets the window title to the shared AppName value.
''' </summary>
Public Class frmAutomatik

    Private Sub frmAutomatik_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = AppName
    End Sub
End Class
