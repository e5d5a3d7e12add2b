''' <summary>
''' Browse fills txtFile from a file dialog; Lock hands CryptFile the password, that path, path plus
''' .vbex and the delete box; Unlock opens frmUnlock modally.
''' </summary>
Public Class frmMain
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        If ofdFile.ShowDialog() = DialogResult.OK Then txtFile.Text = ofdFile.FileName
    End Sub

    Private Sub btnLock_Click(sender As Object, e As EventArgs) Handles btnLock.Click
        CryptFile(txtPassword.Text, txtFile.Text, txtFile.Text & ".vbex", True, chkDelete.Checked)
    End Sub

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        frmUnlock.ShowDialog()
    End Sub
End Class
