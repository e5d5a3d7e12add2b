''' <summary>
''' Refuses a frmMain path not ending in .vbex, in any case, with a warning and closes; otherwise
''' CryptFile writes to the path without it (a.txt.vbex gives a.txt), then the password is cleared
''' if clears is 1, else the dialog closes.
''' </summary>
Public Class frmUnlock
    Public clears As Integer

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        If LCase(IO.Path.GetExtension(frmMain.txtFile.Text)) <> ".vbex" Then
            MsgBox("Please choose a .vbex file", MsgBoxStyle.Critical, "ValvoBex")
            Close()
            Exit Sub
        End If
        CryptFile(txtPassword.Text, frmMain.txtFile.Text, IO.Path.ChangeExtension(frmMain.txtFile.Text, Nothing), False, frmMain.chkDelete.Checked)
        If clears = 1 Then
            txtPassword.Clear()
        Else
            Close()
        End If
    End Sub
End Class
