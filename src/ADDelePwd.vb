''' <summary>
''' Asks for the password that allows a receipt to be cancelled. sAuthPwd becomes True only when
''' the typed password equals sAcctPwd, the adsetup.delepwd read when the form loaded.
''' </summary>
Public Class ADDelePwd
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPassword As TextBox
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdCancel As Button

    Public Sub New()
        txtPassword = New TextBox With {.Location = New Point(12, 12), .Width = 260, .UseSystemPasswordChar = True}
        cmdOk = New Button With {.Text = "OK", .Location = New Point(116, 44)}
        cmdCancel = New Button With {.Text = "Cancel", .Location = New Point(197, 44), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {txtPassword, cmdOk, cmdCancel})
        AcceptButton = cmdOk
        CancelButton = cmdCancel
        ClientSize = New Size(284, 80)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        Text = "Password"
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        DLLModule.sAuthPwd = Len(sAcctPwd) > 0 And txtPassword.Text = sAcctPwd
        Close()
    End Sub
End Class
