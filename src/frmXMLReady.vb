''' <summary>
''' Notice dialog titled with AppName that closes when OK is clicked.
''' </summary>
Public Class frmXMLReady

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmXMLReady_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = AppName
    End Sub
End Class
