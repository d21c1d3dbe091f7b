Imports System.Net
Imports System.Reflection
Imports Dordatec

''' <summary>
''' The start: the licence check (refused by the vendor stand-in server run in-process), the
''' login form behind it, and the language chosen in config.xml.
''' </summary>
Public Class StartupTests

    ''' <summary>
    ''' Initialised once for the class, so every test here talks to the same local server port.
    ''' </summary>
    Private Shared ReadOnly ServerPort As Integer = Ui.StartVendorServer()

    Private Shared Function LicenceCheck(ByVal answer As DialogResult) As Boolean
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        ' The default proxy sends requests to the local server. It is restored in Finally even if
        ' the run throws, so other tests keep the earlier proxy.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & ServerPort)
        ' The queued answer settles the first question CheckReg asks: Yes leads to activation and
        ' No to login, as the two tests show.
        Ui.MessageAnswers.Enqueue(answer)
        ' passed stays True if the run never reaches CheckReg.
        Dim passed As Boolean = True
        Try
            Ui.Run(Sub(mf) passed = mf.CheckReg())
        Finally
            WebRequest.DefaultWebProxy = proxy
        End Try
        Return passed
    End Function

    <Fact>
    Public Sub ActivationIsRefusedWithTheServerMessage()
        Ui.Fresh()
        Ui.WhenShown(Of Activation)(Sub(f)
                                        f.licensekeyip.Text = "ABCDE-FGHIJ-KLMNO-PQRST"
                                        ' The form closes once it is enabled again after the
                                        ' refused request, which ends the activation dialog.
                                        AddHandler f.EnabledChanged, Sub() If f.Enabled Then f.Close()
                                        f.Button1.PerformClick()
                                    End Sub)
        Assert.False(LicenceCheck(DialogResult.Yes))
        ' Two messages are shown, and the second carries the server's refusal text.
        Assert.Equal(2, Ui.Messages.Count)
        Assert.Contains("refuses every activation", Ui.Messages(1))
    End Sub

    <Fact>
    Public Sub TrialLoginIsRefusedWithTheServerMessage()
        Ui.Fresh()
        Ui.WhenShown(Of LoginAPI)(Sub(f)
                                      f.UsernameTextBox.Text = "trial"
                                      f.PasswordTextBox.Text = "pw"
                                      f.OK.PerformClick()
                                  End Sub)
        Assert.False(LicenceCheck(DialogResult.No))
        Assert.Contains("refuses every login", Ui.Messages.Last())
        ' A refused login leaves no info.ini in the startup folder.
        Assert.False(File.Exists(Path.Combine(Ui.Startup, "info.ini")))
    End Sub

    ''' <summary>An account as Setting stores it: both fields MD5 hex.</summary>
    Private Shared Sub SetAccount(ByVal mf As MainForm, ByVal un As String, ByVal psw As String)
        ' Adds the row to template/system.mdb through the Jet provider, hashed with MD5Encode in
        ' the same way the login check compares them.
        Using con As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Ui.Startup, "template/system.mdb"))
            con.Open()
            Dim cmd As New OleDb.OleDbCommand("insert into [SS_Account] (un,psw)values(?,?)", con)
            cmd.Parameters.AddWithValue("@un", mf.MD5Encode(un))
            cmd.Parameters.AddWithValue("@psw", mf.MD5Encode(psw))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LoginFormRefusesAWrongPasswordAndEnablesTheMainFormOnTheRightOne()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   SetAccount(mf, "admin", "secret")
                   ' The form starts disabled so the test can see the right password enable it; a
                   ' wrong one shows Login1 and leaves the login form open.
                   mf.Enabled = False
                   mf.CheckPsw()
                   Dim login As LoginForm1 = Dordatec.My.MyProject.Forms.LoginForm1
                   Assert.True(login.Visible)
                   login.UsernameTextBox.Text = "admin"
                   login.PasswordTextBox.Text = "wrong"
                   login.OK.PerformClick()
                   Assert.False(mf.Enabled)
                   Assert.True(login.Visible)
                   login.PasswordTextBox.Text = "secret"
                   login.OK.PerformClick()
                   Assert.True(mf.Enabled)
                   Assert.False(login.Visible)
               End Sub)
        Assert.Equal({Dordatec.My.Resources.Login1}, Ui.Messages)
    End Sub

    ''' <summary>What the program runs at start: the Startup event, then GetLanguage.</summary>
    Friend Shared Function StartLanguage(ByVal mf As MainForm) As MainForm.Language
        Dim app As Object = Dordatec.My.MyProject.Application
        ' OnStartup is protected, so reflection calls it on the application object with no
        ' command-line arguments.
        GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod("OnStartup", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(app, {New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New String() {}))})
        mf.GetLanguage()
        Return mf.UILanguage
    End Function

    <Fact>
    Public Sub ALanguageWithoutItsOwnTextsStartsInEnglish()
        Ui.Fresh()
        Dim lang As MainForm.Language
        Ui.Run(Sub(mf)
                   ' fr-FR becomes the current UI culture, but with no texts of its own the
                   ' language falls back to ENG.
                   mf.EditSetting("language", "fr-FR")
                   lang = StartLanguage(mf)
                   Assert.Equal("fr-FR", Globalization.CultureInfo.CurrentUICulture.Name)
               End Sub)
        Assert.Equal(MainForm.Language.ENG, lang)
    End Sub
End Class
