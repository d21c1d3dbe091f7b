' Builds a per-student score summary from the report grid and writes it as HTML, PDF or Excel,
' picked by the extension text in outputformat. Report_1_1 reads the HTML template and the paper's
' template_pN.tmp item lists, finds the answer-key row through GetAnsRowIndex, and tallies option
' counts across all rows. A second pass over the non-key rows scores each one against the key,
' filling the even/odd line template and, in PDF or xls mode, a six-column table or a DataTable
' row in the same step. Totals and the perfect count then go into the page template, and the file
' is saved and can be opened.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub Report_1_1()
        ' Selects the template file temp_3.html; only its presence is checked before any other
        ' work starts.
        Dim i As Integer = 3
        Dim rowcount As Integer = 0
        Dim perfect As Integer = 0
        ' The first four grid columns are not questions, so question k sits in column k + 4, as
        ' read from the key row further down.
        Dim quecount As Integer = mydatagrid.ColumnCount - 4

        Dim LoopString As String
        Dim EvenUnitString As String
        Dim OddUnitString As String

        Dim OriHtmlString As String

        Dim dimmyquestion() As String
        Dim quepointer As Integer
        Dim stuvaluearr As String
        Dim stucountpointer As Integer
        Dim TmpStuIdArray(,) As String
        Dim TmpStuPortArray() As String
        Dim TmpstuAnswerIndexArr(,) As Integer
        Dim TmpstuNumArray() As Integer
        Dim stu_que_index_pointer As Integer
        Dim UniqueStuArray() As Boolean
        Dim yy As String
        Dim studentpointer As Integer
        Dim para_j As Integer
        Dim para_k As Integer
        Dim tmpotherstring2 As String
        Dim rankstring As String
        Dim rankinteger As Integer

        '成绩项
        Dim totalscore As Double
        Dim userscore As Double
        Dim userrank As Integer
        Dim total_dup As Integer
        Dim total_blank As Integer
        Dim total_wrong As Integer
        Dim louting_que_index As Integer
        Dim firsttime As Boolean

        Dim eachstring As String
        Dim senceString As String
        Dim UnitString_1 As String

        Dim pagesizevalue As Integer

        ' A missing template stops the report before any PDF file or table is created, so nothing
        ' needs disposing here.
        If Not File.Exists(Application.StartupPath & "/template/temp_" & i & ".html") Then
            MsgBox(My.Resources.Resources.Msg28)
            Exit Sub
        End If

        'XLS OR PDF OUTPUT
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add("Data")
        Dim OutPut_Mode As String = "html"
        Dim pdf As PdfDoc = Nothing
        Dim pdftab As New PdfPTable(6)
        ' The output mode is chosen by where ".pdf" or ".xls" is found in the lowercased format
        ' text; anything else leaves the HTML default.
        If outputformat.Text.ToLower().IndexOf(".pdf") > 0 Then
            OutPut_Mode = "pdf"
            pdf = New PdfDoc(savepath.Text, outputtitle.Text)

            ' Relative widths: the first column gets 150 of 650 units, about 23% of the page
            ' width, and the five number columns share the rest equally.
            pdftab.SetWidths(New Integer() {150, 100, 100, 100, 100, 100})
            pdftab.WidthPercentage = 100
            pdftab.DefaultCell.BorderWidth = 0
            pdftab.DefaultCell.Padding = 3
            pdftab.HorizontalAlignment = 1

            ' Only the header row is drawn with the orange top and bottom rules; they are switched
            ' off again once the six header cells are added.
            pdftab.DefaultCell.BorderColorTop = New BaseColor(227, 108, 10)
            pdftab.DefaultCell.BorderColorBottom = New BaseColor(227, 108, 10)
            pdftab.DefaultCell.BorderWidthTop = 1
            pdftab.DefaultCell.BorderWidthBottom = 1

            Dim titlefont As iTextSharp.text.Font = pdf.CellFont(New BaseColor(227, 108, 10), 10, True)

            pdftab.DefaultCell.BackgroundColor = New BaseColor(255, 255, 255)
            pdftab.AddCell(New Paragraph(My.Resources.Resources.Text24, titlefont))
            pdftab.AddCell(New Paragraph(My.Resources.Resources.DupString, titlefont))
            pdftab.AddCell(New Paragraph(My.Resources.Resources.BlankString, titlefont))
            pdftab.AddCell(New Paragraph(My.Resources.Resources.Text25, titlefont))
            pdftab.AddCell(New Paragraph(My.Resources.Resources.Text26, titlefont))
            pdftab.AddCell(New Paragraph(My.Resources.Resources.Text27, titlefont))


            ' Data rows added later inherit these zero borders and get their colour per row
            ' instead.
            pdftab.DefaultCell.BorderWidthTop = 0
            pdftab.DefaultCell.BorderWidthBottom = 0
        ElseIf outputformat.Text.ToLower().IndexOf(".xls") > 0 Then
            OutPut_Mode = "xls"
            ' The xls columns mirror the six PDF header cells, so each DataRow filled later uses
            ' positions 0 to 5 in the same order.
            dt.Columns.Add(My.Resources.Resources.Text24)
            dt.Columns.Add(My.Resources.Resources.DupString)
            dt.Columns.Add(My.Resources.Resources.BlankString)
            dt.Columns.Add(My.Resources.Resources.Text25)
            dt.Columns.Add(My.Resources.Resources.Text26)
            dt.Columns.Add(My.Resources.Resources.Text27)
        End If

        'get temp_id.html
        OriHtmlString = File.ReadAllText(Application.StartupPath & "/template/temp_" & i & ".html").Replace(vbCrLf, "")
        ' Removing CRLF first lets the greedy (.*) span the whole loop block, because . does not
        ' match a newline without Singleline.
        LoopString = Regex.Match(OriHtmlString, "\[\$loop_area\](.*)\[\/\$loop_area\]", RegexOptions.IgnoreCase).Groups(1).Value
        ' The loop block is swapped for a marker that is later replaced by the concatenated rows,
        ' and the info block is dropped completely.
        OriHtmlString = Regex.Replace(OriHtmlString, "\[\$loop_area\](.*)\[\/\$loop_area\]", "[$finalloopstring]")

        OriHtmlString = Regex.Replace(OriHtmlString, "\[\$info\](.*)\[\/\$info\]", "")

        Dim FinalReportString As String = ""
        Dim flashstring As String = ""
        Dim EvenString_1 As String = ""
        Dim OddString_1 As String = ""

        ' Each row alternates between these two fragments; para_j, the count of rows already
        ' written, decides which one is used.
        EvenUnitString = Regex.Match(LoopString, "\[\$even_line\](.*)\[\/\$even_line\]", RegexOptions.IgnoreCase).Groups(1).Value
        OddUnitString = Regex.Match(LoopString, "\[\$odd_line\](.*)\[\/\$odd_line\]", RegexOptions.IgnoreCase).Groups(1).Value
        quepointer = 0
        stucountpointer = 0
        stu_que_index_pointer = 0
        stuvaluearr = ""
        yy = ""
        rowcount = reportdatalist.RowCount
        ' An empty report list ends the method early, before any arrays are sized or template
        ' files are read.
        If rowcount = 0 Then
            MsgBox(My.Resources.Resources.Msg29, MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Each question gets up to 101 option slots; quecount is the upper bound, so one spare
        ' question index also exists.
        ReDim TmpstuAnswerIndexArr(quecount, 100)
        ReDim TmpStuIdArray(quecount, 100)
        ReDim TmpstuNumArray(quecount)
        ReDim TmpStuPortArray(quecount)
        ReDim UniqueStuArray(rowcount)
        ReDim dimmyquestion(quecount)

        ' Every row starts as unique; the counting pass clears the flag for any row with a blank
        ' or duplicated answer.
        While quepointer <> rowcount
            UniqueStuArray(quepointer) = True
            quepointer += 1
        End While

        quepointer = 0
        Dim TmpIndex As Integer

        'reset temptate.xml
        For TmpIndex = 1 To CurPaperConfig.TotalTempate
            Dim xmlDoc As New XmlDocument()
            Dim itemNode As XmlNode
            Dim itemValNode As XmlNode
            Try
                xmlDoc.Load(CurPaperConfig.PaperPath & "\template_p" & TmpIndex & ".tmp")
            Catch ex As Exception
                If TmpIndex = 1 Then
                    MsgBox(My.Resources.Resources.Msg24, MsgBoxStyle.Information)
                    Exit Sub
                Else
                    Exit For
                End If
            End Try

            ' quepointer runs on across pages, so items from page 2 continue the question
            ' numbering where page 1 stopped.
            For Each itemNode In xmlDoc.SelectNodes("//itemlist/item")
                stucountpointer = 0
                TmpstuNumArray(quepointer) = 0
                ' The item title is used as the column name in reportdatalist for this question in
                ' every later lookup.
                TmpStuPortArray(quepointer) = itemNode.SelectSingleNode("title").InnerText
                For Each itemValNode In itemNode.SelectNodes("boxlist/box")
                    TmpStuIdArray(quepointer, stucountpointer) = itemValNode.SelectSingleNode("value").InnerText
                    TmpstuAnswerIndexArr(quepointer, stucountpointer) = 0
                    TmpstuNumArray(quepointer) += 1
                    stucountpointer += 1
                Next
                ' Two extra slots follow the real options: one holding the blank marker and one
                ' the duplicate marker. With 4 boxes, slots 0 to 3 hold option values, 4 is blank,
                ' 5 is duplicate and the count becomes 6.
                TmpstuAnswerIndexArr(quepointer, stucountpointer) = 0
                TmpStuIdArray(quepointer, stucountpointer) = blankString
                TmpstuAnswerIndexArr(quepointer, stucountpointer + 1) = 0
                TmpStuIdArray(quepointer, stucountpointer + 1) = dupString
                TmpstuNumArray(quepointer) += 2
                quepointer += 1
            Next
        Next

        'GetAnsRowIndex,if the value <0 exit
        studentpointer = GetAnsRowIndex()
        If studentpointer < 0 Then
            MsgBox(My.Resources.Resources.Msg30, MsgBoxStyle.Information)
            If OutPut_Mode = "pdf" Then
                pdf.Dispose()
            End If
            Exit Sub
        End If

        ' Copies the key's answer for each question as text, so later comparisons are plain string
        ' equality.
        For quepointer = 0 To quecount - 1
            dimmyquestion(quepointer) = mydatagrid.Rows(studentpointer).Cells(quepointer + 4).Value.ToString
        Next

        'Run 2 loops
        quepointer = 0
        While quepointer <> quecount
            ' VB's And evaluates both sides, so the structure cell for this question is looked up
            ' even when QueNeedOutput is False.
            If QueNeedOutput(TmpStuPortArray(quepointer)) And CurPaperConfig.StructureRow.Cell(quepointer).Type <> DataCell.DataType.image Then

                stucountpointer = 0
                While stucountpointer <> rowcount
                    stu_que_index_pointer = 0
                    While stu_que_index_pointer <> TmpstuNumArray(quepointer)
                        ' The slot loop also compares against the blank and duplicate marker
                        ' values, since they sit inside the counted range.
                        If reportdatalist.Rows(stucountpointer).Cells(TmpStuPortArray(quepointer)).Value.ToString = TmpStuIdArray(quepointer, stu_que_index_pointer) Then
                            TmpstuAnswerIndexArr(quepointer, stu_que_index_pointer) += 1
                        End If
                        stu_que_index_pointer += 1
                    End While
                    'find blank
                    If (IsBlankValue(reportdatalist.Rows(stucountpointer).Cells(TmpStuPortArray(quepointer)).Value.ToString)) Then
                        ' Any single blank or duplicated answer on any counted question is enough
                        ' to remove the row from the perfect count.
                        UniqueStuArray(stucountpointer) = False
                        TmpstuAnswerIndexArr(quepointer, stu_que_index_pointer) += 1
                    End If
                    'find dup
                    If IsDupValue(reportdatalist.Rows(stucountpointer).Cells(TmpStuPortArray(quepointer)).Value.ToString) Then
                        UniqueStuArray(stucountpointer) = False
                        TmpstuAnswerIndexArr(quepointer, stu_que_index_pointer + 1) += 1
                    End If
                    stucountpointer += 1
                End While

            End If
            quepointer += 1
        End While

        eachstring = ""
        senceString = ""
        UnitString_1 = ""
        tmpotherstring2 = ""
        userrank = 0
        rankstring = ""
        totalscore = 0
        userscore = 0
        rankinteger = 0
        total_blank = 0
        total_dup = 0
        total_wrong = 0
        pagesizevalue = 0
        firsttime = True
        para_j = 0
        ' A missing, non-numeric or zero page size becomes 1, which keeps the Mod checks below
        ' from dividing by zero.
        If IsNumeric(PageSize.Text) Then pagesizevalue = CInt(PageSize.Text)
        If pagesizevalue < 1 Then pagesizevalue = 1
        stucountpointer = 0

        For quepointer = 0 To rowcount - 1
            total_blank = 0
            total_dup = 0
            total_wrong = 0
            ' The answer-key row is marked with isanswer = 1 and is left out of the listing and
            ' the totals.
            If reportdatalist.Rows(quepointer).Cells("isanswer").Value.ToString <> "1" Then
                ' A DataRow is added for every listed student in every mode; only in xls mode are
                ' its cells filled and the table saved.
                Dim pdfrow As DataRow = dt.Rows.Add(New String() {})
                ' The numeric id is what GetRank uses to find this student's rank.
                para_k = CType(reportdatalist.Rows(quepointer).Cells("id").Value.ToString, Integer)
                If (para_j Mod 2) = 0 Then
                    UnitString_1 = EvenUnitString
                Else
                    UnitString_1 = OddUnitString
                End If
                ' When an identity column is chosen its value fills [$id]; otherwise the id column
                ' is used.
                If (Identity.Text <> "") Then
                    senceString = Replace(UnitString_1, "[$id]", reportdatalist.Rows(quepointer).Cells(Identity.Text).Value.ToString, 1, -1)
                Else
                    senceString = Replace(UnitString_1, "[$id]", reportdatalist.Rows(quepointer).Cells("id").Value.ToString, 1, -1)
                End If
                'the following is add addtional value into report, will execute several loops.
                'tmpotherstring is for xls output
                Dim tmpotherstring As String = ""
                Dim otherstrcell As New PdfPCell
                Dim otherstrpara As New Paragraph
                Dim otherstrcount As Integer = 0
                otherstrcell.BorderWidth = 0
                Dim otherstring As String = ""
                ' Each row of additionalvalue pairs a template token (cell 1) with a report column
                ' name (cell 2); the last grid row is not read.
                For louting_que_index = 0 To additionalvalue.RowCount - 2
                    Dim otherstr As String = additionalvalue.Rows(louting_que_index).Cells(1).Value.ToString

                    otherstring = ""
                    If additionalvalue.Rows(louting_que_index).Cells(2).Value IsNot Nothing Then
                        otherstring = additionalvalue.Rows(louting_que_index).Cells(2).Value.ToString
                    End If

                    If otherstr <> "" And otherstring <> "" Then
                        ' A cell holding the #IMAGE# marker stands for a question image: PDF
                        ' embeds it through pdf.Img, xls writes a text placeholder, and HTML
                        ' points at sheet_<sheet>_<question>.gif under the paper's image folder.
                        If reportdatalist.Rows(quepointer).Cells(otherstring).Value.ToString = "#IMAGE#" Then
                            If OutPut_Mode = "pdf" Then
                                otherstrcell.AddElement(pdf.Img(CType(reportdatalist.Rows(quepointer).Cells(1).Value.ToString, Integer), GetQueIndex(otherstring) + 1))
                            ElseIf OutPut_Mode = "xls" Then
                                tmpotherstring = tmpotherstring + "[IMAGE]"
                            Else
                                otherstring = "<img src=""" + _
                                              CurPaperConfig.PaperPath + "/image/QueImg/sheet_" + _
                                              reportdatalist.Rows(quepointer).Cells(1).Value.ToString + _
                                              "_" + GetQueName(GetQueIndex(otherstring)) + ".gif""/>"
                            End If
                        Else
                            otherstring = reportdatalist.Rows(quepointer).Cells(otherstring).Value.ToString
                            If OutPut_Mode = "pdf" Then
                                otherstrpara.Add(New Phrase(otherstring, pdf.CellFont(New BaseColor(227, 108, 10), 10, True)))
                            ElseIf OutPut_Mode = "xls" Then
                                tmpotherstring = tmpotherstring + otherstring
                            End If
                        End If

                        ' Counts how many extra columns were actually filled, so the identity
                        ' fallback below runs only when none were.
                        otherstrcount += 1
                    End If
                    ' The token is replaced in the HTML fragment in every mode, although only the
                    ' HTML output uses the fragment.
                    senceString = Replace(senceString, otherstr, otherstring)
                Next


                ' Without any extra columns, the first cell falls back to the identity column; PDF
                ' and xls pick the first entry if none is chosen.
                If otherstrcount = 0 Then
                    If OutPut_Mode = "pdf" Then
                        If Identity.Text = "" Then Identity.SelectedIndex = 0
                        otherstrpara.Add(New Phrase(reportdatalist.Rows(quepointer).Cells(Identity.Text).Value.ToString, pdf.CellFont(New BaseColor(227, 108, 10), 10, True)))
                    ElseIf OutPut_Mode = "xls" Then
                        If Identity.Text = "" Then Identity.SelectedIndex = 0
                        tmpotherstring = tmpotherstring + reportdatalist.Rows(quepointer).Cells(Identity.Text).Value.ToString
                    End If
                End If
                rankstring = ""
                userscore = 0
                userrank = 0

                ' The rank is fetched once per student, before scoring, and is printed only when
                ' showrank_1 is checked.
                rankinteger = GetRank(para_k)


                ' The same question filter as in the counting pass, so image questions and those
                ' excluded by QueNeedOutput never score or count as wrong.
                For stucountpointer = 0 To quecount - 1
                    '后加题目时，不允许添加图片
                    If QueNeedOutput(TmpStuPortArray(stucountpointer)) And CurPaperConfig.StructureRow.Cell(stucountpointer).Type <> DataCell.DataType.image Then
                        ' The maximum score is the key's own score summed once, on the first
                        ' listed student, and reused for every later row.
                        If firsttime Then
                            totalscore += GetQueScore(TmpStuPortArray(stucountpointer), dimmyquestion(stucountpointer))
                        End If

                        ' A right answer adds its score and one to userrank; anything else counts
                        ' as wrong, and blank and duplicate answers are also counted separately.
                        ' With 10 questions, 7 right, 2 blank and 1 duplicate, wrong is 3.
                        If dimmyquestion(stucountpointer) = reportdatalist.Rows(quepointer).Cells(TmpStuPortArray(stucountpointer)).Value.ToString Then
                            userrank += 1
                            userscore += GetQueScore(TmpStuPortArray(stucountpointer), reportdatalist.Rows(quepointer).Cells(TmpStuPortArray(stucountpointer)).Value.ToString)
                        Else
                            If IsBlankValue(reportdatalist.Rows(quepointer).Cells(TmpStuPortArray(stucountpointer)).Value.ToString) Then total_blank += 1
                            If IsDupValue(reportdatalist.Rows(quepointer).Cells(TmpStuPortArray(stucountpointer)).Value.ToString) Then total_dup += 1
                            total_wrong += 1
                        End If
                    End If
                Next
                If firsttime Then firsttime = False

                ' Each placeholder may appear several times in the row fragment; start 1 and count
                ' -1 replace every occurrence.
                senceString = Replace(senceString, "[$totalscore]", totalscore.ToString(), 1, -1)
                senceString = Replace(senceString, "[$userscore]", userscore.ToString(), 1, -1)
                senceString = Replace(senceString, "[$dup]", total_dup.ToString, 1, -1)
                senceString = Replace(senceString, "[$blank]", total_blank.ToString, 1, -1)
                senceString = Replace(senceString, "[$wrong]", total_wrong.ToString, 1, -1)

                If showrank_1.Checked Then
                    senceString = Replace(senceString, "[$rank]", rankinteger.ToString(), 1, -1)
                Else
                    senceString = Replace(senceString, "[$rank]", "", 1, -1)
                End If


                ' The percentage is rounded to two places: 45 points out of 60 gives 75%.
                senceString = Replace(senceString, "[$percent]", System.Math.Round(userscore * 100 / totalscore, 2).ToString() + "%", 1, -1)
                para_j += 1

                ' The check runs before the current row is added, so each PDF page holds exactly
                ' pagesizevalue rows. With a size of 20, the table with rows 1 to 20 is flushed
                ' when row 21 arrives, and row 21 starts the new page.
                If ((para_j - 1) Mod pagesizevalue = 0) And para_j > 1 And OutPut_Mode = "pdf" Then
                    pdf.Add(pdftab)
                    ' The replacement table gets the same widths but none of the header cells.
                    pdftab = New PdfPTable(6)
                    pdftab.SetWidths(New Integer() {150, 100, 100, 100, 100, 100})
                    pdftab.WidthPercentage = 100
                    pdftab.DefaultCell.BorderWidth = 0
                    pdf.NewPage()
                End If

                ' After every full page of rows, the HTML table is closed, a breaker image is
                ' inserted and a new table is opened, except near the end of the list.
                If para_j Mod pagesizevalue = 0 And para_j < rowcount - 1 Then
                    senceString = Replace(senceString, "[$pagebreaker]", "</table><img class=""breaker"" /><table align=""center"" class=""classfortable"" cellpadding=""0"" cellspacing=""0"">")
                Else
                    senceString = Replace(senceString, "[$pagebreaker]", "")
                End If

                If OutPut_Mode = "pdf" Then
                    Dim rowcolor As New BaseColor(253, 228, 208)
                    Dim stdFont As iTextSharp.text.Font = pdf.CellFont(New BaseColor(227, 108, 10), 10, False)

                    ' Odd-numbered rows get the light orange fill and even ones white, matching
                    ' the even/odd template alternation.
                    If para_j Mod 2 = 0 Then rowcolor = New BaseColor(255, 255, 255)
                    pdftab.DefaultCell.BackgroundColor = rowcolor
                    ' The collected text paragraph goes after any images already added to the
                    ' first cell.
                    otherstrcell.AddElement(otherstrpara)
                    otherstrcell.BackgroundColor = rowcolor
                    pdftab.AddCell(otherstrcell)
                    pdftab.AddCell(New Paragraph(total_dup.ToString, stdFont))
                    pdftab.AddCell(New Paragraph(total_blank.ToString, stdFont))
                    If showrank_1.Checked Then
                        pdftab.AddCell(New Paragraph(rankinteger.ToString(), stdFont))
                    Else
                        pdftab.AddCell(New Paragraph(""))
                    End If
                    pdftab.AddCell(New Paragraph(userscore.ToString, stdFont))
                    pdftab.AddCell(New Paragraph(System.Math.Round(userscore * 100 / totalscore, 2).ToString() + "%", stdFont))
                ElseIf OutPut_Mode = "xls" Then

                    ' The xls row holds the same six values as the PDF row, with images written as
                    ' a text placeholder.
                    pdfrow.Item(0) = tmpotherstring
                    pdfrow.Item(1) = total_dup.ToString
                    pdfrow.Item(2) = total_blank.ToString
                    If showrank_1.Checked Then
                        pdfrow.Item(3) = rankinteger.ToString()
                    Else
                        pdfrow.Item(3) = ""
                    End If

                    pdfrow.Item(4) = userscore.ToString()
                    pdfrow.Item(5) = System.Math.Round(userscore * 100 / totalscore, 2).ToString() + "%"
                End If

                eachstring = eachstring + senceString
            End If
        Next

        'finally clear perfect calculate
        quepointer = 0
        ' The perfect count covers the first para_j flags, and the error count is the listed rows
        ' minus perfect.
        While quepointer < para_j
            If UniqueStuArray(quepointer) Then perfect += 1
            quepointer += 1
        End While

        ' The page-level placeholders are filled after all rows are built, because total and
        ' perfect are known only at the end.
        OriHtmlString = Replace(OriHtmlString, "[$title]", outputtitle.Text)
        OriHtmlString = Replace(OriHtmlString, "[$total]", para_j.ToString)
        OriHtmlString = Replace(OriHtmlString, "[$perfect]", perfect.ToString)
        OriHtmlString = Replace(OriHtmlString, "[$error]", (para_j - perfect).ToString)
        OriHtmlString = Replace(OriHtmlString, "[$date]", Now.ToString)
        OriHtmlString = Replace(OriHtmlString, "[$finalloopstring]", eachstring)

        ' The closing row spans all six columns and shows the same totals and date that the HTML
        ' page gets.
        If OutPut_Mode = "pdf" Then
            pdftab.DefaultCell.BorderColorTop = New BaseColor(227, 108, 10)
            pdftab.DefaultCell.BorderColorBottom = New BaseColor(227, 108, 10)
            pdftab.DefaultCell.BorderWidthTop = 1
            pdftab.DefaultCell.BorderWidthBottom = 1
            Dim finalstat As New PdfPCell
            finalstat.BorderWidth = 0
            finalstat.BackgroundColor = New BaseColor(255, 255, 255)
            finalstat.BorderColorTop = New BaseColor(227, 108, 10)
            finalstat.BorderColorBottom = New BaseColor(227, 108, 10)
            finalstat.BorderWidthTop = 1
            finalstat.BorderWidthBottom = 1
            finalstat.Padding = 5
            finalstat.PaddingBottom = 8
            finalstat.HorizontalAlignment = 1
            finalstat.Colspan = 6
            finalstat.AddElement(New Phrase(String.Format(My.Resources.Resources.Text28, para_j.ToString, perfect.ToString, (para_j - perfect).ToString, Now.ToString), pdf.NormalFont))
            pdftab.AddCell(finalstat)
            pdf.Add(pdftab)
            pdf.Save()
        ElseIf OutPut_Mode = "xls" Then
            ' The whole DataSet is written in one go; its only table is the one filled row by row
            ' above.
            Dim ex As New ExcelHelper
            Dim outputFile As IO.MemoryStream
            outputFile = ex.DataTableToExcelFile(ds)
            Try
                ' Any existing file is removed before the new bytes are written, and any error is
                ' shown in a message box instead of stopping the method.
                IO.File.Delete(savepath.Text)
                IO.File.WriteAllBytes(savepath.Text, outputFile.GetBuffer())
            Catch ex1 As Exception
                MsgBox(ex1.Message)
            End Try
        Else
            'delete old output file
            Try
                ' Both the paper's output.html and the chosen save path are removed first, so
                ' AppendAllText starts a new file rather than adding to an old one.
                IO.File.Delete(CurPaperConfig.PaperPath + "/output.html")
                IO.File.Delete(savepath.Text)
                IO.File.AppendAllText(savepath.Text, OriHtmlString)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        ' Opening the result is optional; Process.Start hands the path to the program linked to
        ' its file type, and any failure only shows a warning.
        If MsgBox(My.Resources.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                System.Diagnostics.Process.Start(Replace(savepath.Text, "\", "/"))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

End Class
