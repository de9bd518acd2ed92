''' <summary>
''' Dialog titled with modMain.AppName when it loads; each of its three button handlers only closes
''' the form, and none sets any other state here.
''' </summary>
Public Class frmRundrufQuestion

    Private Sub frmRundrufQuestion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set in Load, after designer initialisation, so this caption replaces any title given at
        ' design time.
        Me.Text = modMain.AppName
    End Sub
    Private Sub btnOhneRundruf_Click(sender As Object, e As EventArgs) Handles btnOhneRundruf.Click
        Close()
    End Sub

    Private Sub btnMitRundruf_Click(sender As Object, e As EventArgs) Handles btnMitRundruf.Click
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
