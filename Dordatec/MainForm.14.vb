' Builds a score-distribution report for one paper, either as a PDF through PdfDoc and iTextSharp
' tables or as HTML by filling placeholders in the template temp_5.html. Report_1_3 first counts
' eligible rows in the reportdatalist grid and loads question titles from the paper's numbered
' template_p*.tmp XML files. It then sums the per-question scores of the row found by
' GetAnsRowIndex into MinScore, which scales every band and percentage. Next it rewrites the
' form-level CurSQLStr in place, reads the scores through mdb, and hands them to
' GetStandardDeviation, GetMode, ScoreRange and ScoreMedian. The results fill a summary table and
' a ten-band frequency table, and the file is written to savepath before the user is offered to
' open it.
Imports Dordatec.PaperTool
Imports System.Text.RegularExpressions
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Report 阅读能力分析表"
    ''' <summary>
    ''' Exits early with a message when the HTML template, the first paper template or every
    ''' reportdatalist row is missing; otherwise it always writes a file and then asks whether to
    ''' open it.
    ''' </summary>
    Private Sub Report_1_3()
        Dim curpdf As PdfDoc
        Dim PrintTempateStr As String '模板文本
        Dim TempStr As String
        Dim iRow As Integer
        Dim iCol As Integer

        Dim rs As OleDb.OleDbCommand
        Dim TotalRow As Integer '总的记录数

        Dim FieldCount As Integer '要打印的试题的个数

        Dim LoopStr As String

        Dim QueCount As Integer

        Dim ModeStr As String   '众数的内容
        Dim QueLine As String   '得分点内容
        Dim NoPass As String
        Dim IsPass As Boolean
        Dim iPass As Integer
        Dim DupOrBlank As Boolean
        Dim TotalBPQ As Integer '该考生一共选择了多少个不匹配的题目

        Dim IsImage As Boolean
        Dim TotalStudent As Integer
        Dim TItemlist() As String
        Dim QueScore() As Double
        Dim TempScore As Double
        Dim HightestScore As Double
        Dim LowestScore As Double

        Dim ScoreCount() As Integer
        Dim mode As Integer

        Dim PlotDoc As PdfPTable

        Dim StudentDatarow As OleDb.OleDbDataReader
        Dim Score() As Integer
        Dim TotalScore As Integer

        Dim BPQ As Integer
        Dim avgscore As Double
        Dim Std_Deviation As Double
        Dim PageNum As Integer '一个Page大概有多少个student

        Dim TempIndex As Integer
        Dim filetype As String
        Dim TotalValidStudent As Integer    '记录数

        Dim tmpstr As String
        Dim MinScore As Double
        Dim MaxScore As Double
        Dim ValueRow As Integer

        Dim cnt As Integer, mystr As String, myvalue As String, myname As String
        Dim mycell As iTextSharp.text.pdf.PdfPCell
        Dim TotalFields As Integer, temp As Integer
        Dim tmparray() As String
        Dim i As Integer, st As String, title1 As String, subtitle As String
        Dim QueArray() As String
        Dim ScoreArray() As Double


        Dim reader As OleDb.OleDbDataReader


        Dim TempID As Integer = 5

        Dim TotalNoAnswer As Integer
        TotalNoAnswer = 0

        TotalValidStudent = 0
        ' mydatagrid has four leading columns that are not questions, so the rest are questions;
        ' answer values are later read from column i + 4.
        TotalFields = mydatagrid.ColumnCount - 4

        ' TempID fixes the template at number 5, and this HTML template is required even when PDF
        ' output is chosen, because the check runs before the format is known.
        If (Not System.IO.File.Exists(Application.StartupPath & "/template/temp_" & TempID & ".html")) Then '如果没有模板就报错
            MsgBox(My.Resources.Msg28)
            Exit Sub
        End If

        filetype = "html"
        PlotDoc = New PdfPTable(1)
        Dim ValueDoc As New PdfPTable(1)


        TempIndex = 0

        ' PDF mode is chosen when ".pdf" occurs after the first character of the format text.
        ' curpdf is created only here, so every later use of curpdf sits under a filetype = "pdf"
        ' check.
        If outputformat.Text.IndexOf(".pdf") > 0 Then
            If savepath.Text = "" Then savepath.Text = CurPaperConfig.PaperPath & "/output.pdf"
            curpdf = New PdfDoc(savepath.Text, outputtitle.Text)
            filetype = "pdf"
        Else
            If savepath.Text = "" Then savepath.Text = CurPaperConfig.PaperPath & "/output.html"
        End If

        PrintTempateStr = System.IO.File.ReadAllText(Application.StartupPath & "/template/temp_" & TempID & ".html")
        PrintTempateStr = PrintTempateStr.Replace(vbCrLf, "")
        ' Line breaks are removed first so that the greedy pattern can span lines, which drops
        ' everything from the first [$info] to the last [/$info].
        PrintTempateStr = Regex.Replace(PrintTempateStr, "\[\$info\](.*)\[\/\$info\]", "")

        QueLine = ""
        TempStr = ""
        LoopStr = ""
        ModeStr = ""
        iCol = 0
        TempIndex = 0

        ' This count includes every grid row, isanswer rows among them; TotalStudent is redefined
        ' once the rows have been filtered.
        TotalStudent = reportdatalist.RowCount

        If TotalStudent = 0 Then
            MsgBox(My.Resources.Msg29, MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Gives one slot per question column plus one spare; titles fill it from index 0 in file
        ' order.
        ReDim TItemlist(TotalFields)

        ' iCol is not reset between files, so the item titles from template_p1, template_p2 and
        ' the following files are appended into one list that lines up with tmparray and
        ' StructureRow cells by index.
        For tempIndex = 1 To CurPaperConfig.TotalTempate
            Dim xldoc As New System.Xml.XmlDocument
            ' Clearing the resolver keeps the XML load from fetching external DTDs or entities.
            xldoc.XmlResolver = Nothing
            Try
                xldoc.Load(CurPaperConfig.PaperPath & "\template_p" & tempIndex & ".tmp")
            Catch ex As Exception
                ' A missing first file aborts the report. A later file that fails to load just
                ' ends the numbered sequence, even before TotalTempate is reached.
                If tempIndex = 1 Then
                    MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
                    Exit Sub
                Else
                    Exit For
                End If
            End Try

            For Each xx As System.Xml.XmlNode In xldoc.SelectNodes("//itemlist/item")
                TItemlist(iCol) = xx.SelectSingleNode("title").InnerText
                iCol += 1
            Next
        Next


        IsImage = True
        iPass = 0 '通过率

        TotalBPQ = 0
        iRow = 0

        Do Until iRow = TotalStudent
            ' reportdatalist holds the questions from column 5 on.
            iCol = 5
            ' Rows whose isanswer cell is "1" are left out entirely. Every other row adds to
            ' TotalBPQ, and it adds to TotalValidStudent only if none of its question cells is
            ' blank or duplicated according to IsBlankValue/IsDupValue.
            If reportdatalist.Rows(iRow).Cells("isanswer").Value.ToString <> "1" Then
                IsPass = True
                ' Scans columns 5 through TotalFields + 4. A single blank or duplicate cell clears
                ' IsPass, and the loop still visits the remaining cells.
                Do Until iCol > TotalFields + 4    '循环所有同学的成绩单
                    DupOrBlank = (IsBlankValue(reportdatalist.Rows(iRow).Cells(iCol).Value.ToString)) Or (IsDupValue(reportdatalist.Rows(iRow).Cells(iCol).Value.ToString))
                    If DupOrBlank Then
                        IsPass = False
                    End If
                    iCol += 1
                Loop
                If IsPass Then TotalValidStudent += 1 '总的通过率
                TotalBPQ += 1
            End If
            iRow += 1
        Loop

        ' From here on, TotalStudent is the number of rows without isanswer "1", and it is the
        ' denominator of every percentage below.
        TotalStudent = TotalBPQ '有效的人数
        title1 = ""
        subtitle = ""
        QueLine = ""
        i = 0

        avgscore = 0
        cnt = 0
        TotalScore = 0
        TempScore = 0
        mode = 0

        ReDim ScoreCount(9)
        ReDim ScoreArray(2)

        HightestScore = 0
        LowestScore = 0
        MinScore = 0
        MaxScore = 0
        ' Sized to TotalStudent + 1 slots before the query and trimmed after it to the number of
        ' scores actually read.
        ReDim Score(TotalStudent)
        QueCount = 0
        iRow = 0
        iCol = 0

        If IsNumeric(PageSize.Text) Then PageNum = CInt(PageSize.Text)
        If PageNum < 1 Then PageNum = 1

        ' When GetAnsRowIndex gives -1 or less, every slot of tmparray stays Nothing and
        ' GetQueScore receives Nothing for each question.
        ValueRow = GetAnsRowIndex() '开始局部生成

        ReDim tmparray(TotalFields)

        If ValueRow > -1 Then   '取答案   
            For i = 0 To TotalFields - 1
                tmparray(i) = mydatagrid.Rows(ValueRow).Cells(i + 4).Value.ToString
            Next
        End If

        ' MinScore becomes the sum of GetQueScore over the questions that QueNeedOutput accepts
        ' and whose structure cell is not image type. For example, questions worth 10, 20 and 50
        ' give 80.
        For i = 0 To TotalFields - 1
            If QueNeedOutput(TItemlist(i)) And CurPaperConfig.StructureRow.Cell(i).Type <> DataCell.DataType.image Then
                MinScore += GetQueScore(TItemlist(i), tmparray(i))
            End If
        Next

        iRow = 0 '下面是生成曲线
        ' Rewrites the shared CurSQLStr in place so the select list becomes exactly these four
        ' columns while the from and where parts stay. The replaced list must contain no dot, and
        ' later users of CurSQLStr see the rewritten text.
        CurSQLStr = Regex.Replace(CurSQLStr, "select\ ([^.]+)\ from", "select [rank],[score],[ID],[isanswer] from", RegexOptions.IgnoreCase)
        rs = New OleDb.OleDbCommand()
        rs.Connection = mdb
        rs.CommandText = CurSQLStr
        Dim objReader As OleDb.OleDbDataReader


        objReader = rs.ExecuteReader
        Do While objReader.Read
            ' Item indexes follow the select order rank, score, ID, isanswer. Only rows whose
            ' score text is not -9999 and whose isanswer is "0" contribute.
            If objReader.Item(1).ToString <> "-9999" And objReader.Item(3).ToString = "0" Then
                ' The score text is converted implicitly to Integer, so a fractional score is
                ' rounded before it is stored and summed.
                Score(iRow) = objReader.Item(1).ToString
                TotalScore += Score(iRow)
                iRow += 1
            End If
        Loop

        ' Drops the unused tail slots so the statistics helpers see only the scores read. If no
        ' row qualified, the array becomes empty and the average below is 0/0, which gives NaN.
        ReDim Preserve Score(iRow - 1)
        ' The mean is taken over the scores read, not over TotalStudent; for example, three scores
        ' summing to 200 give 66.67.
        avgscore = Math.Round(TotalScore / iRow, 2)

        '计算标准偏差
        Std_Deviation = GetStandardDeviation(Score, avgscore)
        Mode = GetMode(Score) '众数
        ' The outputs below treat entries 0 to 9 of ScoreCount as ten bands whose limits are
        ' tenths of MinScore.
        ScoreCount = ScoreRange(Score, MinScore)
        ScoreArray = ScoreMedian(Score)
        ' These names do not match their roles. Both outputs print index 0 as the lower quarter,
        ' index 1 as the median and index 2 as the upper quarter.
        HightestScore = ScoreArray(0) '最低分LSQ
        MaxScore = ScoreArray(1) '中间分
        LowestScore = ScoreArray(2) '最高分LTQ

        IsImage = False
        Dim myTd As New PdfPCell
        iCol = 0
        If IsImage Then
            myTd.BorderWidth = 0
            myTd.BorderWidthBottom = 2
            myTd.BorderColorBottom = New BaseColor(128, 100, 162)
            myTd.PaddingBottom = 7
            myTd.NoWrap = True
            myvalue = ""

            For i = 0 To additionalvalue.RowCount - 2
                myname = additionalvalue.Rows(i).Cells(1).Value.ToString '读入用户定义的属性名
                myvalue = ""

                If Not additionalvalue.Rows(i).Cells(2).Value Is Nothing Then
                    myvalue = additionalvalue.Rows(i).Cells(2).Value.ToString '读入用户定义的属性内容
                End If
                If myname <> "" And myvalue <> "" Then
                    If reportdatalist.Rows(iRow).Cells(myvalue).Value.ToString = "#IMAGE#" Then
                        If filetype = "pdf" Then
                            myTd.AddElement(curpdf.Img(CInt(reportdatalist.Rows(iRow).Cells(1).Value.ToString), GetQueIndex(myvalue) + 1))
                        Else
                            myvalue = "<img src=""" & CurPaperConfig.PaperPath & "/image/QueImg/sheet_" & reportdatalist.Rows(iRow).Cells(1).Value.ToString & "_" & GetQueName(GetQueIndex(myvalue)) & ".gif""/>"
                        End If
                    Else
                        myvalue = reportdatalist.Rows(iRow).Cells(myvalue).Value.ToString
                        If filetype = "pdf" Then myTd.AddElement(New Phrase(myvalue, curpdf.TitleFont))
                    End If
                    iCol += 1
                End If
                subtitle = Replace(subtitle, myname, myvalue)

            Next i

            If iCol = 0 And filetype = "pdf" Then
                If Identity.Text = "" Then Identity.SelectedIndex = 0
                myTd.AddElement(New Phrase(reportdatalist.Rows(iRow).Cells(Identity.Text).Value.ToString, curpdf.CellFont(New BaseColor(227, 108, 10), 10, True)))
            End If
        End If

        If filetype = "pdf" Then
            If IsImage Then
                PlotDoc = New PdfPTable(3)
                Dim iWidth(1) As Integer

                PlotDoc.WidthPercentage = 100
                PlotDoc.DefaultCell.BorderWidth = 0
                PlotDoc.DefaultCell.Padding = 2
                PlotDoc.SetWidths(New Single() {100, 850, 150})

                For iRow = 0 To TotalBPQ - 1
                    If reportdatalist.Rows(iRow).Cells("isanswer").Value.ToString <> "1" Then
                        If iRow Mod 2 = 0 Then
                            PlotDoc.DefaultCell.BackgroundColor = New BaseColor(251, 244, 244)
                        Else
                            PlotDoc.DefaultCell.BackgroundColor = New BaseColor(255, 255, 255)
                        End If

                        iWidth = GetRankAndScore(reportdatalist.Rows(iRow).Cells("id").Value.ToString)
                        BPQ = iWidth(0)
                        TotalScore = iWidth(1)

                        PlotDoc.DefaultCell.Padding = 0
                        PlotDoc.AddCell(New Phrase("Username : ", curpdf.CellFont(New BaseColor(0, 0, 0), 5, True)))
                        PlotDoc.DefaultCell.Padding = 2
                        PlotDoc.AddCell(curpdf.BarTable(100 * 2 * (TotalScore) / (MinScore), True, "  " & (Math.Round((100 * TotalScore / MinScore), 2)).ToString & " %", curpdf.CellFont(New BaseColor(0, 0, 0), 5, False)))

                        PlotDoc.DefaultCell.Padding = 0
                        PlotDoc.AddCell(New Phrase(" ", curpdf.CellFont(New BaseColor(0, 0, 0), 5, True)))
                    End If
                Next
                curpdf.Add(PlotDoc)
                curpdf.Add(New Paragraph("  "))
            End If

            '开始生成Summary
            PlotDoc = New PdfPTable(6)

            ' Six summary columns. The values row further down is added in the same order as these
            ' headers.
            PlotDoc.SetWidths(New Integer() {130, 130, 140, 200, 200, 200})

            PlotDoc.WidthPercentage = 100

            PlotDoc.DefaultCell.BorderWidth = 0
            PlotDoc.DefaultCell.BorderWidthTop = 0.5
            PlotDoc.DefaultCell.BorderWidthBottom = 0.5
            PlotDoc.DefaultCell.BorderColorTop = New BaseColor(192, 80, 77)
            PlotDoc.DefaultCell.BorderColorBottom = New BaseColor(192, 80, 77)
            PlotDoc.DefaultCell.PaddingBottom = 7

            Dim sumfieldarray() As String
            sumfieldarray = Split("Mean,Mode,Median,Lower Quarter Range,Upper Quarter Range,Standard Deviation", ",")
            For Each tmpstr In sumfieldarray
                PlotDoc.AddCell(New Phrase(tmpstr, curpdf.CellFont(New BaseColor(0, 0, 0), 9, True)))
            Next
            PlotDoc.DefaultCell.BorderWidthTop = 0
            PlotDoc.DefaultCell.BackgroundColor = New BaseColor(239, 211, 210)

            PlotDoc.AddCell(New Phrase((avgscore).ToString))
            PlotDoc.AddCell(New Phrase(Mode.ToString))
            PlotDoc.AddCell(New Phrase((MaxScore).ToString))
            PlotDoc.AddCell(New Phrase((HightestScore).ToString))
            PlotDoc.AddCell(New Phrase((LowestScore).ToString))
            PlotDoc.AddCell(New Phrase((Math.Round(Std_Deviation, 4)).ToString))

            curpdf.Add(PlotDoc)
            curpdf.Add(New Paragraph("  "))

            iCol = 0

            ' Two passes split the ten bands into two six-column tables. Pass 0 shows bands 0 to 4
            ' (10% to 50%) and pass 1 shows bands 5 to 9 (60% to 100%), each after a row-heading
            ' cell.
            Do Until iCol > 1
                PlotDoc = New PdfPTable(6)
                PlotDoc.SetWidths(New Integer() {250, 150, 150, 150, 150, 150})
                PlotDoc.DefaultCell.BorderWidthTop = 0.5
                PlotDoc.DefaultCell.BorderWidth = 0

                PlotDoc.DefaultCell.BorderColorTop = New BaseColor(192, 80, 77)
                PlotDoc.DefaultCell.BorderColorBottom = New BaseColor(192, 80, 77)
                PlotDoc.DefaultCell.PaddingBottom = 5
                PlotDoc.HorizontalAlignment = Element.ALIGN_CENTER
                PlotDoc.WidthPercentage = 100

                PlotDoc.AddCell(New Phrase("Score Range", curpdf.CellFont(New BaseColor(0, 0, 0), 9, True)))

                ' The upper cut-offs are MinScore times 0.1 to 0.5, shifted by 0.5 on the second
                ' pass. With MinScore 80 that gives about 8, 16, 24, 32 and 40, then 48 to 80.
                sumfieldarray = Split("<" & MinScore * (0.1 + iCol * 0.5) & ",<" & MinScore * (0.2 + iCol * 0.5) & ",<" & MinScore * (0.3 + iCol * 0.5) & ",<" & MinScore * (0.4 + iCol * 0.5) & ",<" & MinScore * (0.5 + iCol * 0.5), ",")

                For Each tmpstr In sumfieldarray
                    PlotDoc.AddCell(tmpstr)
                Next
                PlotDoc.DefaultCell.BackgroundColor = New BaseColor(239, 211, 210)

                PlotDoc.AddCell(New Phrase("Score Percentage", curpdf.CellFont(New BaseColor(0, 0, 0), 9, True)))

                ' Each label joins a digit count with a literal "0", so pass 1 with 1 + 5 = 6
                ' yields "<60 %", and 5 + 5 = 10 yields "<100 %".
                sumfieldarray = Split("<" & (1 + iCol * 5) & "0%,<" & (2 + iCol * 5) & "0 %,<" & (3 + iCol * 5) & "0 %,<" & (4 + iCol * 5) & "0 %,<" & (5 + iCol * 5) & "0 %", ",")
                For Each tmpstr In sumfieldarray
                    PlotDoc.AddCell(tmpstr)
                Next

                PlotDoc.DefaultCell.BackgroundColor = New BaseColor(255, 255, 255)
                PlotDoc.AddCell(New Phrase("Frequency", curpdf.CellFont(New BaseColor(0, 0, 0), 9, True)))
                ' The range runs from iCol*5 to Length − (1 − iCol)*5 − 1. With ten counts, pass 0
                ' covers 0 to 4 and pass 1 covers 5 to 9, matching the five label cells.
                For iRow = (iCol * 5) To (ScoreCount.Length - (1 - iCol) * 5 - 1)
                    PlotDoc.AddCell((ScoreCount(iRow)).ToString)
                Next

                PlotDoc.DefaultCell.BackgroundColor = New BaseColor(239, 211, 210)
                PlotDoc.DefaultCell.BorderWidthBottom = 0.5
                PlotDoc.AddCell(New Phrase("Percentage", curpdf.CellFont(New BaseColor(0, 0, 0), 9, True)))
                For iRow = (iCol * 5) To (ScoreCount.Length - (1 - iCol) * 5 - 1)
                    ' Divides by TotalStudent, the number of eligible grid rows, not by the number
                    ' of scores read. The percentages therefore add to 100 only when those two
                    ' counts agree.
                    PlotDoc.AddCell((Math.Round((ScoreCount(iRow) * 100) / TotalStudent, 2)).ToString & " %")
                Next
                curpdf.Add(PlotDoc)
                curpdf.Add(New Paragraph("  "))
                iCol += 1
            Loop

        Else '非pdf格式，则要生成html来替换模板的内容
            ' HTML mode fills named placeholders instead, using the same median and quarter
            ' mapping as the PDF summary table.
            PrintTempateStr = Replace(PrintTempateStr, "[$mean]", avgscore.ToString)
            PrintTempateStr = Replace(PrintTempateStr, "[$mode]", Mode.ToString)
            PrintTempateStr = Replace(PrintTempateStr, "[$median]", MaxScore.ToString)
            PrintTempateStr = Replace(PrintTempateStr, "[$lqr]", HightestScore.ToString)
            PrintTempateStr = Replace(PrintTempateStr, "[$uqr]", LowestScore.ToString)
            PrintTempateStr = Replace(PrintTempateStr, "[$sd]", (Math.Round(Std_Deviation, 4)).ToString)

            ' For iCol 1 to 10, the tokens [$rngN0%], [$freN0%] and [$perN0%] receive
            ' MinScore*0.1*iCol, ScoreCount(iCol−1) and that count's percentage. For example, iCol
            ' 3 puts 30% of MinScore into [$rng30%].
            iCol = 1
            Do Until iCol > 10
                PrintTempateStr = Replace(PrintTempateStr, "[$rng" & iCol & "0%]", (MinScore * 0.1 * iCol).ToString)
                PrintTempateStr = Replace(PrintTempateStr, "[$fre" & iCol & "0%]", (ScoreCount(iCol - 1)).ToString)
                PrintTempateStr = Replace(PrintTempateStr, "[$per" & iCol & "0%]", (Math.Round(ScoreCount(iCol - 1) * 100 / TotalStudent, 2)).ToString)
                iCol += 1
            Loop

        End If

        PrintTempateStr = Replace(PrintTempateStr, "[$title]", outputtitle.Text)
        PrintTempateStr = Replace(PrintTempateStr, "[$total]", TotalStudent.ToString)
        ' [$perfect] is the count of rows with no blank or duplicate answer, and [$error] is the
        ' rest of the eligible rows.
        PrintTempateStr = Replace(PrintTempateStr, "[$perfect]", TotalValidStudent.ToString)
        PrintTempateStr = Replace(PrintTempateStr, "[$error]", (TotalStudent - TotalValidStudent).ToString)
        PrintTempateStr = Replace(PrintTempateStr, "[$date]", Now.Date.ToString)

        ' TempStr is still empty at this point, so this replacement simply removes the
        ' [$finalloopstring] token.
        PrintTempateStr = Replace(PrintTempateStr, "[$finalloopstring]", TempStr)

        If filetype = "pdf" Then
            PlotDoc = New PdfPTable(1)
            PlotDoc.WidthPercentage = 100

            PlotDoc.DefaultCell.BorderColorTop = New BaseColor(227, 108, 10)
            PlotDoc.DefaultCell.BorderColorBottom = New BaseColor(227, 108, 10)
            PlotDoc.DefaultCell.BorderWidthTop = 1
            PlotDoc.DefaultCell.BorderWidthBottom = 1
            mycell = New PdfPCell
            mycell.BorderWidth = 0
            mycell.BackgroundColor = New BaseColor(255, 255, 255)
            mycell.BorderColorTop = New BaseColor(227, 108, 10)
            mycell.BorderColorBottom = New BaseColor(227, 108, 10)
            mycell.BorderWidthTop = 1
            mycell.BorderWidthBottom = 1
            mycell.PaddingBottom = 8
            mycell.HorizontalAlignment = Element.ALIGN_CENTER
            ' The footer comes from the Text28 resource format, with the total, valid and invalid
            ' counts and the current time as arguments 0 to 3.
            mycell.AddElement(New Phrase(String.Format(My.Resources.Text28, TotalStudent.ToString, TotalValidStudent.ToString, (TotalStudent - TotalValidStudent).ToString, Now.ToString), curpdf.NormalFont))

            PlotDoc.AddCell(mycell)
            curpdf.Add(PlotDoc)

            ' Save runs only after every table has been added to curpdf.
            curpdf.Save()
        Else
            ' Deleting first means the append writes a fresh file. File.Delete raises no error
            ' when the file does not exist.
            System.IO.File.Delete(savepath.Text)
            System.IO.File.AppendAllText(savepath.Text, PrintTempateStr)
        End If

        If MsgBox(My.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                ' Backslashes become forward slashes before the path is handed to the shell. Any
                ' launch error is shown in a message box instead of propagating.
                Process.Start(Replace(savepath.Text, "\", "/"))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

#End Region


End Class
