Imports System.Reflection
Imports Dordatec

''' <summary>Papers on disk as the program keeps them, and clicks on a form that is not shown.</summary>
Friend Module PaperFiles
    ''' <summary>
    ''' Writes the paper folder questionaire/&lt;year&gt;_&lt;month&gt;/&lt;title&gt; under the
    ''' startup folder: info.pap with one page, an empty data.mdb from template/db.mdb and
    ''' template_p1.tmp (origin 10,10) with one choice item per question, given as "Q1:A,B,C".
    ''' Item i (from 0) has id i+1, and its box k (from 0) spans x 100+60k to 140+60k, y 100+60i to
    ''' 130+60i. Returns the folder.
    ''' </summary>
    Function MakePaper(ByVal title As String, ByVal ParamArray questions() As String) As String
        ' The month is concatenated unpadded, giving the same folder the new-paper test expects
        ' under questionaire.
        Dim folder As String = Path.Combine(Ui.Startup, "questionaire", Year(Now) & "_" & Month(Now), title)
        Directory.CreateDirectory(Path.Combine(folder, "image"))
        ' File.Copy does not overwrite, so this throws if the folder already holds a data.mdb.
        File.Copy(Path.Combine(Ui.Startup, "template", "db.mdb"), Path.Combine(folder, "data.mdb"))
        ' The special setting 1.2,20,10 is the value the tests later read back in
        ' info_specsetting.
        File.WriteAllText(Path.Combine(folder, "info.pap"), "<?xml version=""1.0"" encoding=""utf-8""?><papaerinfo><title><![CDATA[" & title &
            "]]></title><specialsetting>1.2,20,10</specialsetting><adddate><![CDATA[" & Now & "]]></adddate><boxstyle>solid</boxstyle><deleteborder>true</deleteborder><validpage>1</validpage></papaerinfo>")
        Dim items As String = ""
        For i As Integer = 0 To questions.Length - 1
            ' Text before the colon becomes the item title and the comma list after it the box
            ' values; a question with no colon fails at parts(1).
            Dim parts() As String = questions(i).Split(":"c)
            items &= "<item><type>choice</type><id>" & (i + 1) & "</id><title>" & parts(0) & "</title><boxlist>"
            Dim values() As String = parts(1).Split(","c)
            For k As Integer = 0 To values.Length - 1
                ' For example "Q2:A,B,C" at i = 1 gives item id 2 with boxes A at x 100-140, B at
                ' 160-200 and C at 220-260, all spanning y 160-190.
                items &= String.Format("<box><value>{0}</value><tx>{1}</tx><ty>{2}</ty><bx>{3}</bx><by>{4}</by></box>", values(k), 100 + 60 * k, 100 + 60 * i, 140 + 60 * k, 130 + 60 * i)
            Next
            items &= "</boxlist></item>"
        Next
        File.WriteAllText(Path.Combine(folder, "template_p1.tmp"), "<?xml version=""1.0"" encoding=""utf-8""?><itemlist><totalitem>" & questions.Length &
            "</totalitem><pointer><x>10</x><y>10</y></pointer>" & items & "</itemlist>")
        Return folder
    End Function

    ''' <summary>Selects the paper's node in the tree and shows its info, as a click on it does.</summary>
    Sub SelectPaper(ByVal mf As MainForm, ByVal folder As String)
        ' Tree nodes are found with the folder path as their key, searching all levels; First
        ' throws if the paper is not in the tree.
        mf.quelist.SelectedNode = mf.quelist.Nodes.Find(folder, True).First()
        ' AfterSelect is raised by hand with the chosen node, as a click would.
        Raise(mf.quelist, "OnAfterSelect", New TreeViewEventArgs(mf.quelist.SelectedNode))
    End Sub

    Sub ShowTab(ByVal mf As MainForm, ByVal index As Integer)
        mf.MainTabControl.SelectTab(index)
        ' SelectedIndexChanged is raised by hand after SelectTab, through Raise.
        Raise(mf.MainTabControl, "OnSelectedIndexChanged", EventArgs.Empty)
    End Sub

    ''' <summary>Clicks a control or tool item of the form, which is not shown (PerformClick needs it shown).</summary>
    Sub Press(ByVal button As Object)
        Raise(button, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Raises a control's event through its On method: under Mono a control whose form is not shown
    ''' has no window, and raises no Click, AfterSelect or SelectedIndexChanged of its own.
    ''' </summary>
    Sub Raise(ByVal control As Object, ByVal method As String, ByVal e As EventArgs)
        ' GetMethod with NonPublic and Instance finds the control's protected On method by name;
        ' Invoke passes the event args as its one argument.
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub
End Module

Public Class PaperTests

    <Fact>
    Public Sub NewPaperAppearsInTheTreeWithItsInfo()
        ' Each test begins from Ui.Fresh before building anything.
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   ' The handler is registered before the click that opens the dialog; BeginInvoke
                   ' queues the press so it runs once the dialog's own message loop is running.
                   Ui.WhenShown(Of addnew)(Sub(f)
                                               f.titlestr.Text = "Survey"
                                               f.BeginInvoke(New Action(AddressOf f.Button2.PerformClick))
                                           End Sub)
                   ' The template editor that follows a new paper is closed as soon as it shows.
                   Ui.WhenShown(Of TemplateForm)(Sub(f) f.Close())
                   mf.addpaperbt.PerformClick()
                   Dim folder As String = Path.Combine(Ui.Startup, "questionaire", Year(Now) & "_" & Month(Now), "Survey")
                   Assert.True(File.Exists(folder & "/data.mdb"))
                   ' Two nodes carry the folder path as key, both titled Survey.
                   Assert.Equal({"Survey", "Survey"}, mf.quelist.Nodes.Find(folder, True).Select(Function(n) n.Text))
                   Assert.Equal(folder, mf.prepaperpath.Text)
                   Assert.Equal("Survey", mf.info_title.Text)
                   ' The special setting written for a new paper is 1.2,20,10.
                   Assert.Equal("1.2,20,10", mf.info_specsetting.Text)
                   Assert.Equal(folder, mf.CurPaperConfig.PaperPath)
               End Sub)
    End Sub

    <Fact>
    Public Sub NewPaperWithATakenTitleLeavesTheOldOne()
        Ui.Fresh()
        ' A paper titled Survey already exists before the dialog asks for the same title.
        Dim folder As String = MakePaper("Survey", "Q1:A,B")
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   Ui.WhenShown(Of addnew)(Sub(f)
                                               f.titlestr.Text = "Survey"
                                               f.BeginInvoke(New Action(Sub()
                                                                            ' Both presses run in one queued call after the
                                                                            ' dialog shows.
                                                                            f.Button2.PerformClick()
                                                                            f.Button3.PerformClick()
                                                                        End Sub))
                                           End Sub)
                   mf.addpaperbt.PerformClick()
                   ' Exactly one message, the taken-title text, is shown, and the existing paper's
                   ' template is still there.
                   Assert.Equal({Dordatec.My.Resources.Resources.Addnew3}, Ui.Messages)
                   Assert.True(File.Exists(folder & "/template_p1.tmp"))
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenBuildsAColumnPerQuestion()
        Ui.Fresh()
        ' Two questions with two and three boxes; their columns follow four fixed ones.
        Dim folder As String = MakePaper("Open", "Q1:A,B", "Q2:A,B,C")
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   SelectPaper(mf, folder)
                   Press(mf.openpaperbt)
                   Assert.True(mf.IsFileOpened)
                   Assert.Equal(folder, mf.curpath_lb.Tag)
                   Assert.Equal({"ID", "start_x", "start_y", "isanswer", "Q1", "Q2"}, mf.mydatagrid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                   ' The sixth column, for Q2, has a name ending in 2, the id MakePaper gives the
                   ' second question.
                   Assert.Equal("AbsID_P_1_cho2", mf.mydatagrid.Columns(5).Name)
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyWithoutDataOpens()
        Ui.Fresh()
        Dim folder As String = MakePaper("Orig", "Q1:A,B")
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   SelectPaper(mf, folder)
                   ' Button2 of the copy dialog is pressed as soon as it shows; the test name says
                   ' this copies without data.
                   Ui.WhenShown(Of CopyPaper)(Sub(f) f.Button2.PerformClick())
                   Press(mf.Buttoncopy)
                   mf.LoadThisPaperToolStripMenuItem.PerformClick()
                   ' The copy is made beside the original with "(1)" appended, and its title
                   ' follows.
                   Assert.Equal(folder & "(1)", mf.CurPaperConfig.PaperPath)
                   Assert.Equal("Orig(1)", mf.CurPaperConfig.PaperTitle)
                   ' Column 4 is the first question column after ID, start_x, start_y and
                   ' isanswer.
                   Assert.Equal("Q1", mf.mydatagrid.Columns(4).HeaderText)
               End Sub)
    End Sub

    <Fact>
    Public Sub RenameShowsInTheTree()
        Ui.Fresh()
        Dim folder As String = MakePaper("Old", "Q1:A,B")
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   SelectPaper(mf, folder)
                   Ui.WhenShown(Of EditPaperInfo)(Sub(f)
                                                      f.title.Text = "New"
                                                      ' The press is queued so it runs after the dialog
                                                      ' has opened.
                                                      f.BeginInvoke(New Action(AddressOf f.Button2.PerformClick))
                                                  End Sub)
                   Press(mf.papersettingbt)
                   ' The rename moves the paper to a sibling folder named after the new title.
                   Dim renamed As String = Path.Combine(Path.GetDirectoryName(folder), "New")
                   Assert.False(Directory.Exists(folder))
                   Assert.Equal("New", mf.quelist.Nodes.Find(renamed, True).Single().Text)
                   Assert.Contains("<title>New</title>", File.ReadAllText(renamed & "/info.pap"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesThePaper()
        Ui.Fresh()
        Dim folder As String = MakePaper("Gone", "Q1:A,B")
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   SelectPaper(mf, folder)
                   Press(mf.deletepaperbt)
                   Assert.False(Directory.Exists(folder))
                   Assert.Empty(mf.quelist.Nodes.Find(folder, True))
               End Sub)
    End Sub

End Class
