' Builds a per-candidate score report, either as a PDF through PdfDoc and iTextSharp tables or as
' an HTML file filled from template temp_2.html. The template's loop area is cut out and filled
' once for each answer-grid row. Question titles come first from the paper's XML page templates
' and then from the reportQue grid. Questions are scored in reportQue order, and the scores are
' kept in a dictionary so that special questions can be scored from earlier ones. PDF content goes
' to Doc as rows are processed, while HTML is gathered in one string and written at the end; both
' modes then offer to open the saved file.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'report 1 version 4: user paper score/total score and rank layout
    Private Sub Report_1_4()
        ' tn picks the template file temp_2.html in the startup folder's template directory; it is
        ' checked here and read after the output mode is chosen.
        Dim tn As Integer = 2
        Dim total As Integer = 0
        Dim pc As Integer = 0
        ' Question indexes below PaperColumnCount are read from answer-grid columns; indexes at or
        ' above it are treated as special questions and scored through GetSpecQueByName.
        Dim PaperColumnCount As Integer = mydatagrid.ColumnCount - 4
        Dim counti, countj, show, dup, blank, wrong, t As Integer
        Dim outformat As String
        Dim content, tempfilestring, total_score_str As String
        Dim showquestion As Boolean() 'flags of the questions to show
        Dim Quenames As String()
        Dim tb As PdfPTable
        Dim tbcell As PdfPTable

        If Not File.Exists(Application.StartupPath + "/template/temp_" + CStr(tn) + ".html") Then
            MsgBox(My.Resources.Msg28)
            Return
        End If

        outformat = "html"
        tb = New PdfPTable(1)
        tbcell = New PdfPTable(2)
        Dim cb1 As New PdfPTable(4)
        Dim line_color As Integer = 0 'line color counter
        ' An empty save path defaults to output.pdf in the paper folder; in HTML mode its
        ' extension is then switched to .html.
        If savepath.Text = "" Then savepath.Text = CurPaperConfig.PaperPath & "/output.pdf"
        Dim Doc As PdfDoc
        ' PDF mode needs ".pdf" to occur after the first character of the format text; otherwise
        ' Doc stays unassigned, and every later use of Doc is guarded by outformat = "pdf".
        If outputformat.Text.IndexOf(".pdf") > 0 Then
            Doc = New PdfDoc(savepath.Text, outputtitle.Text)
            outformat = "pdf"
        Else
            If savepath.Text = "" Then savepath.Text = CurPaperConfig.PaperPath & "/output.html"
            savepath.Text = IO.Path.ChangeExtension(savepath.Text, ".html")
        End If

        ' Line breaks are removed so the tag regexes, whose dot does not match a newline, can span
        ' former template lines; the greedy (.*) runs from the first opening tag to the last
        ' closing tag.
        tempfilestring = File.ReadAllText(Application.StartupPath + "/template/temp_" + CStr(tn) + ".html").Replace(vbCrLf, "")
        'get the loop string
        Dim loopstring As String

        ' loopstring is the per-candidate fragment; the template keeps only a [$finalloopstring]
        ' marker where the filled fragments go later, and the [$info] block is dropped.
        loopstring = Regex.Match(tempfilestring, "\[\$loop_area\](.*)\[\/\$loop_area\]", RegexOptions.IgnoreCase).Groups(1).Value

        tempfilestring = Regex.Replace(tempfilestring, "\[\$loop_area\](.*)\[\/\$loop_area\]", "[$finalloopstring]")
        tempfilestring = Regex.Replace(tempfilestring, "\[\$info\](.*)\[\/\$info\]", "")

        ' total_score_str is the per-question fragment inside the loop area; its [$value] is
        ' filled once per listed question and the copies are concatenated.
        total_score_str = Regex.Match(loopstring, "\[\$que\](.*)\[\/\$que\]", RegexOptions.IgnoreCase).Groups(1).Value

        counti = 0
        countj = 0
        ' total counts every grid row, including the answer rows skipped below, and is used as
        ' such for [$total], [$error] and the HTML page-break limit.
        total = reportdatalist.RowCount

        If total = 0 Then
            MsgBox(My.Resources.Msg29, MsgBoxStyle.Information)
            Return
        End If

        ' Quenames is indexed like the reportQue rows; template titles fill it from index 0, so
        ' the templates must not hold more items than reportQue has rows or the title assignment
        ' throws.
        ReDim Quenames(reportQue.RowCount - 1)
        ' ReDim takes an upper bound, so this gives RowCount + 1 flags; only the first total are
        ' set True and the extra one stays False.
        ReDim showquestion(Me.reportdatalist.RowCount)

        While counti <> total
            showquestion(counti) = True
            counti += 1
        End While
        counti = 0

        'Quenames
        For pageindex As Integer = 1 To CurPaperConfig.TotalTempate
            Dim xmldoc As XmlDocument = New XmlDocument()
            Try
                ' Each paper page has its own template_pN.tmp; if page 1 cannot be loaded the
                ' report stops, while a failure on a later page only ends title collection.
                xmldoc.Load(CurPaperConfig.PaperPath + "\template_p" + CStr(pageindex) + ".tmp")
            Catch ex As Exception
                If pageindex = 1 Then
                    MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
                    Return
                End If
                Exit For
            End Try
            For Each ct As XmlNode In xmldoc.SelectNodes("//itemlist/item")
                Quenames(counti) = ct.SelectSingleNode("title").InnerText
                counti += 1
            Next
        Next

        'get list output info
        For countj = counti To reportQue.RowCount - 1
            ' Titles not supplied by the templates come from the second cell of the matching
            ' reportQue row, so counti here equals the number of template titles read.
            Quenames(countj) = reportQue.Rows(countj).Cells(1).Value.ToString()
        Next

        content = ""
        Dim finalstring As String = ""
        Dim totalscoreString As String = ""
        Dim TotalSocre As Double = 0
        Dim currrank As Integer = 0
        blank = 0
        dup = 0
        wrong = 0
        Dim currpage As Integer = 0
        Dim currentBarcode As Integer = 0
        show = 0
        ' Candidates per page; a non-numeric PageSize or one below 1 falls back to 1.
        If (IsNumeric(PageSize.Text)) Then
            currpage = CInt(PageSize.Text)
        End If
        If currpage < 1 Then currpage = 1
        countj = 0
        For counti = 0 To total - 1

            totalscoreString = ""
            TotalSocre = 0
            wrong = 0
            blank = 0
            dup = 0
            show = 0

            ' Rows whose isanswer cell is "1" are skipped entirely: they produce no output and do
            ' not advance currentBarcode.
            If reportdatalist.Rows(counti).Cells("isanswer").Value.ToString() <> "1" Then

                'first define output value for pagination
                Dim rowid As Integer = CInt(reportdatalist.Rows(counti).Cells("id").Value.ToString())
                currrank = GetRank(rowid)

                ' [$id] shows the column named in Identity when one is chosen, otherwise the id
                ' column.
                If Identity.Text <> "" Then
                    finalstring = Replace(loopstring, "[$id]", reportdatalist.Rows(counti).Cells(Identity.Text).Value.ToString())
                Else
                    finalstring = Replace(loopstring, "[$id]", reportdatalist.Rows(counti).Cells("id").Value.ToString())
                End If


                ' ctn is the candidate's PDF header cell with a purple bottom rule; it collects
                ' the additional values or, if none apply, the identity value.
                Dim ctn As PdfPCell = New PdfPCell()
                Dim para As Paragraph = New Paragraph()
                Dim namecount As Integer = 0
                ctn.BorderWidth = 0
                ctn.BorderWidthBottom = 2
                ctn.BorderColorBottom = New BaseColor(128, 100, 162)
                ctn.PaddingBottom = 7
                ctn.NoWrap = True

                'define additional search value
                Dim tmp As String
                Dim tmp_Str As String = ""
                ' Each additionalvalue row pairs a placeholder token (cell 1) with a grid column
                ' name (cell 2), and the loop stops before the grid's last row; rows lacking
                ' either part add nothing to the PDF header.
                For t = 0 To Me.additionalvalue.RowCount - 2

                    tmp = additionalvalue.Rows(t).Cells(1).Value.ToString()
                    tmp_Str = ""
                    If Not additionalvalue.Rows(t).Cells(2).Value Is Nothing Then
                        tmp_Str = additionalvalue.Rows(t).Cells(2).Value.ToString()
                    End If


                    If tmp <> "" And tmp_Str <> "" Then
                        ' A cell holding "#IMAGE#" stands for a question image: PDF embeds it
                        ' through Doc.Img with the row's cell 1 value and the 1-based question
                        ' index, while HTML links the sheet gif under the paper's image folder. In
                        ' the PDF branch tmp_Str keeps the column name, so that name replaces the
                        ' token in the HTML string.
                        If (reportdatalist.Rows(counti).Cells(tmp_Str).Value.ToString() = "#IMAGE#") Then
                            If outformat = "pdf" Then
                                ctn.AddElement(Doc.Img(CInt(reportdatalist.Rows(counti).Cells(1).Value.ToString()), GetQueIndex(tmp_Str) + 1))
                            Else
                                tmp_Str = "<img src=""" + CurPaperConfig.PaperPath + "/image/QueImg/sheet_" + reportdatalist.Rows(counti).Cells(1).Value.ToString + "_" + GetQueName(GetQueIndex(tmp_Str)) + ".gif""/>"
                            End If
                        Else
                            tmp_Str = reportdatalist.Rows(counti).Cells(tmp_Str).Value.ToString()
                            If outformat = "pdf" Then
                                para.Add(New Phrase(tmp_Str, Doc.TitleFont))
                            End If
                        End If
                        namecount += 1
                    End If
                    ' A token whose column cell is empty is removed from the fragment, since
                    ' tmp_Str is then an empty string.
                    finalstring = Replace(finalstring, tmp, tmp_Str)
                Next
                ' With no additional value shown, the PDF header falls back to the identity column
                ' in bold orange, selecting the first Identity entry if none is chosen.
                If namecount = 0 And outformat = "pdf" Then
                    If Identity.Text = "" Then
                        Identity.SelectedIndex = 0
                    End If
                    para.Add(New Phrase(reportdatalist.Rows(counti).Cells(Identity.Text).Value.ToString(), Doc.CellFont(New BaseColor(227, 108, 10), 10, True)))
                End If
                If outformat = "pdf" Then
                    ctn.AddElement(para)
                    ' Tables are rebuilt for each candidate: tb wraps tbcell, which stacks the
                    ' header cell, the four-column answer table cb1 and a coloured spacer band.
                    tb = New PdfPTable(1)
                    tb.WidthPercentage = 100
                    tb.DefaultCell.Padding = 0
                    tb.DefaultCell.BorderWidth = 0
                    tbcell = New PdfPTable(1)
                    cb1 = New PdfPTable(4)
                    tbcell.WidthPercentage = 100
                    tbcell.SetWidths(New Integer() { _
                                                  900 _
                                                  })
                    tbcell.DefaultCell.Padding = 0
                    tbcell.DefaultCell.BorderWidth = 0
                    tbcell.DefaultCell.BorderWidthBottom = 2
                    tbcell.DefaultCell.BorderColorBottom = New BaseColor(128, 100, 162)
                    tbcell.DefaultCell.PaddingBottom = 7
                    tbcell.AddCell(ctn)
                    ' AddCell with a PdfPCell uses that cell's own settings; these new defaults
                    ' govern cells later added from tables, here cb1.
                    tbcell.DefaultCell.BorderWidth = 0
                    tbcell.DefaultCell.BorderWidthBottom = 0
                    tbcell.DefaultCell.BorderColorBottom = New BaseColor(255, 255, 255)
                    tbcell.DefaultCell.BorderColorRight = New BaseColor(128, 100, 162)
                    tbcell.DefaultCell.BorderWidthRight = 0.5
                    cb1.DefaultCell.BorderWidth = 0
                    cb1.DefaultCell.Padding = 1                  'Cell inner padding
                    cb1.DefaultCell.PaddingBottom = 4              'Cell padding bottom
                    cb1.HorizontalAlignment = Element.ALIGN_CENTER
                    cb1.WidthPercentage = 100                              'Width 100%
                End If


                'end output value
                Dim thescore As Double
                Dim ret As AddSpecQue.ReportQue
                'get output score
                Dim dict As New Dictionary(Of String, Double)

                For countj = 0 To reportQue.RowCount - 1
                    Dim isnormalQue As Boolean = True
                    If countj < PaperColumnCount Then
                        ' Image-type columns are neither scored here nor listed in the output.
                        isnormalQue = Not (CurPaperConfig.StructureRow.Cell(countj).Type = DataCell.DataType.image)
                        If isnormalQue Then thescore = GetQueScore(Quenames(countj), reportdatalist.Rows(counti).Cells(Quenames(countj)).Value.ToString)
                    Else
                        ret = GetSpecQueByName(Quenames(countj))
                        thescore = GetSqecQueScore(ret, dict)
                    End If
                    dict.Add(Quenames(countj), thescore)

                    ' Only questions passing QueNeedOutput, and not image columns, are totalled,
                    ' counted and listed; special questions are listed with an empty answer.
                    If QueNeedOutput(Quenames(countj)) And isnormalQue Then
                        Dim the_answer As String = ""
                        If countj < PaperColumnCount Then
                            the_answer = reportdatalist.Rows(counti).Cells(Quenames(countj)).Value.ToString                                'User paper select or fill
                            ' A blank or duplicate answer raises the blank or dup figure and
                            ' clears the candidate's flag used for the perfect count.
                            If IsBlankValue(reportdatalist.Rows(counti).Cells(Quenames(countj)).Value.ToString) Then
                                blank += 1
                                showquestion(counti) = False
                            End If
                            If IsDupValue(reportdatalist.Rows(counti).Cells(Quenames(countj)).Value.ToString) Then
                                dup += 1
                                showquestion(counti) = False
                            End If
                        End If
                        ' TotalSocre is reset for each candidate, so every candidate's
                        ' [$totalscore] is that candidate's own sum.
                        TotalSocre += thescore
                        totalscoreString = totalscoreString + Replace(total_score_str, "[$value]", Quenames(countj) + " : <strong>" + the_answer + "(" + CStr(thescore) + ")</strong><br />")

                        ' wrong rises for every listed question whatever its score, so [$wrong]
                        ' equals the number of listed questions.
                        wrong += 1
                        If outformat = "pdf" Then
                            Dim rowcolor As BaseColor

                            ' line_color advances at the start of each group of four cells, giving
                            ' alternating light-blue and white rows, and it is not reset between
                            ' candidates. Example from a fresh start: cells 0 to 3 get line_color
                            ' 1 (blue), cells 4 to 7 get 2 (white).
                            If show Mod 4 = 0 Then
                                line_color += 1 'add line color
                            End If

                            If line_color Mod 2 = 1 Then
                                rowcolor = New BaseColor(242, 249, 251)
                            Else
                                rowcolor = New BaseColor(255, 255, 255)
                            End If
                            cb1.DefaultCell.BackgroundColor = rowcolor
                            cb1.AddCell(New Phrase(Quenames(countj) + " : " + the_answer + "(" + CStr(thescore) + ")", Doc.NormalFont))
                        End If

                        show += 1
                    End If

                Next

                ' [$totalscore] and [$userscore] both receive the summed score of the listed
                ' questions.
                finalstring = Replace(finalstring, "[$totalscore]", TotalSocre.ToString)
                finalstring = Replace(finalstring, "[$userscore]", TotalSocre.ToString)
                finalstring = Replace(finalstring, "[$dup]", dup.ToString)
                finalstring = Replace(finalstring, "[$blank]", blank.ToString)
                finalstring = Replace(finalstring, "[$wrong]", wrong.ToString)
                If Me.showrank_1.Checked Then
                    finalstring = Replace(finalstring, "[$rank]", currrank.ToString)
                Else
                    finalstring = Replace(finalstring, "[$rank]", "")
                End If

                ' The whole [$que] block is swapped for the concatenated per-question fragments.
                finalstring = Regex.Replace(finalstring, "\[\$que\](.*)\[\/\$que\]", totalscoreString)

                ' currentBarcode counts written candidates. With currpage 3, the PDF starts a new
                ' page before candidates 4, 7, 10, and the HTML gets a breaker image after
                ' candidates 3, 6, 9 unless currentBarcode has reached total.
                currentBarcode += 1
                If ((currentBarcode - 1) Mod currpage) = 0 And currentBarcode > 1 And outformat = "pdf" Then
                    Doc.NewPage()
                End If
                If currentBarcode Mod currpage = 0 And currentBarcode < total Then
                    finalstring = Replace(finalstring, "[$pagebreaker]", "<img class=""breaker"" />")
                Else
                    finalstring = Replace(finalstring, "[$pagebreaker]", "")
                End If
                'End output info
                If outformat = "pdf" Then
                    ' CompleteRow fills the unfinished last row of the four-column table with
                    ' default cells so its final answers are rendered.
                    cb1.CompleteRow()              'Skip a cell
                    tbcell.AddCell(cb1)     'Spans 1 column and 1 row
                    Dim cenemptycell As PdfPCell = New PdfPCell()
                    cenemptycell.Colspan = 2
                    cenemptycell.Padding = -2
                    cenemptycell.BorderWidth = 0
                    cenemptycell.BackgroundColor = New BaseColor(182, 221, 232)
                    cenemptycell.AddElement(New Phrase(" ", Doc.NormalFont))
                    tbcell.AddCell(cenemptycell)
                    tb.AddCell(tbcell)
                    Doc.Add(tb)
                    ' A blank paragraph separates consecutive candidate blocks.
                    Doc.Add(New Paragraph("  "))
                End If

                ' In PDF mode the HTML fragment is still built and appended here but never
                ' written.
                content += finalstring
            End If
        Next

        counti = 0

        ' pc counts the written candidates whose flag stayed True, those without a blank or
        ' duplicate answer.
        While counti <> currentBarcode
            If showquestion(counti) = True Then
                pc += 1
            End If
            counti = counti + 1
        End While
        tempfilestring = Replace(tempfilestring, "[$title]", outputtitle.Text)
        tempfilestring = Replace(tempfilestring, "[$total]", total.ToString())
        tempfilestring = Replace(tempfilestring, "[$perfect]", pc.ToString())
        ' [$error] is total minus the perfect count over all grid rows, whereas the PDF summary
        ' below uses currentBarcode.
        tempfilestring = Replace(tempfilestring, "[$error]", (total - pc).ToString())
        tempfilestring = Replace(tempfilestring, "[$date]", Now.Date.ToString)
        tempfilestring = Replace(tempfilestring, "[$finalloopstring]", content)
        If outformat = "pdf" Then

            cb1 = New PdfPTable(1)
            cb1.WidthPercentage = 100
            cb1.DefaultCell.BorderColorTop = New BaseColor(227, 108, 10)
            cb1.DefaultCell.BorderColorBottom = New BaseColor(227, 108, 10)
            cb1.DefaultCell.BorderWidthTop = 1
            cb1.DefaultCell.BorderWidthBottom = 1
            Dim emptycell As PdfPCell = New PdfPCell()
            emptycell.BorderWidth = 0
            emptycell.BackgroundColor = New BaseColor(255, 255, 255)
            emptycell.BorderColorTop = New BaseColor(227, 108, 10)
            emptycell.BorderColorBottom = New BaseColor(227, 108, 10)
            emptycell.BorderWidthTop = 1
            emptycell.BorderWidthBottom = 1
            emptycell.PaddingBottom = 8
            emptycell.HorizontalAlignment = Element.ALIGN_CENTER
            ' The PDF ends with a summary line from resource Text28, filled with the written
            ' count, the perfect count, their difference and the current time.
            emptycell.AddElement(New Phrase(String.Format(My.Resources.Text28, currentBarcode.ToString, pc.ToString, (currentBarcode - pc).ToString, Now.ToString), Doc.NormalFont))
            cb1.AddCell(emptycell)
            Doc.Add(cb1)
            Doc.Save()
        Else
            ' The old file is deleted first so AppendAllText writes the report into a new file
            ' rather than after earlier contents.
            System.IO.File.Delete(savepath.Text)
            System.IO.File.AppendAllText(savepath.Text, tempfilestring)
        End If


        ' On confirmation the saved file is opened with Process.Start after backslashes are turned
        ' into forward slashes; a failure is shown in a message instead of being thrown.
        If MsgBox(My.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                System.Diagnostics.Process.Start(Replace(savepath.Text, "\", "/"))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub


End Class
