''' <summary>
''' The trial login: asks for the trial account and writes it to info.ini (user, then password, one
''' a line), which CheckRegONLINE reads and posts to the licence server.
''' </summary>
Public Class LoginAPI
    Inherits AccountDialog

    Public Sub New()
        Text = "Trial login"
        Cancel.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If UsernameTextBox.Text = "" Then
            UsernameTextBox.Focus()
            Exit Sub
        End If
        System.IO.File.WriteAllText(Application.StartupPath & "/info.ini", UsernameTextBox.Text & vbCrLf & PasswordTextBox.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
