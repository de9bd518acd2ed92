Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Info " & My.Application.Info.Title
        lblInfotext.Text = My.Application.Info.ProductName & vbNewLine & "Version " & My.Application.Info.Version.ToString & vbNewLine & My.Application.Info.Copyright
    End Sub
End Class
