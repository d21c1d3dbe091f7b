Imports Dordatec

''' <summary>The jobs of the settings, help and log menus and the paper encryption, behind the licence.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' Reloads config.xml on each call, so a value is read as saved to disk; a missing setting
    ''' throws on InnerText.
    ''' </summary>
    Private Shared Function Config(ByVal name As String) As String
        Dim doc As New Xml.XmlDocument
        doc.Load(Path.Combine(Ui.Startup, "config.xml"))
        Return doc.SelectSingleNode("//setting/" & name).InnerText
    End Function

    <Fact>
    Public Sub PasswordSetIsCheckedAtLoginThenRemoved()
        Ui.Fresh()
        ' Counts the Setting windows. The first sets the admin password, and the second gives it
        ' as the old one and removes it.
        Dim shown As Integer = 0
        Ui.WhenShown(Of Setting)(Sub(f)
                                     shown += 1
                                     f.TabControl1.SelectedTab = f.TabPage3
                                     f.un.Text = "admin"
                                     If shown = 1 Then
                                         f.psw.Text = "secret"
                                         f.psw2.Text = "secret"
                                         ' The click is queued with BeginInvoke, so it runs once
                                         ' the form is showing rather than inside this handler.
                                         f.BeginInvoke(New Action(AddressOf f.Button2.PerformClick))
                                     Else
                                         f.opsw.Text = "secret"
                                         f.BeginInvoke(New Action(AddressOf f.Button1.PerformClick))
                                     End If
                                 End Sub)
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   Dim login As New LoginForm1
                   mf.GolbalSettingToolStripMenuItem.PerformClick()
                   ' CheckAccount is asked right after each settings visit: a wrong password
                   ' fails, the set one passes, and once it is removed it fails too.
                   Assert.False(login.CheckAccount("admin", "wrong"))
                   Assert.True(login.CheckAccount("admin", "secret"))
                   mf.GolbalSettingToolStripMenuItem.PerformClick()
                   Assert.False(login.CheckAccount("admin", "secret"))
               End Sub)
        ' Setting2 and Setting5 are the only messages, one per settings visit.
        Assert.Equal({Dordatec.My.Resources.Setting2, Dordatec.My.Resources.Setting5}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedToConfigAndReadAtTheNextStart()
        Ui.Fresh()
        Ui.WhenShown(Of Setting)(Sub(f)
                                     ' Slider 200 and thread count 25 are saved as bwcriticalvalue
                                     ' and cachenumber. The second run checks that they are read
                                     ' into BWCriticalValue and MaxTempImgAllow at start.
                                     f.bwcriticalvalueslider.Value = 200
                                     f.numberofthreadip.Value = 25
                                     ' Apply and Close are queued together, so the values are
                                     ' saved before the window goes.
                                     f.BeginInvoke(Sub()
                                                       f.applybt.PerformClick()
                                                       f.Close()
                                                   End Sub)
                                 End Sub)
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   mf.ToolStripButton8.PerformClick()
               End Sub)
        Assert.Equal("200", Config("bwcriticalvalue"))
        Assert.Equal("25", Config("cachenumber"))
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   Assert.Equal(200, mf.BWCriticalValue)
                   Assert.Equal(25, mf.MaxTempImgAllow)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutBoxNamesTheLicensee()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   ' The licensee shown is the text of reg_user at the time the about box opens.
                   mf.reg_user.Text = "Example School"
                   mf.aboutToolStripMenuItem.PerformClick()
                   Assert.Contains("licensed to Example School", Dordatec.My.MyProject.Forms.AboutSSOMR.TextBoxDescription.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub LanguageMenuTakesEffectAtTheNextStart()
        Ui.Fresh()
        Dim lang As MainForm.Language
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   ' The menu writes zh-CN to config.xml, and the language is checked in a second
                   ' run through the start sequence.
                   mf.chsToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal("zh-CN", Config("language"))
        Ui.Run(Sub(mf) lang = StartupTests.StartLanguage(mf))
        Assert.Equal(MainForm.Language.CHS, lang)
    End Sub

    <Fact>
    Public Sub IndexingLogIsSavedAndCleared()
        Ui.Fresh()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' Each form shown is confirmed through its AcceptButton, so the save goes ahead without
        ' input.
        Ui.WhenShown(Of Form)(Sub(f) f.AcceptButton.PerformClick())
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   mf.indexinglog.Text = "copied img_1_p1.jpg"
                   mf.sfd1.InitialDirectory = folder
                   ' The log is saved as log.txt in folder before it is cleared, so the file keeps
                   ' the text that the box loses.
                   mf.savelog_bt.PerformClick()
                   mf.clearlog_bt.PerformClick()
                   Assert.Equal("", mf.indexinglog.Text)
               End Sub)
        Assert.Contains("copied img_1_p1.jpg", File.ReadAllText(Path.Combine(folder, "log.txt")))
    End Sub

    <Fact>
    Public Sub PaperIsEncryptedAndDecryptedOnlyWithItsPassword()
        Ui.Fresh()
        ' The paper is the folder of the path WritePaper returns. Encryption replaces it with
        ' paper.enc, and decryption brings back the folder with its data.mdb.
        Dim paper As String = Path.GetDirectoryName(WritePaper())
        Dim shown As Integer = 0
        Dim refusal As String = ""
        Ui.WhenShown(Of CryperDialog)(Sub(f)
                                          shown += 1
                                          ' okbt.Tag holds the refusal text shown for a wrong
                                          ' password, and it must be the one message of the run.
                                          refusal = f.okbt.Tag
                                          If shown = 1 Then
                                              f.psw1.Text = "s3cret"
                                              f.psw2.Text = "s3cret"
                                              f.BeginInvoke(New Action(AddressOf f.okbt.PerformClick))
                                          Else
                                              ' The second window tries a wrong password and then
                                              ' the right one, in one queued step.
                                              f.BeginInvoke(Sub()
                                                                f.decpsw.Text = "wrong"
                                                                f.okbt.PerformClick()
                                                                f.decpsw.Text = "s3cret"
                                                                f.okbt.PerformClick()
                                                            End Sub)
                                          End If
                                      End Sub)
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   SelectPaper(mf, paper)
                   Press(mf.encryp_bt)
                   Assert.False(Directory.Exists(paper))
                   SelectPaper(mf, paper & ".enc")
                   Press(mf.encryp_bt)
               End Sub)
        Assert.Equal({refusal}, Ui.Messages)
        Assert.True(File.Exists(Path.Combine(paper, "data.mdb")))
        Assert.False(File.Exists(paper & ".enc"))
    End Sub
End Class
