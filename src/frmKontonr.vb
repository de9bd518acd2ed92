' Edits up to ten account-number lines for one entry of frmSettings.KontonrTemp, picked by
' CurrentName. On load the stored text is split into lines and spread over the ten text boxes. On
' OK each box is normalized and the non-empty boxes are joined back with CRLF. The result replaces
' the stored entry, and frmSettings is marked as changed. CurrentName must be set before the form
' loads, because it is both the dictionary key and the source of the label.
Imports System.Text.RegularExpressions

Public Class frmKontonr
    ''' <summary>
    ''' Key into frmSettings.KontonrTemp; for example "name3" is shown as "Zugang 3". OK and Cancel
    ''' reset it to "".
    ''' </summary>
    Public CurrentName As String = ""

    Private Sub frmKontonr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblKontonrName.Text = CurrentName.Replace("name", "Zugang ")
        txtKontonr1.Text = ""
        txtKontonr2.Text = ""
        txtKontonr3.Text = ""
        txtKontonr4.Text = ""
        txtKontonr5.Text = ""
        txtKontonr6.Text = ""
        txtKontonr7.Text = ""
        txtKontonr8.Text = ""
        txtKontonr9.Text = ""
        txtKontonr10.Text = ""
        ' With no stored entry, all ten boxes stay empty.
        If (frmSettings.KontonrTemp.ContainsKey(CurrentName)) Then
            Dim Tmp = frmSettings.KontonrTemp.Item(CurrentName)
            Dim TmpListe As String()
            ' Splitting on CR and LF separately and dropping empty entries turns "A\r\nB" into
            ' {"A","B"}, so blank lines vanish.
            TmpListe = Tmp.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Each Try swallows the index error when fewer than ten lines exist; a list of three
            ' fills boxes 1 to 3 only. Lines beyond the tenth are not shown.
            Try
                txtKontonr1.Text = TmpListe(0)
            Catch ex As Exception
            End Try
            Try
                txtKontonr2.Text = TmpListe(1)
            Catch ex As Exception
            End Try
            Try
                txtKontonr3.Text = TmpListe(2)
            Catch ex As Exception
            End Try
            Try
                txtKontonr4.Text = TmpListe(3)
            Catch ex As Exception
            End Try
            Try
                txtKontonr5.Text = TmpListe(4)
            Catch ex As Exception
            End Try
            Try
                txtKontonr6.Text = TmpListe(5)
            Catch ex As Exception
            End Try
            Try
                txtKontonr7.Text = TmpListe(6)
            Catch ex As Exception
            End Try
            Try
                txtKontonr8.Text = TmpListe(7)
            Catch ex As Exception
            End Try
            Try
                txtKontonr9.Text = TmpListe(8)
            Catch ex As Exception
            End Try
            Try
                txtKontonr10.Text = TmpListe(9)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Letters are upper-cased first, then spaces, dashes and other characters are removed:
        ' "12-34 ab" becomes "1234AB".
        Dim regex As Regex = New Regex("[^0-9A-Z]")
        txtKontonr1.Text = regex.Replace(txtKontonr1.Text.ToUpper(), String.Empty)
        txtKontonr2.Text = regex.Replace(txtKontonr2.Text.ToUpper(), String.Empty)
        txtKontonr3.Text = regex.Replace(txtKontonr3.Text.ToUpper(), String.Empty)
        txtKontonr4.Text = regex.Replace(txtKontonr4.Text.ToUpper(), String.Empty)
        txtKontonr5.Text = regex.Replace(txtKontonr5.Text.ToUpper(), String.Empty)
        txtKontonr6.Text = regex.Replace(txtKontonr6.Text.ToUpper(), String.Empty)
        txtKontonr7.Text = regex.Replace(txtKontonr7.Text.ToUpper(), String.Empty)
        txtKontonr8.Text = regex.Replace(txtKontonr8.Text.ToUpper(), String.Empty)
        txtKontonr9.Text = regex.Replace(txtKontonr9.Text.ToUpper(), String.Empty)
        txtKontonr10.Text = regex.Replace(txtKontonr10.Text.ToUpper(), String.Empty)
        ' Empty boxes are skipped, so the lines close up. If box 1 is blank and box 2 holds "X",
        ' the stored text is "X", and on reload "X" appears in box 1.
        Dim Tmp As String = ""
        If txtKontonr1.Text <> "" Then Tmp = Tmp + txtKontonr1.Text + vbCrLf
        If txtKontonr2.Text <> "" Then Tmp = Tmp + txtKontonr2.Text + vbCrLf
        If txtKontonr3.Text <> "" Then Tmp = Tmp + txtKontonr3.Text + vbCrLf
        If txtKontonr4.Text <> "" Then Tmp = Tmp + txtKontonr4.Text + vbCrLf
        If txtKontonr5.Text <> "" Then Tmp = Tmp + txtKontonr5.Text + vbCrLf
        If txtKontonr6.Text <> "" Then Tmp = Tmp + txtKontonr6.Text + vbCrLf
        If txtKontonr7.Text <> "" Then Tmp = Tmp + txtKontonr7.Text + vbCrLf
        If txtKontonr8.Text <> "" Then Tmp = Tmp + txtKontonr8.Text + vbCrLf
        If txtKontonr9.Text <> "" Then Tmp = Tmp + txtKontonr9.Text + vbCrLf
        If txtKontonr10.Text <> "" Then Tmp = Tmp + txtKontonr10.Text + vbCrLf
        ' Removing the old entry first keeps Add from meeting a key that is already present.
        frmSettings.KontonrTemp.Remove(CurrentName)
        ' Trailing CR and LF characters are trimmed, so "A\r\nB\r\n" is stored as "A\r\nB", which
        ' matches the split in Load.
        frmSettings.KontonrTemp.Add(CurrentName, Tmp.TrimEnd(ControlChars.Cr, ControlChars.Cr, ControlChars.Lf))
        frmSettings.SetAnyChangedStatus(True)
        CurrentName = ""
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Nothing is written back to KontonrTemp here, and the changed status is left as it was.
        CurrentName = ""
    End Sub

    Private Sub txtKontonr1_TextChanged(sender As Object, e As EventArgs) Handles txtKontonr1.TextChanged

    End Sub

    Private Sub txtKontonr1_Validated(sender As Object, e As EventArgs) Handles txtKontonr1.Validated

    End Sub

    Private Sub txtKontonr2_TextChanged(sender As Object, e As EventArgs) Handles txtKontonr2.TextChanged

    End Sub
End Class
