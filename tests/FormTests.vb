' The forms' tests stay in one class: Mono's Windows Forms is not made for several threads at once.
Public Class FormTests
    ''' <summary>
    ''' Three thousand bytes of test content that each lock and unlock is checked against.
    ''' </summary>
    Private ReadOnly plain(2999) As Byte
    Private ReadOnly original As String = Path.GetTempFileName()
    ''' <summary>
    ''' Default instances, the same ones frmUnlock reads through frmMain, so text set here reaches
    ''' the code under test.
    ''' </summary>
    Private ReadOnly main As frmMain = ValvoBex.My.MyProject.Forms.frmMain
    Private ReadOnly dialog As frmUnlock = ValvoBex.My.MyProject.Forms.frmUnlock

    Public Sub New()
        ' Seed 1 makes the content the same on every run.
        Call New Random(1).NextBytes(plain)
        File.WriteAllBytes(original, plain)
        main.Show()
        main.txtFile.Text = original
        main.txtPassword.Text = "secret"
    End Sub

    ' Clicks the button, closing each message box it opens; returns how many there were.
    Private Function Click(btn As Button) As Integer
        Dim boxes = 0
        ' MsgBox runs a modal loop that still fires this timer, so every 100 ms open boxes are
        ' counted and closed until the click returns.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                       boxes += 1
                                       f.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            btn.PerformClick()
        Finally
            ' Stopped in Finally so a leftover timer can't close boxes during a later test.
            timer.Stop()
        End Try
        Return boxes
    End Function

    ' Unlocks the file through the frmUnlock dialog; returns how many message boxes it opened.
    Private Function Unlock(file As String, password As String) As Integer
        main.txtFile.Text = file
        ' Show rather than ShowDialog, so the dialog is visible without blocking and the click
        ' below returns.
        dialog.Show()
        dialog.txtPassword.Text = password
        Return Click(dialog.btnUnlock)
    End Function

    <Fact>
    Public Sub LockKeepsTheOriginal()
        main.chkDelete.Checked = False
        Assert.Equal(1, Click(main.btnLock))
        Assert.NotEqual(plain, File.ReadAllBytes(original & ".vbex"))
        Assert.Equal(plain, File.ReadAllBytes(original))
    End Sub

    <Fact>
    Public Sub LockDeletesTheOriginal()
        main.chkDelete.Checked = True
        Assert.Equal(1, Click(main.btnLock))
        Assert.True(File.Exists(original & ".vbex"))
        Assert.False(File.Exists(original))
    End Sub

    <Fact>
    Public Sub UnlockGivesBackTheOriginalAndDeletesTheLockedFile()
        main.chkDelete.Checked = True
        ' Deletion is on, so after locking only the .vbex file exists.
        Click(main.btnLock)
        Assert.Equal(1, Unlock(original & ".vbex", "secret"))
        Assert.Equal(plain, File.ReadAllBytes(original))
        Assert.False(File.Exists(original & ".vbex"))
        ' Hidden means the dialog took its Close branch, not the clears = 1 branch.
        Assert.False(dialog.Visible)
    End Sub

    <Fact>
    Public Sub WrongPasswordLeavesNoOutputAndAsksAgain()
        main.chkDelete.Checked = True
        Click(main.btnLock)
        Assert.Equal(1, Unlock(original & ".vbex", "wrong"))
        Assert.False(File.Exists(original))
        Assert.True(File.Exists(original & ".vbex"))
        ' An empty box shows the clears = 1 branch ran, keeping the dialog open for another try.
        Assert.Equal("", dialog.txtPassword.Text)
        Assert.True(dialog.Visible)
        ' Closed here so the shared dialog doesn't stay open into later tests.
        dialog.Close()
    End Sub

    <Fact>
    Public Sub LockThatFailsSaysSoAndKeepsTheOriginal()
        main.chkDelete.Checked = True
        main.txtFile.Text = original & ".missing"
        Assert.Equal(1, Click(main.btnLock))
        ' A full disk: the locked file leads to /dev/full, and the file outgrows FileStream's buffer.
        main.txtFile.Text = original
        File.WriteAllBytes(original, New Byte(9999) {})
        Process.Start("ln", "-s /dev/full " & original & ".vbex").WaitForExit()
        Assert.Equal(1, Click(main.btnLock))
        ' Although deletion is on, the failed lock leaves all 10000 bytes.
        Assert.Equal(10000, File.ReadAllBytes(original).Length)
        Assert.False(File.Exists(original & ".vbex"))
    End Sub

    <Fact>
    Public Sub UnlockRefusesAFileThatIsNotLocked()
        ' Without its extension the temp path doesn't end in .vbex, so frmUnlock should refuse it.
        Dim notes = Path.ChangeExtension(original, Nothing)
        File.WriteAllBytes(notes, plain)
        Assert.Equal(1, Unlock(notes, "secret"))
        Assert.Equal(plain, File.ReadAllBytes(notes))
    End Sub
End Class
