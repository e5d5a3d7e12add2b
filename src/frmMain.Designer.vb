<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.chkDelete = New System.Windows.Forms.CheckBox()
        Me.btnLock = New System.Windows.Forms.Button()
        Me.btnUnlock = New System.Windows.Forms.Button()
        Me.ofdFile = New System.Windows.Forms.OpenFileDialog()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "File:"
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(80, 12)
        Me.txtFile.Size = New System.Drawing.Size(260, 20)
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(346, 10)
        Me.btnBrowse.Text = "Browse..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(80, 38)
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(260, 20)
        '
        'chkDelete
        '
        Me.chkDelete.AutoSize = True
        Me.chkDelete.Location = New System.Drawing.Point(80, 64)
        Me.chkDelete.Text = "Delete the original file"
        '
        'btnLock
        '
        Me.btnLock.Location = New System.Drawing.Point(80, 90)
        Me.btnLock.Text = "Lock"
        '
        'btnUnlock
        '
        Me.btnUnlock.Location = New System.Drawing.Point(161, 90)
        Me.btnUnlock.Text = "Unlock"
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(433, 125)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtFile, Me.btnBrowse, Me.Label2, Me.txtPassword, Me.chkDelete, Me.btnLock, Me.btnUnlock})
        Me.Text = "ValvoBex"
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents btnLock As System.Windows.Forms.Button
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
    Friend WithEvents ofdFile As System.Windows.Forms.OpenFileDialog
End Class
