Public Class frmUnlock
    Public clears As Integer

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        CryptFile(txtPassword.Text, frmMain.txtFile.Text, IO.Path.ChangeExtension(frmMain.txtFile.Text, Nothing), False, frmMain.chkDelete.Checked)
        If clears = 1 Then
            txtPassword.Clear()
        Else
            Close()
        End If
    End Sub
End Class
