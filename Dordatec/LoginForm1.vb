Imports OleDb

''' <summary>
''' The start-up login, shown when system.mdb holds an account: the user name and password are
''' checked as MD5 against SS_Account. Success enables the main form; Cancel ends the program.
''' </summary>
Public Class LoginForm1
    Inherits AccountDialog

    Public Sub New()
        Text = "Login"
        StartPosition = FormStartPosition.CenterScreen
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
