Imports NPOI.HSSF.UserModel

''' <summary>Export (Buttondone) of each report and the raw export (CallExportData) of the read paper.</summary>
Public Class ExportTests
    ''' <summary>
    ''' These are the format choices passed with each export, together with the matching file
    ''' extension.
    ''' </summary>
    Private Const AsPdf As Integer = 0, AsXls As Integer = 1, AsHtml As Integer = 2

    ''' <summary>The cells of each row of the first sheet, joined by spaces.</summary>
    Private Shared Function XlsRows(ByVal file As String, Optional ByVal sheet As Integer = 0) As String()
        ' HSSFWorkbook reads the binary .xls format. The bytes are read into memory first, so the
        ' file is not held open while it is inspected.
        Dim s = New HSSFWorkbook(New MemoryStream(IO.File.ReadAllBytes(file))).GetSheetAt(sheet)
        ' LastRowNum is the zero-based index of the last row, so adding 1 gives the row count to
        ' walk.
        Return Enumerable.Range(0, s.LastRowNum + 1).Select(Function(r) String.Join(" ", s.GetRow(r).Cells.Select(Function(c) c.ToString()))).ToArray()
    End Function

    ''' <summary>Runs the job with the paper, and more sheets if given, open and a fresh program.</summary>
    Private Shared Sub WithPaper(ByVal job As Action(Of MainForm), ByVal ParamArray more As String()())
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ' Extra rows given to WithPaper become additional sheets. The odd-median test
                   ' adds a sheet 6 this way.
                   ReadPaper.OpenPaper(mf, more)
                   job(mf)
               End Sub)
    End Sub

    <Fact>
    Public Sub Report11ListsDuplicatesBlanksRankScoreAndShareOfEachSheet()
        WithPaper(Sub(mf)
                      ' Percentage is the score over the top score of 5: 5 gives 100%, 2 gives
                      ' 40%, 1 gives 20%. The two scores of 2 share rank 2, and the score of 1
                      ' falls to rank 4.
                      Assert.Equal({"Student Duplicate Blank Rank Score Percentage", "2 0 0 1 5 100%", "3 0 1 2 2 40%", "4 1 1 4 1 20%", "5 0 0 2 2 40%"},
                                   XlsRows(ReadPaper.ExportReport(mf, "1_1", AsXls, ".xls")))
                      Dim text As String = File.ReadAllText(ReadPaper.ExportReport(mf, "1_1", AsHtml, ".html"))
                      ' Sheets 2 and 5 have neither blanks nor duplicates, while sheets 3 and 4
                      ' each have a blank.
                      Assert.Contains("Without blank or duplicate: 2 &middot; With blank or duplicate: 2", text)
                      Assert.Contains("<td>5</td><td></td><td>0</td><td>0</td><td>2</td><td>2</td><td>2</td><td>5</td><td>40%</td>", text)
                      ' With no identity column chosen, xls takes the first, as PDF does.
                      ReadPaper.ChooseReport(mf, "1_1")
                      mf.MainTabControl.SelectTab(5)
                      mf.Identity.SelectedIndex = -1
                      Assert.Equal("2 0 0 1 5 100%", XlsRows(ReadPaper.ExportAs(mf, AsXls, ".xls"))(1))
                      ' An xls that can't be written says why.
                      mf.savepath.Text = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "report.xls")
                      Dim why As String = Assert.ThrowsAny(Of IOException)(Sub() File.WriteAllBytes(mf.savepath.Text, {})).Message
                      Ui.Messages.Clear()
                      Ui.MessageAnswers.Enqueue(DialogResult.OK)
                      Ui.MessageAnswers.Enqueue(DialogResult.Cancel)
                      Press(mf.Buttondone)
                      Assert.Equal(why, Ui.Messages.First())
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report12ShowsEachSheetsAnswersAgainstTheKey()
        WithPaper(Sub(mf)
                      Dim text As String = ReadPaper.PdfText(ReadPaper.ExportReport(mf, "1_2", AsPdf, ".pdf"))
                      ' A wrong or blank answer is shown as given=>key, and a correct one as the
                      ' answer alone (Q3 : A,C). Wrong2 counts both the blank Q1 and the wrong Q2.
                      Assert.Contains("3 Q1 : Blank=>A Q2 : A=>B Q3 : A,C Score2/5 Duplicate0 Blank1 Wrong2 Rank:2", text)
                      Assert.Contains("Total: 4 Correct: 2 Others: 2", text)
                      ' Asking report 1_2 for xls writes an HTML file instead, and its path is
                      ' returned.
                      Assert.EndsWith(".html", ReadPaper.ExportReport(mf, "1_2", AsXls, ".xls"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report13CountsTheScoresFirstAndGivesTheirStatistics()
        WithPaper(Sub(mf)
                      Dim text As String = File.ReadAllText(ReadPaper.ExportReport(mf, "1_3", AsHtml, ".html"))
                      Assert.Contains("Without blank or duplicate: 2", text)
                      ' The scores 5, 2, 1 and 2 sum to 10, so the row opens with 10/4 = 2.5. With
                      ' an even count, the middle pair 2 and 2 gives a median of 2.
                      Assert.Contains("<tr><td>2.5</td><td>2</td><td>2</td><td>1.5</td><td>3.5</td><td>1.5</td></tr>", text)
                      Assert.Contains("<tr><td>2.5</td><td>3</td><td>75</td></tr>", text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report13TakesTheMiddleScoreOfAnOddCountAsTheMedian()
        ' A fifth sheet scoring 0: scores 0, 1, 2, 2, 5.
        WithPaper(Sub(mf)
                      Dim text As String = File.ReadAllText(ReadPaper.ExportReport(mf, "1_3", AsHtml, ".html"))
                      ' Adding the score of 0 keeps the sum at 10 over five sheets, so the row
                      ' opens with 10/5 = 2. The middle of 0, 1, 2, 2, 5 is 2.
                      Assert.Contains("<tr><td>2</td><td>2</td><td>2</td><td>0</td><td>2</td>", text)
                      ' Bands of 15 out of 100: each holds the count up to it.
                      Assert.Equal({1, 3, 4, 0, 0, 0, 0}, mf.ScoreRange({40, 15, 5, 15}, 100, 15))
                  End Sub, {"6", "0", "C", "A", "B"})
    End Sub

    <Fact>
    Public Sub Report14GivesEachAnswersScoreWithTheSpecialQuestionAndOffersNoXls()
        WithPaper(Sub(mf)
                      Dim text As String = ReadPaper.PdfText(ReadPaper.ExportReport(mf, "1_4", AsPdf, ".pdf"))
                      ' Each answer is followed by its score in parentheses, and the special
                      ' question Both carries its own score of 5.
                      Assert.Contains("5 Q1 : C(3) Q2 : B(2) Q3 : A(1) Both : (5) Total: 4 Correct: 2 Others: 2", text)
                      Dim written As String = ReadPaper.ExportReport(mf, "1_4", AsXls, ".xls")
                      ' Report 1_4 has no xls form, so asking for one returns an HTML file.
                      Assert.EndsWith(".html", written)
                      Assert.Contains("Q1 : <strong>C(3)</strong>", File.ReadAllText(written))
                      ' Sheet 5's own score, not the first sheet's.
                      Assert.Contains("Score: 11 / 11", File.ReadAllText(written))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report15TablesEachSheetsScorePerQuestion()
        WithPaper(Sub(mf)
                      ReadPaper.ChooseReport(mf, "1_5")
                      mf.MainTabControl.SelectTab(5)
                      ' The report's [$name] shows the ID column.
                      mf.additionalvalue.Rows(0).Cells(2).Value = "ID"
                      ' The header row has no cell above the ID column, so it has four fields
                      ' while each sheet row has five.
                      Assert.Equal({"Q1 Q2 Q3 Both", "2 1 2 2 3", "3 1 2 2 3", "4 1 2 1 3", "5 3 2 1 5"},
                                   XlsRows(ReadPaper.ExportAs(mf, AsXls, ".xls")))
                      ' Sheet 5's own score, not the first sheet's.
                      Assert.Contains("Score: 11 / 11", File.ReadAllText(ReadPaper.ExportAs(mf, AsHtml, ".html")))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report21CountsEachOptionWithItsShare()
        WithPaper(Sub(mf)
                      Dim text As String = ReadPaper.PdfText(ReadPaper.ExportReport(mf, "2_1", AsPdf, ".pdf"))
                      ' The counts follow Q3's answers on the four sheets (A,C / A,C / blank / A):
                      ' A three times (75%), C twice (50%) and one blank (25%). Each share is
                      ' taken over four sheets, so the shares can add up to more than 100%.
                      Assert.Contains("Option 1 A 3 75% Option 2 B 0 0% Option 3 C 2 50% Blank 1 25% Duplicate 0 0%", text)
                      Assert.Contains("Total: 4 Correct: 2 Others: 2", text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report21WithoutItsTemplateWritesNothing()
        WithPaper(Sub(mf)
                      File.Delete(Path.Combine(Ui.Startup, "template", "temp_1.html"))
                      Assert.False(File.Exists(ReadPaper.ExportReport(mf, "2_1", AsPdf, ".pdf")))
                      Assert.Equal(Dordatec.My.Resources.Resources.Msg28, Ui.Messages.Last())
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report22SaysItIsUnderConstruction()
        WithPaper(Sub(mf)
                      Dim written As String = ReadPaper.ExportReport(mf, "2_2", AsPdf, ".pdf")
                      Assert.Equal(Dordatec.My.Resources.Resources.Msg26, Ui.Messages.Last())
                      ' After the under-construction message, tab 3 is selected.
                      Assert.Equal(3, mf.MainTabControl.SelectedIndex)
                      Assert.False(File.Exists(written))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report31ShowsEverySheetsImageAnswerWhateverThePageSize()
        WithPaper(Sub(mf)
                      ReadPaper.ChooseReport(mf, "3_1")
                      mf.PageSize.Text = ""
                      Dim report As String = File.ReadAllText(ReadPaper.ExportAs(mf, AsHtml, ".html"))
                      ' The regex takes the sheet digit from each image path, and one image each
                      ' for sheets 2 to 5 must appear even with the page size box empty.
                      Assert.Equal({"2", "3", "4", "5"}, System.Text.RegularExpressions.Regex.Matches(report, "/image/QueImg/sheet_(\d)_AbsID_P_1_pic4\.gif").
                                   Cast(Of System.Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value))
                      ' Two image questions in pages of two: the break follows the second.
                      mf.CurPaperConfig.StructureRow.Cell(2).Type = DataCell.DataType.image
                      mf.PageSize.Text = "2"
                      Assert.Contains("<img class=""breaker"" />", File.ReadAllText(ReadPaper.ExportAs(mf, AsHtml, ".html")))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Report31PdfKeepsTheImagesOfAnIncompleteLastRow()
        WithPaper(Sub(mf)
                      ' Four sheets in rows of three images.
                      Using doc = UglyToad.PdfPig.PdfDocument.Open(ReadPaper.ExportReport(mf, "3_1", AsPdf, ".pdf"))
                          ' Three images fill the first row, and the fourth sits alone in the last
                          ' row. The total of 4 shows it was kept.
                          Assert.Equal(4, doc.GetPages().Sum(Function(p) p.GetImages().Count()))
                      End Using
                  End Sub)
    End Sub

    <Fact>
    Public Sub PluginReportIsWrittenThroughTheAdapter()
        WithPaper(Sub(mf)
                      Dim text As String = ReadPaper.PdfText(ReadPaper.ExportReport(mf, "6_0", AsPdf, ".pdf"))
                      ' Q2's counts follow the sheets: A once (sheet 3), B twice (sheets 2 and 5),
                      ' and one duplicate (sheet 4), each out of four.
                      Assert.Contains("Q2 A 1 25% B 2 50% Blank 0 0% Duplicate 1 25% Q3 A 3 75%", text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub AnExportWhoseFilterFailsSaysWhyAndCanBePressedAgain()
        WithPaper(Sub(mf)
                      ReadPaper.ChooseReport(mf, "1_1")
                      mf.MainTabControl.SelectTab(5)
                      ' [Nope] names no column, so the filter query fails and no file is written.
                      mf.sql.Text = "Select * from [database] where cint([Nope]) > 1"
                      Dim written As String = ReadPaper.ExportAs(mf, AsHtml, ".html")
                      Assert.False(File.Exists(written))
                      ' The failure must leave the export button enabled so it can be pressed
                      ' again.
                      Assert.True(mf.Buttondone.Enabled)
                      ' A sort row with no column is left out.
                      mf.sql.Text = ""
                      mf.sortordergrid.Rows.Add()
                      ' This sort row has a direction but no column, and the export must still
                      ' succeed.
                      mf.sortordergrid.Rows(0).Cells(2).Value = "↑"
                      Assert.Contains("40%", File.ReadAllText(ReadPaper.ExportAs(mf, AsHtml, ".html")))
                  End Sub)
    End Sub

    <Fact>
    Public Sub RawExportBeforeTheDataIsReadyOnlySaysSo()
        WithPaper(Sub(mf)
                      mf.CurPaperConfig.DatabaseIsReady = False
                      Dim asked As Boolean = False
                      Ui.WhenShown(Of Form)(Sub(f)
                                                asked = True
                                                f.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                                            End Sub)
                      mf.ExportDataToolStripMenuItem.PerformClick()
                      Assert.Equal(Dordatec.My.Resources.Resources.Msg25, Ui.Messages.Last())
                      ' The hook would have cancelled any form shown, and asked stays False.
                      ' Together with Msg25, this shows the export stopped before opening any
                      ' dialog.
                      Assert.False(asked)
                  End Sub)
    End Sub

    ''' <summary>Raw export from the menu, saved as file in the save dialog; returns the file.</summary>
    Private Shared Function RawExport(ByVal mf As MainForm, ByVal ext As String) As String
        ' A fresh GUID name avoids clashes between runs, and the extension chooses the export
        ' format.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
        Ui.WhenShown(Of Form)(Sub(f)
                                  ' The editable combo box in the shown form takes the file name,
                                  ' after which Save is pressed.
                                  f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = file
                                  f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                              End Sub)
        Ui.MessageAnswers.Enqueue(DialogResult.Cancel)
        mf.ExportDataToolStripMenuItem.PerformClick()
        Return file
    End Function

    <Fact>
    Public Sub RawExportToMdbHoldsTheAnswersAndTheirWeights()
        WithPaper(Sub(mf)
                      Dim file As String = RawExport(mf, ".mdb")
                      Using con As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
                          con.Open()
                          For Each t As String In {"data", "data_weighted"}
                              Dim dt As New System.Data.DataTable
                              ' The data table holds the answers as text, and data_weighted holds
                              ' each answer's weight, under the same columns.
                              Call New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("select [PaperID],[Q1],[Q3] from [" & t & "] order by [PaperID]", con)).Fill(dt)
                              ' A multiple-choice answer stays one field ("A,C"), and a blank one
                              ' is stored as "Blank". Sheet 5's Q1 answer C weighs 3 and its Q3
                              ' answer weighs 1.
                              Assert.Equal(If(t = "data", "2 A A,C|3 Blank A,C|4 A Blank|5 C A", "2 1 1|3 1 1|4 1 1|5 3 1"),
                                           String.Join("|", dt.Rows.Cast(Of System.Data.DataRow).Select(Function(r) String.Join(" ", r.ItemArray))))
                          Next
                      End Using
                  End Sub)
    End Sub

    <Fact>
    Public Sub RawExportToXlsHoldsARawAndAWeightedSheet()
        WithPaper(Sub(mf)
                      Dim file As String = RawExport(mf, ".xls")
                      ' Image questions appear as #IMAGE#, and a double mark appears as
                      ' "Duplicate".
                      Assert.Equal({"Paper ID Q1 Q2 Q3 Pic", "2 A B A,C #IMAGE#", "3 Blank A A,C #IMAGE#", "4 A Duplicate Blank #IMAGE#", "5 C B A #IMAGE#"}, XlsRows(file))
                      ' The second sheet holds the weights, and its row for sheet 5 starts with
                      ' Q1's weight of 3.
                      Assert.Equal("5 3 1 1 1", XlsRows(file, 1)(4))
                  End Sub)
    End Sub

    <Fact>
    Public Sub RawExportToCsvKeepsAMultipleChoiceAnswerInOneField()
        WithPaper(Sub(mf)
                      Dim file As String = RawExport(mf, ".csv")
                      ' Answer fields are quoted, so "A,C" stays one CSV field, while the paper ID
                      ' is left unquoted. Each line ends with a trailing comma.
                      Assert.Equal({"PaperID,Q1,Q2,Q3,Pic,", "2,""A"",""B"",""A,C"",""#IMAGE#"","}, IO.File.ReadAllLines(file).Take(2))
                      ' The weights go to a second file named after the first with "_value.csv"
                      ' appended, and its values are unquoted.
                      Assert.Equal("5,3,1,1,1,", IO.File.ReadAllLines(file & "_value.csv")(4))
                  End Sub)
    End Sub
End Class
