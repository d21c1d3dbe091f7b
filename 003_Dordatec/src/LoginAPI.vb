''' <summary>
''' The trial login: asks for the trial account and writes it to info.ini (user, then password, one
''' a line), which CheckRegONLINE reads and posts to the licence server.
''' </summary>
Public Class LoginAPI
    Inherits System.Windows.Forms.Form

    Friend WithEvents UsernameTextBox As New TextBox
    Friend WithEvents PasswordTextBox As New TextBox With {.UseSystemPasswordChar = True}
    Friend WithEvents OK As New Button With {.Text = "OK"}
    Friend WithEvents Cancel As New Button With {.Text = "Cancel", .DialogResult = Windows.Forms.DialogResult.Cancel}

    Public Sub New()
        Dim unLabel As New Label With {.Text = "User name", .AutoSize = True}
        Dim pswLabel As New Label With {.Text = "Password", .AutoSize = True}
        unLabel.Location = New Point(12, 15)
        UsernameTextBox.SetBounds(100, 12, 180, 22)
        pswLabel.Location = New Point(12, 47)
        PasswordTextBox.SetBounds(100, 44, 180, 22)
        OK.SetBounds(124, 80, 75, 26)
        Cancel.SetBounds(205, 80, 75, 26)
        Controls.AddRange(New Control() {unLabel, UsernameTextBox, pswLabel, PasswordTextBox, OK, Cancel})
        AcceptButton = OK
        CancelButton = Cancel
        Text = "Trial login"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(294, 118)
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
