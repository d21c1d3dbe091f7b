''' <summary>
''' A dialog asking for a user name and a password, laid out for LoginForm1 and LoginAPI.
''' </summary>
Public Class AccountDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a fixed-size login dialog in code, with the password box masked and OK and Cancel
    ''' wired to Enter and Escape through AcceptButton and CancelButton.
    ''' </summary>
    Friend WithEvents UsernameTextBox As New TextBox
    Friend WithEvents PasswordTextBox As New TextBox With {.UseSystemPasswordChar = True}
    Friend WithEvents OK As New Button With {.Text = "OK"}
    Friend WithEvents Cancel As New Button With {.Text = "Cancel"}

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
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ' The client size is set last and leaves room below the button row, which ends at 106 (80
        ' + 26) inside the 118-pixel height.
        ClientSize = New Size(294, 118)
    End Sub
End Class
