Public Class TemplateEditorTests
    ''' <summary>
    ''' A 600x800 answer sheet saved as a PNG, turned clockwise by skew degrees: start lines at x=40
    ''' (700 long) and y=30 (500 long), and four 40x30 boxes at x 100, 180, 260, 340, y 200, box mark
    ''' (0-3) filled in.
    ''' </summary>
    Friend Shared Function Sheet(ByVal skew As Single, Optional ByVal mark As Integer = -1) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        Using bmp As New Bitmap(600, 800), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.TranslateTransform(300, 400)
            g.RotateTransform(skew)
            g.TranslateTransform(-300, -400)
            g.FillRectangle(Brushes.Black, 40, 60, 3, 700)
            g.FillRectangle(Brushes.Black, 60, 30, 500, 3)
            For k = 0 To 3
                g.FillRectangle(Brushes.Black, 100 + 80 * k, 200, 40, 30)
                g.FillRectangle(If(k = mark, Brushes.DimGray, Brushes.White), 102 + 80 * k, 202, 36, 26)
            Next
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>A new solid-box paper as addnew writes it, without templates; returns its info.pap.</summary>
    Friend Shared Function NewPaper() As String
        Dim folder As String = Path.Combine(Ui.Startup, "questionaire", "tests", "sheet")
        Directory.CreateDirectory(Path.Combine(folder, "image"))
        File.Copy(Path.Combine(Ui.Startup, "template", "db.mdb"), Path.Combine(folder, "data.mdb"))
        File.WriteAllText(Path.Combine(folder, "info.pap"), "<?xml version=""1.0"" encoding=""utf-8""?><papaerinfo><title>sheet</title>" &
            "<specialsetting>1.2,20,10</specialsetting><boxstyle>solid</boxstyle><deleteborder>true</deleteborder></papaerinfo>")
        Return Path.Combine(folder, "info.pap")
    End Function

    ''' <summary>
    ''' Opens a new paper, which sends it to the template editor; there page 1 gets the sample sheet
    ''' and the movie's commands (the first one only starts the editor) before the editor closes.
    ''' Then after runs on the main form.
    ''' </summary>
    Private Shared Sub Edit(ByVal skew As Single, ByVal commands As Action(Of AxShockwaveFlashObjects.AxShockwaveFlash), Optional ByVal after As Action(Of MainForm) = Nothing)
        Ui.Fresh()
        Dim paper As String = NewPaper()
        Dim failure As Exception = Nothing
        ' Posted, so that the message boxes the commands show are answered.
        Ui.WhenShown(Of TemplateForm)(Sub(f) f.BeginInvoke(Sub()
                                                                 Try
                                                                     f.SetSample(1, Sheet(skew))
                                                                     Dim player = CType(f.pages.TabPages(0).Controls(0), templator).pwebstr
                                                                     player.RaiseFSCommand("Init", "")
                                                                     commands(player)
                                                                 Catch ex As Exception
                                                                     failure = ex
                                                                 End Try
                                                                 f.Close()
                                                             End Sub))
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   mf.loadpaper(paper)
                   If failure Is Nothing And after IsNot Nothing Then after(mf)
               End Sub)
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub AutoDetectSendsTheBoxesInTheArea()
        Dim roots As String = Nothing
        Edit(0, Sub(player)
                    player.RaiseFSCommand("AutoDetect", "90,190,400,240")
                    roots = player.Variables("boxroots")
                End Sub)
        ' The insides (102-137, 202-227 for the first box) widened by 8 at the top left, 6 at the bottom right.
        Assert.Equal("94,174,254,334,|194,194,194,194,|143,223,303,383,|233,233,233,233,|", roots)
    End Sub

    <Fact>
    Public Sub ASavedTemplateIsLoadedAndReadsTheMark()
        Dim straight As String = Nothing, info As String = Nothing
        Edit(2, Sub(player)
                    player.RaiseFSCommand("SetMinDot", "50|400")
                    player.RaiseFSCommand("SetBorder", "10|10")
                    player.RaiseFSCommand("AutoRotate", "60,20,560,260")
                    straight = player.Variables("curydot")
                    player.RaiseFSCommand("AutoDetect", "90,190,400,240")
                    Dim start() As String = player.Variables("xandystart").Split(","c)
                    Dim r() As String = player.Variables("boxroots").Split("|"c)
                    Dim boxes As String = ""
                    For k = 0 To 3
                        boxes &= String.Format("<box><tx>{0}</tx><ty>{1}</ty><bx>{2}</bx><by>{3}</by><value>{4}</value><weight>1</weight></box>",
                                               r(0).Split(","c)(k), r(1).Split(","c)(k), r(2).Split(","c)(k), r(3).Split(","c)(k), "ABCD"(k))
                    Next
                    player.RaiseFSCommand("Save", String.Format("<itemlist><totalitem>1</totalitem><pointer><x>{0}</x><y>{1}</y><mindot><x>50</x><y>400</y></mindot>" &
                        "<margin><left>10</left><top>10</top></margin></pointer><item><id>1</id><title>Q1</title><type>choice</type><boxlist>{2}</boxlist></item></itemlist>",
                        start(0), start(1), boxes))
                    info = File.ReadAllText(Path.Combine(Ui.Startup, "questionaire", "tests", "sheet", "info.pap"))
                End Sub,
             Sub(mf)
                 Assert.Equal(1, mf.CurPaperConfig.TotalTempate)
                 Assert.True(File.Exists(mf.CurPaperConfig.PaperPath & "/image/samples/0_3.bmp"))
                 mf.ShowScanningProgress()
                 mf.CaptureData(New Bitmap(Sheet(0, 1)), False, -1)
                 Assert.True(Ui.WaitFor(Function() "B".Equals(mf.mydatagrid.Rows(0).Cells(4).Value)))
             End Sub)
        ' The whole horizontal start line on one row: the sample was straightened.
        Assert.Equal("500", straight)
        Assert.Contains("<totalquestion>1</totalquestion>", info)
    End Sub
End Class
