' Builds a report of how often each option of each question was chosen, and writes it either as
' HTML from a template or as a PDF through PdfDoc. The HTML template is split into a loop block
' with even and odd row blocks, and the paper's XML template pages supply question titles and
' option values. Arrays indexed by question position (counter, optcontent, OptCount, tmpoptcount)
' are filled while the XML is read, then used by the counting pass and the output pass. The
' answer-key row found by GetAnsRowIndex and the structure row are read by position, so they rely
' on the XML order. Rows with a blank or duplicate mark are left out of the perfect count.
Imports iTextSharp.text

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and reads everything from the form. That means outputformat, savepath,
    ''' outputtitle, PageSize, mydatagrid, reportdatalist and CurPaperConfig. A missing HTML
    ''' template or a missing first paper page shows a message box and ends the method instead of
    ''' raising an error.
    ''' </summary>
    Private Sub Report_2_1()
        Dim ReportTemplateID As Integer = 1
        Dim ItemIndex As Integer = 0
        Dim OptionIndex As Integer = 0
        Dim GroupTotal As Integer = 0
        Dim CorrectStudent As Integer = 0

        Dim report_temp_even, report_temp_odd As String

        Dim tmpstring, resultstring, additionalstring, SingleOptionStr, StudentAnswerStr() As String

        ' Holds the background colour of the current option row. It is set for each option only in
        ' PDF mode and alternates with the parity of the option index.
        Dim tmp_odd As iTextSharp.text.BaseColor   'For PDF export only
        Dim MyTitle As System.Xml.XmlNode
        Dim MyOption As System.Xml.XmlNode
        Dim MyPDF As PdfDoc


        Dim tmptitle As String

        Dim tmpstarcolor, bartitle As String

        Dim OptionIndexTotal As Integer
        Dim process_type As String
        Dim OptCount() As Integer
        Dim counter(,) As Integer

        Dim tmpoptcount() As String
        Dim tmpstarvalue() As Double
        Dim optcontent(,) As String

        Dim StudentID As Integer
        ' Indexed by row of reportdatalist, not by question. An entry stays True until that row
        ' shows a blank or duplicate mark on any question.
        Dim QueNeedOut() As Boolean

        Dim StunumTotal, StunumCorrect, StuNumWrong As Integer

        process_type = "html"
        GroupTotal = 0
        ' The first four columns of mydatagrid are not questions, so the rest are taken as the
        ' question count. The answer-key read below uses the same offset of four.
        OptionIndexTotal = mydatagrid.ColumnCount - 4

        Dim contpdf As New iTextSharp.text.pdf.PdfPTable(4)
        Dim titlepdf As New iTextSharp.text.pdf.PdfPTable(1)

        ' Only the existence of the HTML template is checked. The template is read even in PDF
        ' mode, because the placeholders and counts are built from it either way.
        If IO.File.Exists(Application.StartupPath & "/template/temp_" & ReportTemplateID & ".html") = False Then
            MsgBox(My.Resources.Msg28)
            Exit Sub
        End If
        ' IndexOf must be greater than zero, so ".pdf" has to appear after the first character.
        ' MyPDF is created only in this branch, and every later use of it is guarded by
        ' process_type.
        If outputformat.Text.IndexOf(".pdf") > 0 Then
            process_type = "pdf"
            MyPDF = New PdfDoc(Me.savepath.Text, Me.outputtitle.Text)
        Else
            ' In HTML mode the save path keeps its folder and name but gets the .html extension,
            ' for example report.txt becomes report.html.
            savepath.Text = IO.Path.ChangeExtension(savepath.Text, ".html")
        End If

        'This part reads the pre-defined report template file and then begins the output process
        Dim Report_Temp As String = IO.File.ReadAllText(Application.StartupPath & "/template/temp_" & ReportTemplateID & ".html").Replace(vbCrLf, "")

        ' CRLF pairs were removed when the template was read, so the greedy (.*) can span what
        ' were several lines. A bare LF would still stop the match. The match runs from the first
        ' opening tag to the last closing tag. The loop block is cut out once and replaced by
        ' [$finalloopstring], which is filled at the end. The [$info] block is dropped.
        Dim loop_area As String = System.Text.RegularExpressions.Regex.Match(Report_Temp, "\[\$loop_area\](.*)\[\/\$loop_area\]", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
        Report_Temp = System.Text.RegularExpressions.Regex.Replace(Report_Temp, "\[\$loop_area\](.*)\[\/\$loop_area\]", "[$finalloopstring]")
        Report_Temp = System.Text.RegularExpressions.Regex.Replace(Report_Temp, "\[\$info\](.*)\[\/\$info\]", "")

        resultstring = ""
        tmpstarcolor = ""
        additionalstring = ""


        ' The even and odd row blocks are taken out of the loop block. The even block is removed.
        ' The odd block's place becomes [$additionalstring], which later receives every option row
        ' of a question, even and odd alike.
        report_temp_even = System.Text.RegularExpressions.Regex.Match(loop_area, "\[\$even_line\](.*)\[\/\$even_line\]", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
        report_temp_odd = System.Text.RegularExpressions.Regex.Match(loop_area, "\[\$odd_line\](.*)\[\/\$odd_line\]", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
        loop_area = System.Text.RegularExpressions.Regex.Replace(loop_area, "\[\$even_line\](.*)\[\/\$even_line\]", "")
        loop_area = System.Text.RegularExpressions.Regex.Replace(loop_area, "\[\$odd_line\](.*)\[\/\$odd_line\]", "[$additionalstring]")

        ItemIndex = 0
        OptionIndex = 0
        StunumCorrect = 0
        tmpstring = ""
        SingleOptionStr = ""

        ' A row index into mydatagrid. Any value below zero means no answer key was found, and
        ' then no option is highlighted.
        StudentID = GetAnsRowIndex()

        GroupTotal = reportdatalist.Rows.Count        'The number of students

        'Declare a two dimentioned array to store the counting result
        ReDim counter(OptionIndexTotal, 100)
        ' VB upper bounds are inclusive, so there are OptionIndexTotal + 1 question rows with 101
        ' option slots each.
        ReDim optcontent(OptionIndexTotal, 100)
        ReDim OptCount(OptionIndexTotal)
        ReDim tmpoptcount(OptionIndexTotal)

        'START the option initiation
        ReDim StudentAnswerStr(OptionIndexTotal)

        'Giving out an array to store the correct answers for every question
        'END of the option initiation
        ReDim QueNeedOut(GroupTotal - 1)

        ' Every row starts out counted as perfect and is cleared later if it shows a blank or
        ' duplicate mark.
        While Not ItemIndex = GroupTotal
            QueNeedOut(ItemIndex) = True
            ItemIndex = ItemIndex + 1
        End While

        ItemIndex = 0

        Dim Templateindex As Integer = 1

        ' ItemIndex is not reset per page, so question numbering continues across pages. A page
        ' that fails to load ends the scan, and only a failure on the first page stops the report.
        For Templateindex = 1 To CurPaperConfig.TotalTempate

            Dim TempRoot As New System.Xml.XmlDocument
            Dim MyItem As System.Xml.XmlNode

            Try
                TempRoot.Load(CurPaperConfig.PaperPath & "\template_p" & Templateindex & ".tmp")
            Catch ex As Exception
                If Templateindex = 1 Then
                    MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
                    Exit Sub
                End If
                Exit For
            End Try

            For Each MyItem In TempRoot.SelectNodes("//itemlist/item")
                OptionIndex = 0
                OptCount(ItemIndex) = 0

                ' The title doubles as the column name in reportdatalist and as the key passed to
                ' QueNeedOutput and the weight and score lookups.
                tmpoptcount(ItemIndex) = MyItem.SelectSingleNode("title").InnerText

                For Each MyOption In MyItem.SelectNodes("boxlist/box")
                    optcontent(ItemIndex, OptionIndex) = MyOption.SelectSingleNode("value").InnerText
                    counter(ItemIndex, OptionIndex) = 0
                    OptCount(ItemIndex) += 1
                    OptionIndex += 1
                Next
                ' Two pseudo options follow the real ones: blankString, then dupString. For
                ' options A, B and C, slots 0 to 2 hold those, slot 3 is blank, slot 4 is
                ' duplicate, and OptCount becomes 5.
                counter(ItemIndex, OptionIndex) = 0
                optcontent(ItemIndex, OptionIndex) = blankString

                counter(ItemIndex, OptionIndex + 1) = 0
                optcontent(ItemIndex, OptionIndex + 1) = dupString
                OptCount(ItemIndex) += 2

                ItemIndex += 1
            Next
        Next


        ' The answer row's cells are read with the same four-column offset. Each entry is later
        ' compared whole against each option value.
        If StudentID > -1 Then
            For OptionIndex = 0 To OptionIndexTotal - 1
                StudentAnswerStr(OptionIndex) = Me.mydatagrid.Rows(StudentID).Cells(OptionIndex + 4).Value.ToString
            Next
        End If

        ItemIndex = 0

        Dim IsEven As Boolean = True
        Dim RowScore() As Double
        Dim MaxScore() As Double
        ReDim RowScore(OptionIndexTotal - 1)
        ReDim MaxScore(OptionIndexTotal - 1)

        ' The outer loop runs over questions and the inner loop over rows of reportdatalist.
        ' OptionIndex is reused as the row index and StunumCorrect as the option slot.
        While Not ItemIndex = OptionIndexTotal
            OptionIndex = 0
            RowScore(ItemIndex) = 0
            While Not OptionIndex = GroupTotal

                ' Rows flagged isanswer "1" are answer keys and are not counted in any option.
                If Not reportdatalist.Rows(OptionIndex).Cells("isanswer").Value.ToString = "1" Then
                    StunumCorrect = 0

                    While Not StunumCorrect = OptCount(ItemIndex)
                        ' Wrapping both sides in commas counts every option in a multi-choice cell
                        ' and avoids partial matches. The cell "A,C" becomes ",A,C,", which
                        ' contains ",A," and ",C," but not ",AC,". A cell equal to blankString or
                        ' dupString lands in its pseudo slot through the same test.
                        If InStr("," & reportdatalist.Rows(OptionIndex).Cells(tmpoptcount(ItemIndex)).Value.ToString & ",", "," & optcontent(ItemIndex, StunumCorrect) & ",") > 0 Then
                            counter(ItemIndex, StunumCorrect) += 1
                        End If
                        StunumCorrect = StunumCorrect + 1
                    End While


                    '20110207 Add a new function for black question and dup question
                    If IsBlankValue(reportdatalist.Rows(OptionIndex).Cells(tmpoptcount(ItemIndex)).Value.ToString) Then
                        ' A blank or duplicate mark on any question removes the student from the
                        ' [$perfect] count. A label in the current language was already counted
                        ' by the loop above; one in another language is counted here.
                        QueNeedOut(OptionIndex) = False
                        ' After the option loop, StunumCorrect equals OptCount, so StunumCorrect -
                        ' 2 is the blank slot and StunumCorrect - 1 the duplicate slot. With
                        ' OptCount 5 these are slots 3 and 4.
                        If reportdatalist.Rows(OptionIndex).Cells(tmpoptcount(ItemIndex)).Value.ToString <> blankString Then counter(ItemIndex, StunumCorrect - 2) += 1
                    End If
                    If IsDupValue(reportdatalist.Rows(OptionIndex).Cells(tmpoptcount(ItemIndex)).Value.ToString) Then
                        QueNeedOut(OptionIndex) = False
                        If reportdatalist.Rows(OptionIndex).Cells(tmpoptcount(ItemIndex)).Value.ToString <> dupString Then counter(ItemIndex, StunumCorrect - 1) += 1
                    End If
                    RowScore(ItemIndex) = GetOptionWeight(tmpoptcount(ItemIndex), reportdatalist.Rows(OptionIndex).Cells(tmpoptcount(ItemIndex)).Value.ToString()) * GetQueScore(tmpoptcount(ItemIndex), reportdatalist.Rows(OptionIndex).Cells(tmpoptcount(ItemIndex)).Value.ToString())
                End If

                OptionIndex += 1
            End While

            If GroupTotal > 0 Then
                RowScore(ItemIndex) = RowScore(ItemIndex) / GroupTotal 'Calculate the average score
            End If

            ItemIndex += 1

        End While

        Dim QueLineCount As Integer = 0
        Dim PageSizeNumber As Integer = 0

        tmptitle = ""

        ' Questions per page come from PageSize. Text that is not numeric, or a value below 1,
        ' falls back to 5.
        If IsNumeric(PageSize.Text) Then PageSizeNumber = PageSize.Text
        If PageSizeNumber < 1 Then PageSizeNumber = 5

        ItemIndex = 0

        While Not ItemIndex = OptionIndexTotal

            ' Only questions accepted by QueNeedOutput produce a block, and QueLineCount counts
            ' just those for paging. [$id] uses the question's overall position, so skipped
            ' questions leave gaps in the numbering.
            If QueNeedOutput(tmpoptcount(ItemIndex)) Then
                OptionIndex = 0
                QueLineCount += 1

                tmpstarcolor = ""
                tmpstring = Replace(loop_area, "[$id]", (ItemIndex + 1).ToString)
                tmpstring = Replace(tmpstring, "[$que_title]", tmpoptcount(ItemIndex))


                ' Each question gets a fresh single-column wrapper holding a fresh four-column
                ' table. The table is then filled with a title row, a header row and one row per
                ' option.
                If process_type = "pdf" Then
                    titlepdf = New iTextSharp.text.pdf.PdfPTable(1)

                    titlepdf.WidthPercentage = 100

                    titlepdf.DefaultCell.BorderWidth = 0
                    contpdf = New iTextSharp.text.pdf.PdfPTable(4)
                    ' The four columns hold the option label, the bar, the count and the
                    ' percentage, in a 4:2:1:1 width ratio.
                    contpdf.SetWidths(New Integer() {400, 200, 100, 100})

                    contpdf.WidthPercentage = 100

                    contpdf.DefaultCell.BorderWidth = 0
                    contpdf.DefaultCell.Padding = 2
                    contpdf.HorizontalAlignment = 1

                    Dim cc As New iTextSharp.text.pdf.PdfPCell
                    cc.PaddingTop = -2
                    cc.PaddingBottom = 5

                    ' The title cell spans all four columns and shows Text30 and the question
                    ' title in white bold on a dark red background.
                    cc.AddElement(New iTextSharp.text.Phrase(My.Resources.Text30 & ":" & tmpoptcount(ItemIndex), MyPDF.CellFont(New iTextSharp.text.BaseColor(255, 255, 255), 10, True)))
                    cc.BackgroundColor = New iTextSharp.text.BaseColor(158, 58, 56)
                    cc.BorderWidth = 0
                    cc.Colspan = 4
                    contpdf.AddCell(cc)

                    contpdf.DefaultCell.BackgroundColor = New iTextSharp.text.BaseColor(219, 229, 241)

                    contpdf.AddCell(New Phrase(" ", MyPDF.NormalFont))
                    contpdf.AddCell(New Phrase(My.Resources.Text32, MyPDF.NormalFont))
                    contpdf.AddCell(New Phrase(My.Resources.Text31, MyPDF.NormalFont))
                    contpdf.AddCell(New Phrase(My.Resources.Text32, MyPDF.NormalFont))

                End If
                ' Image questions list one picture per row instead of option counts. Each path is
                ' built from the row's second cell and GetQueName for this question.
                If CurPaperConfig.StructureRow.Cell(ItemIndex).Type = DataCell.DataType.image Then

                    tmpstarcolor = "<ul class=""imglist"">"
                    For studentIndex As Integer = 0 To reportdatalist.RowCount - 1
                        If process_type = "pdf" Then
                            contpdf.AddCell(MyPDF.ImgCell(4, reportdatalist.Rows(studentIndex).Cells(1).Value.ToString(), ItemIndex + 1))
                        End If
                        tmpstarcolor += "<li><img src=""" & CurPaperConfig.PaperPath & "/image/QueImg/sheet_" & reportdatalist.Rows(studentIndex).Cells(1).Value.ToString & "_" & GetQueName(ItemIndex) & ".gif""/></li>"
                    Next
                    tmpstarcolor += "</ul>"

                    ' The whole image list goes into a single odd-row block, with the count and
                    ' percentage placeholders emptied.
                    tmpstarcolor = Replace(Replace(Replace(report_temp_odd, "[$opt]", tmpstarcolor), "[$opt_total]", ""), "[$opt_percent]", "")

                Else

                    While Not OptionIndex = OptCount(ItemIndex)
                        ' Only real options get the numbered Text33 prefix. The last two slots,
                        ' blank and duplicate, show their value alone.
                        If OptionIndex < OptCount(ItemIndex) - 2 Then
                            SingleOptionStr = My.Resources.Text33 & (OptionIndex + 1) & " ："
                        Else
                            SingleOptionStr = ""
                        End If

                        '20110208 Add a new function for black question and dup question
                        If OptionIndex Mod 2 = 1 Then
                            If process_type = "pdf" Then tmp_odd = New iTextSharp.text.BaseColor(219, 229, 241)
                            ' An option is wrapped in the "ans" link class only when the
                            ' answer-key cell equals its value exactly. A multi-option key such as
                            ' "A,C" therefore highlights no single option.
                            If StudentAnswerStr(ItemIndex) = optcontent(ItemIndex, OptionIndex) Then
                                ' The percentage uses every row of reportdatalist as the
                                ' denominator and is rounded to two places. For example, 7 of 20
                                ' gives 35.
                                tmpstarcolor = tmpstarcolor & Replace(Replace(Replace(report_temp_odd, "[$opt]", "<a class=""ans"">" & SingleOptionStr & optcontent(ItemIndex, OptionIndex) & "</a>"), "[$opt_total]", "<a class=""ans"">" & counter(ItemIndex, OptionIndex).ToString & "</a>"), "[$opt_percent]", Math.Round(counter(ItemIndex, OptionIndex) * 100 / GroupTotal, 2).ToString)
                            Else
                                tmpstarcolor = tmpstarcolor & Replace(Replace(Replace(report_temp_odd, "[$opt]", SingleOptionStr & optcontent(ItemIndex, OptionIndex)), "[$opt_total]", counter(ItemIndex, OptionIndex).ToString), "[$opt_percent]", Math.Round(counter(ItemIndex, OptionIndex) * 100 / GroupTotal, 2).ToString)
                            End If
                        Else
                            If process_type = "pdf" Then tmp_odd = New iTextSharp.text.BaseColor(237, 242, 248)
                            If StudentAnswerStr(ItemIndex) = optcontent(ItemIndex, OptionIndex) Then
                                tmpstarcolor = tmpstarcolor & Replace(Replace(Replace(report_temp_even, "[$opt]", "<a class=""ans"">" & SingleOptionStr & optcontent(ItemIndex, OptionIndex) & "</a>"), "[$opt_total]", "<a class=""ans"">" & counter(ItemIndex, OptionIndex).ToString & "</a>"), "[$opt_percent]", Math.Round(counter(ItemIndex, OptionIndex) * 100 / GroupTotal, 2).ToString)

                            Else
                                tmpstarcolor = tmpstarcolor & Replace(Replace(Replace(report_temp_even, "[$opt]", SingleOptionStr & optcontent(ItemIndex, OptionIndex)), "[$opt_total]", counter(ItemIndex, OptionIndex).ToString), "[$opt_percent]", Math.Round(counter(ItemIndex, OptionIndex) * 100 / GroupTotal, 2).ToString)
                            End If
                        End If

                        If process_type = "pdf" Then
                            contpdf.DefaultCell.BackgroundColor = tmp_odd
                            If StudentAnswerStr(ItemIndex) = optcontent(ItemIndex, OptionIndex) Then
                                contpdf.AddCell(New Paragraph("       " & SingleOptionStr & optcontent(ItemIndex, OptionIndex), MyPDF.CellFont(New iTextSharp.text.BaseColor(0, 0, 0), 10, True)))
                                ' The bar gets twice the percentage as an integer. For 7 of 20,
                                ' that is CInt(35) * 2 = 70. For 1 of 3, CInt(33.33) is 33, giving
                                ' 66.
                                contpdf.AddCell(MyPDF.BarTable(CInt(counter(ItemIndex, OptionIndex) * 100 / GroupTotal) * 2, False, "", MyPDF.CellFont(New iTextSharp.text.BaseColor(0, 0, 0), 11, True)))
                                contpdf.AddCell(New Paragraph(counter(ItemIndex, OptionIndex).ToString, MyPDF.CellFont(New iTextSharp.text.BaseColor(0, 0, 0), 11, True)))
                                contpdf.AddCell(New Paragraph(Math.Round(counter(ItemIndex, OptionIndex) * 100 / GroupTotal, 2).ToString & "%", MyPDF.CellFont(New iTextSharp.text.BaseColor(0, 0, 0), 11, True)))
                            Else
                                contpdf.AddCell(New Paragraph("       " & SingleOptionStr & optcontent(ItemIndex, OptionIndex), MyPDF.NormalFont))
                                contpdf.AddCell(MyPDF.BarTable(CInt(counter(ItemIndex, OptionIndex) * 100 / GroupTotal) * 2, False, "", MyPDF.TitleFont))
                                contpdf.AddCell(New Paragraph(counter(ItemIndex, OptionIndex).ToString, MyPDF.NormalFont))
                                contpdf.AddCell(New Paragraph(Math.Round(counter(ItemIndex, OptionIndex) * 100 / GroupTotal, 2).ToString & "%", MyPDF.NormalFont))
                            End If
                        End If
                        OptionIndex += 1
                    End While

                End If

                ' Each question's wrapper is added to the document with a blank paragraph after
                ' it. A new page starts after every PageSizeNumber printed questions while the
                ' printed count is below the total number of questions.
                If process_type = "pdf" Then
                    titlepdf.AddCell(contpdf)
                    MyPDF.Add(titlepdf)
                    MyPDF.Add(New Paragraph(" "))
                    If QueLineCount Mod PageSizeNumber = 0 And QueLineCount > 0 And QueLineCount < OptionIndexTotal Then

                        MyPDF.NewPage()
                    End If
                End If

                ' HTML uses the same condition as the PDF page break and puts a breaker image
                ' where the template has [$pagebreaker].
                If QueLineCount Mod PageSizeNumber = 0 And QueLineCount < OptionIndexTotal Then
                    tmpstring = Replace(tmpstring, "[$pagebreaker]", "<img class=""breaker"" />")
                Else
                    tmpstring = Replace(tmpstring, "[$pagebreaker]", "")
                End If

                ' The option rows built above replace the placeholder left where the odd-row block
                ' was, completing this question's block.
                tmpstring = Replace(tmpstring, "[$additionalstring]", tmpstarcolor)

                resultstring = resultstring & tmpstring

            End If
            ItemIndex = ItemIndex + 1
        End While

        ItemIndex = 0

        ' Rows flagged isanswer are skipped during counting, so their flag is never cleared and
        ' they are counted here too.
        While Not ItemIndex = GroupTotal
            If QueNeedOut(ItemIndex) Then CorrectStudent += 1
            ItemIndex += 1
        End While

        ' The summary tokens are replaced before the question blocks are inserted. Any of these
        ' tokens inside the loop block therefore stays unreplaced in the output.
        Report_Temp = Replace(Report_Temp, "[$title]", outputtitle.Text)
        Report_Temp = Replace(Report_Temp, "[$total]", GroupTotal.ToString)
        Report_Temp = Replace(Report_Temp, "[$perfect]", CorrectStudent.ToString)
        Report_Temp = Replace(Report_Temp, "[$error]", (GroupTotal - CorrectStudent).ToString)
        Report_Temp = Replace(Report_Temp, "[$date]", DateTime.Today.ToString)

        Report_Temp = Replace(Report_Temp, "[$finalloopstring]", resultstring)


        ' The PDF ends with a one-cell summary table with dark red rules above and below. The
        ' document is then saved through PdfDoc.
        If process_type = "pdf" Then
            contpdf = New iTextSharp.text.pdf.PdfPTable(1)

            contpdf.WidthPercentage = 100
            contpdf.DefaultCell.BorderColorTop = New iTextSharp.text.BaseColor(158, 58, 56)
            contpdf.DefaultCell.BorderColorBottom = New iTextSharp.text.BaseColor(158, 58, 56)
            contpdf.DefaultCell.BorderWidthTop = 1
            contpdf.DefaultCell.BorderWidthBottom = 1

            Dim cellsum As New iTextSharp.text.pdf.PdfPCell

            cellsum.BorderWidth = 0
            cellsum.BackgroundColor = New iTextSharp.text.BaseColor(255, 255, 255)
            cellsum.BorderColorTop = New iTextSharp.text.BaseColor(158, 58, 56)
            cellsum.BorderColorBottom = New iTextSharp.text.BaseColor(158, 58, 56)
            cellsum.BorderWidthTop = 1
            cellsum.BorderWidthBottom = 1

            cellsum.PaddingBottom = 8
            cellsum.HorizontalAlignment = 1

            ' Text28 receives, in order, the total rows, the perfect count, the remainder and the
            ' current time.
            cellsum.AddElement(New Phrase(String.Format(My.Resources.Text28, GroupTotal.ToString, CorrectStudent.ToString, (GroupTotal - CorrectStudent).ToString, Now.ToString), MyPDF.NormalFont))
            contpdf.AddCell(cellsum)


            MyPDF.Add(contpdf)
            MyPDF.Save()

        Else
            ' Deleting first makes the append write a new file rather than adding to an old
            ' report. File.Delete does not fail when the file is absent.
            IO.File.Delete(savepath.Text)
            IO.File.AppendAllText(savepath.Text, Report_Temp)
        End If

        'Export the file to a flat file and call the default program to open it.

        If MsgBox(My.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                ' Backslashes are turned into forward slashes before the file is handed to the
                ' shell. Any failure to open it is shown to the user instead of being raised.
                System.Diagnostics.Process.Start(Replace(savepath.Text, "\", "/"))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If

    End Sub


End Class
