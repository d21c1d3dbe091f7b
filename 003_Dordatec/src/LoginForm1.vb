Imports OleDb

''' <summary>
''' The start-up login, shown when system.mdb holds an account: the user name and password are
''' checked as MD5 against SS_Account. Success enables the main form; Cancel ends the program.
''' </summary>
Public Class LoginForm1
    Inherits System.Windows.Forms.Form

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
        Text = "Login"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(294, 118)
    End Sub

    ''' <summary>True when the name and password match the account in system.mdb.</summary>
    Public Function CheckAccount(ByVal un As String, ByVal psw As String) As Boolean
        Using conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "/template/system.mdb;Jet OLEDB:Database Password=<db-password>;")
            conn.Open()
            Using cmd As New OleDbCommand("select * from [SS_Account] where un=? and psw=?", conn)
                cmd.Parameters.AddWithValue("@un", MainForm.MD5Encode(un))
                cmd.Parameters.AddWithValue("@psw", MainForm.MD5Encode(psw))
                Using reader As OleDbDataReader = cmd.ExecuteReader()
                    Return reader.Read()
                End Using
            End Using
        End Using
    End Function

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If CheckAccount(UsernameTextBox.Text, PasswordTextBox.Text) Then
            MainForm.Enabled = True
            Me.Close()
        Else
            PasswordTextBox.Text = ""
            MsgBox(My.Resources.Login1, MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Application.Exit()
    End Sub
End Class
