<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnlock
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnUnlock = New System.Windows.Forms.Button()
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(12, 12)
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(200, 20)
        '
        'btnUnlock
        '
        Me.btnUnlock.Location = New System.Drawing.Point(218, 10)
        Me.btnUnlock.Text = "Unlock"
        '
        'frmUnlock
        '
        Me.AcceptButton = Me.btnUnlock
        Me.ClientSize = New System.Drawing.Size(305, 45)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtPassword, Me.btnUnlock})
        Me.Text = "ValvoBex"
    End Sub

    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
End Class
