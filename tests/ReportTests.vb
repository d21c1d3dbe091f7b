Imports OleDb

''' <summary>
''' A paper with read sheets, as recognition and SaveData leave it: one page with Q1 (A, B, C
''' weighing 1, 2, 3), Q2 (A, B; question score 2), the multiple choice Q3 (A, B, C), the image
''' question Pic, the special question Both (Q1 + Q2), the answer key (ID 1) and four sheets.
''' </summary>
Friend Module ReadPaper
    Private ReadOnly Rows As String()() = {
        ({"1", "1", "A", "B", "A,C"}),
        ({"2", "0", "A", "B", "A,C"}),
        ({"3", "0", "Blank", "A", "A,C"}),
        ({"4", "0", "A", "Duplicate", "Blank"}),
        ({"5", "0", "C", "B", "A"})}

    Private Function Item(ByVal id As Integer, ByVal type As String, ByVal title As String, ByVal boxes As String) As String
        Return "<item><type>" & type & "</type><ismulti>" & (title = "Q3").ToString.ToLower & "</ismulti><title>" & title & "</title><id>" & id &
            "</id><tx>0</tx><ty>0</ty><bx>300</bx><by>100</by><boxlist>" & boxes & "</boxlist></item>"
    End Function

    Private Function Box(ByVal value As String, Optional ByVal weight As String = Nothing) As String
        Return "<box><value>" & value & "</value>" & If(weight Is Nothing, "", "<weight>" & weight & "</weight>") &
            "<tx>0</tx><ty>0</ty><bx>10</bx><by>10</by></box>"
    End Function

    ''' <summary>Writes the paper, with more sheets if given, under the program's questionaire folder and returns its info.pap.</summary>
    Friend Function WritePaper(ByVal ParamArray more As String()()) As String
        Dim folder As String = Path.Combine(Ui.Startup, "questionaire", "2026_1", "Exam")
        Directory.CreateDirectory(Path.Combine(folder, "image"))
        File.WriteAllText(Path.Combine(folder, "template_p1.tmp"), "<itemlist><totalitem>4</totalitem><pointer><x>10</x><y>10</y></pointer>" &
            Item(1, "choice", "Q1", Box("A", "1") & Box("B", "2") & Box("C", "3")) & Item(2, "choice", "Q2", Box("A") & Box("B")) &
            Item(3, "choice", "Q3", Box("A") & Box("B") & Box("C")) & Item(4, "image", "Pic", "") & "</itemlist>")
        File.WriteAllText(Path.Combine(folder, "info.pap"), "<papaerinfo><title>Exam</title><specialsetting>1.3,5,15</specialsetting>" &
            "<adddate>2026-01-05</adddate><boxstyle>solid</boxstyle><deleteborder>true</deleteborder><databaseready>true</databaseready>" &
            "<validpage>1</validpage><totalquestion>4</totalquestion><quescore><que_Q1>1</que_Q1><que_Q2>2</que_Q2><que_Q3>1</que_Q3>" &
            "<que_Both><action>0</action><children>Q1,Q2,</children></que_Both></quescore></papaerinfo>")
        File.Copy(Path.Combine(Ui.Startup, "template", "db.mdb"), Path.Combine(folder, "data.mdb"))
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & "/data.mdb;Jet OLEDB:Database Password=DATA_DB_PASSWORD;")
            con.Open()
            Call New OleDbCommand("ALTER TABLE [data]  ADD [ID] varchar ,[start_x] varchar ,[start_y] varchar ,[isanswer] varchar ," &
                "[AbsID_P_1_cho1] varchar ,[AbsID_P_1_cho2] varchar ,[AbsID_P_1_cho3] varchar ,[AbsID_P_1_pic4] varchar ,[score] number,[rank] number """, con).ExecuteNonQuery()
            For Each r As String() In Rows.Concat(more)
                Dim cmd As New OleDbCommand("Insert into [data] ([ID],[start_x],[start_y],[isanswer],[AbsID_P_1_cho1],[AbsID_P_1_cho2],[AbsID_P_1_cho3],[AbsID_P_1_pic4],[score]) values (?,'0','0',?,?,?,?,'#IMAGE#',0)", con)
                For Each v As String In r
                    cmd.Parameters.AddWithValue("?", v)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Return Path.Combine(folder, "info.pap")
    End Function

    ''' <summary>Starts behind the licence with the paper written and opened.</summary>
    Friend Sub OpenPaper(ByVal mf As MainForm, ByVal ParamArray more As String()())
        Dim pap As String = WritePaper(more)
        Ui.BehindLicence(mf)
        ' The tabs' handlers run on SelectedIndexChanged, which needs the control's handle.
        Dim handle As IntPtr = mf.MainTabControl.Handle
        ' Mono's PictureBox loads its ImageLocation on a WebClient that refuses a second load
        ' while one runs; a person never picks two reports that fast.
        mf.temp_preview.WaitOnLoad = True
        mf.loadpaper(pap)
    End Sub

    ''' <summary>Opens the report list (tab 3) and selects the report with that id.</summary>
    Friend Sub ChooseReport(ByVal mf As MainForm, ByVal id As String)
        mf.MainTabControl.SelectTab(3)
        Dim handle As IntPtr = mf.reportlist.Handle
        mf.reportlist.SelectedNode = mf.reportlist.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).
            First(Function(n) n.Name.EndsWith("[$;$]" & id))
    End Sub

    ''' <summary>Chooses the report and exports it (see ExportAs).</summary>
    Friend Function ExportReport(ByVal mf As MainForm, ByVal id As String, ByVal format As Integer, ByVal ext As String) As String
        ChooseReport(mf, id)
        Return ExportAs(mf, format, ext)
    End Function

    ''' <summary>
    ''' Goes to the output tab, picks the format (0 PDF, 1 XLS, 2 HTML) and a path with the
    ''' extension, and presses Export, declining to open the result; returns the path it wrote to.
    ''' </summary>
    Friend Function ExportAs(ByVal mf As MainForm, ByVal format As Integer, ByVal ext As String) As String
        mf.MainTabControl.SelectTab(5)
        mf.outputformat.SelectedIndex = format
        mf.savepath.Text = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
        Ui.MessageAnswers.Enqueue(DialogResult.Cancel)
        Press(mf.Buttondone)
        Return mf.savepath.Text
    End Function

    Friend Function PdfText(ByVal file As String) As String
        Using doc = UglyToad.PdfPig.PdfDocument.Open(file)
            Return String.Join(" ", doc.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
        End Using
    End Function
End Module

Public Class ReportTests

    Private Shared Function Scores(ByVal mf As MainForm) As String
        Return String.Join(" ", mf.reportQue.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "=" & r.Cells(2).Value))
    End Function

    Private Shared Function SavedScores() As String
        Dim doc As New Xml.XmlDocument
        doc.Load(Path.Combine(Ui.Startup, "questionaire", "2026_1", "Exam", "info.pap"))
        Return doc.SelectSingleNode("//papaerinfo/quescore").OuterXml
    End Function

    <Fact>
    Public Sub ReportListHoldsTheXmlReportsAndThePlugin()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReadPaper.OpenPaper(mf)
                   ReadPaper.ChooseReport(mf, "1_3")
                   Assert.Equal("20", mf.PageSize.Text)
                   Assert.Equal("1_3", mf.reportid.Text)
                   Assert.EndsWith("template/img/temp1_3.jpg", mf.temp_preview.ImageLocation)
                   ReadPaper.ChooseReport(mf, "6_0")
                   Assert.Equal("5", mf.PageSize.Text)
                   Dim vars = CType(mf.ReportConfigWrapper1.Controls(0), ListView)
                   Assert.Equal("Count", vars.Items(0).Text)
                   Assert.Same(mf.GroupBox4, mf.ReportConfigWrapper1.Parent)
               End Sub)
    End Sub

    <Fact>
    Public Sub QuestionScoresAreReadFromInfoPapAndSavedBack()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReadPaper.OpenPaper(mf)
                   mf.MainTabControl.SelectTab(4)
                   Assert.Equal("Q1=1 Q2=2 Q3=1 Pic=IMAGE Both=1", Scores(mf))
                   mf.reportQue.Rows(0).Cells(0).Value = False
                   mf.input_quescore.Text = "3"
                   Press(mf.setquevaluebt)
                   ' Ctrl+S on the score tab.
                   GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                       Invoke(mf.MainTabControl, {New KeyEventArgs(Keys.Control Or Keys.S)})
                   Assert.Equal("<quescore><que_Q1>1</que_Q1><que_Q2>3</que_Q2><que_Q3>3</que_Q3><que_Both><action>0</action><children>Q1,Q2,</children></que_Both></quescore>", SavedScores())
               End Sub)
    End Sub

    <Fact>
    Public Sub SpecialQuestionAddedEditedAndDeletedIsSavedWithItsAction()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReadPaper.OpenPaper(mf)
                   mf.MainTabControl.SelectTab(4)
                   Dim shown As Integer = 0
                   Ui.WhenShown(Of AddSpecQue)(Sub(f)
                                                   shown += 1
                                                   If shown = 1 Then
                                                       f.quetitleip.Text = "Diff"
                                                       f.availablelist.SetSelected(2, True)
                                                       f.availablelist.SetSelected(0, True)
                                                       f.selectbt.PerformClick()
                                                   End If
                                                   ' Subtract when added, Maximum when edited.
                                                   f.specquetypeip.SelectedIndex = shown
                                                   f.savebt.PerformClick()
                                               End Sub)
                   Press(mf.addspecquebt)
                   Assert.Contains("<que_Diff><action>1</action><children>Q1,Q3,</children></que_Diff>", SavedScores())
                   ' A new dialog for the edit, since the test answers each form once.
                   Dordatec.My.MyProject.Forms.AddSpecQue.Dispose()
                   mf.reportQue.Rows(5).Selected = True
                   Press(mf.reportque_EditToolStripMenuItem)
                   Assert.Contains("<que_Diff><action>2</action><children>Q1,Q3,</children></que_Diff>", SavedScores())
                   Press(mf.reportque_DeleteToolStripMenuItem2)
                   Assert.DoesNotContain("Diff", SavedScores())
                   Assert.Equal(2, shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub BuiltConditionFreeSqlAndSortOrderPickTheSheets()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReadPaper.OpenPaper(mf)
                   ' The sort grid gets its column on the first visit of the output tab.
                   mf.MainTabControl.SelectTab(5)
                   mf.MainTabControl.SelectTab(4)
                   ' On a form not shown no control reads as visible, and dofiltering takes the steps
                   ' only while their list is visible: the list goes on a shown window.
                   Dim host As New Form
                   host.Show()
                   host.Controls.Add(mf.sqlstep2)
                   Dim ids = Function() String.Join(",", mf.reportdatalist.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ID").Value))
                   mf.sqlinput1.SelectedItem = "ID"
                   Assert.Equal("1,2,3,4,5", String.Join(",", mf.sqlinput3.Items.Cast(Of Object)))
                   mf.sqlinput2.SelectedItem = ">"
                   mf.sqlinput3.Text = "3"
                   Press(mf.Button17)
                   Press(mf.Button18)
                   Assert.Equal("4,5", ids())
                   Press(mf.Button19)
                   mf.sql.Text = "Select * from [database] where [Q3] like '%C%'"
                   Press(mf.Button18)
                   Assert.Equal("2,3", ids())
                   mf.sortordergrid.Rows.Add()
                   mf.sortordergrid.Rows(0).Cells(1).Value = "ID"
                   mf.sortordergrid.Rows(0).Cells(2).Value = "↓"
                   Press(mf.Button18)
                   Assert.Equal("3,2", ids())
                   ' The sort row takes the place of the query's own ORDER BY clause.
                   mf.sql.Text = "Select * from [database] where [Q3] like '%C%' ORDER BY [Q2] ASC, [ID] DESC"
                   mf.sortordergrid.Rows(0).Cells(2).Value = "↑"
                   Press(mf.Button18)
                   Assert.Equal("2,3", ids())
                   ' A sort row with no column is left out, and the query keeps its own order.
                   mf.sortordergrid.Rows(0).Cells(1).Value = Nothing
                   Press(mf.Button18)
                   Assert.Equal("3,2", ids())
               End Sub)
    End Sub

    <Fact>
    Public Sub TheFirstSortRowOnTheShownWindowPaintsAndSorts()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Ui.Show(mf)
                   ReadPaper.OpenPaper(mf)
                   mf.MainTabControl.SelectTab(5)
                   Dim g As DataGridView = mf.sortordergrid
                   g.Focus()
                   ' Picked in the row's drop-downs, as a person does.
                   For Each pick In {Tuple.Create(1, "ID"), Tuple.Create(2, "↓")}
                       g.CurrentCell = g.Rows(0).Cells(pick.Item1)
                       g.BeginEdit(True)
                       CType(g.EditingControl, ComboBox).SelectedItem = pick.Item2
                   Next
                   For Each grid As DataGridView In {g, mf.additionalvalue}
                       Using bmp As New Bitmap(grid.Width, grid.Height)
                           grid.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                       End Using
                   Next
                   mf.MainTabControl.SelectTab(4)
                   Press(mf.Button18)
                   Assert.Equal({"5", "4", "3", "2"}, mf.reportdatalist.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ID").Value.ToString))
               End Sub)
    End Sub
End Class
