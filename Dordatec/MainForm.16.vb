' Builds a per-sheet score report from the loaded answer sheets and writes it as HTML, PDF or an
' Excel workbook, depending on the chosen output format. An HTML template is read first and split
' into a page shell, a per-sheet loop block and a per-question snippet. The template XML files
' then supply question titles and option values, which are used to tally how often each option was
' chosen. Each row that is not the answer key is scored question by question, and its results go
' into the HTML string, the PDF tables and the Excel sheet in the same pass. The shell's summary
' placeholders are filled last, then the file is saved and can be opened.
Imports Dordatec.Paper
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Xml
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html '这是一个html的转换功能包 
Imports System.Windows.Forms

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    Private Sub Report_1_5()
        '按模板1.5的方式输出报表
        'report parameter
        Dim tempversion As Integer = 2
        ' The HTML template temp_2.html is required for every output format, because its loop and
        ' question blocks drive the per-sheet text even when PDF or Excel is written.
        If File.Exists(Application.StartupPath & "/template/temp_" & tempversion & ".html") = False Then
            MsgBox(My.Resources.Msg28)
            Exit Sub
        End If

        ' The target stays "html" unless the format text names pdf or xls below. Later steps
        ' branch on this value, and doc is only created for "pdf".
        Dim outputtarget As String = "html"
        ' These tables are placeholders. Each sheet gets fresh instances when the PDF header is
        ' built.
        Dim doc_q As PdfPTable = New PdfPTable(1)
        Dim doc_e As PdfPTable = New PdfPTable(2)
        Dim doc_o As PdfPTable = New PdfPTable(4)
        Dim doc_color As BaseColor

        '检查保存路径
        Dim doc As PdfDoc
        ' With the default path and HTML output, "output.pdf" becomes "output.pdf.html" at the
        ' Else branch below, because only a missing "html" ending is checked there.
        If savepath.Text = "" Then savepath.Text = CurPaperConfig.PaperPath & "/output.pdf"
        If outputformat.Text.ToLower.IndexOf(".pdf") >= 0 Then
            doc = New PdfDoc(savepath.Text, outputtitle.Text)
            outputtarget = "pdf"
        ElseIf outputformat.Text.ToLower.IndexOf("xls") >= 0 Then
            ' Only the last three characters are tested, so "report" becomes "report.xls" while
            ' "report.xls" is left as it is.
            If savepath.Text.Substring(savepath.Text.Length - 3) <> "xls" Then savepath.Text &= ".xls"
            outputtarget = "xls"
        Else '检查文件扩展名，确保填写了正确的扩展名
            If Not savepath.Text.EndsWith("html", StringComparison.Ordinal) Then savepath.Text &= ".html"
        End If

        'read template
        Dim contents As String
        ' Stripping CRLF lets the .* patterns below span what were separate template lines, since
        ' . does not match a newline without the Singleline option.
        contents = File.ReadAllText(Application.StartupPath & "/template/temp_" & tempversion & ".html").Replace(vbCrLf, "")

        Dim loopregex As Regex
        Dim loopmatch As Match
        Dim loopstring As String

        ' The greedy .* captures everything from the first opening loop tag to the last closing
        ' one. That captured block becomes the per-sheet template.
        loopregex = New Regex("\[\$loop_area\](.*)\[\/\$loop_area\]", RegexOptions.IgnoreCase)
        loopmatch = loopregex.Match(contents)
        Dim LoopTemplet As String = loopmatch.Groups(1).Value
        loopstring = "[$finalloopstring]"
        ' The loop block is swapped for a placeholder that is filled with the joined per-sheet
        ' text (SheetBody) at the end. Info blocks are dropped from the shell.
        contents = Regex.Replace(contents, "\[\$loop_area\](.*)\[\/\$loop_area\]", loopstring)
        contents = Regex.Replace(contents, "\[\$info\](.*)\[\/\$info\]", "")
        Dim SheetHead As String = ""
        Dim adregex As Regex
        Dim admatch As Match

        '单题输出的html模板
        adregex = New Regex("\[\$que\](.*)\[\/\$que\]", RegexOptions.IgnoreCase)
        ' SingleQue is the per-question snippet inside the loop block. Each output question fills
        ' its [$value], and the joined snippets later replace the whole [$que] block.
        admatch = adregex.Match(LoopTemplet)
        Dim SingleQue As String = admatch.Groups(1).Value

        Dim qIndex As Integer = 0
        Dim oIndex As Integer = 0
        Dim aIndex As Integer = 0

        Dim LoopEnd As String = ""
        Dim finalloopstring As String = ""

        Dim LoopText As String = ""
        Dim SheetBody As String = ""
        Dim QueTitles() As String
        Dim QueValue(,) As String
        Dim QueSelected(,) As Integer
        Dim QueOptionCount() As Integer

        'read data from datalist
        '获取试卷份数
        Dim tempCount As Integer
        tempCount = reportdatalist.RowCount

        If tempCount = 0 Then MsgBox(My.Resources.Msg29, MsgBoxStyle.Information) : Exit Sub

        ' The first dimension has an upper bound of ColumnCount - 4, the count of ordinary
        ' questions. The second dimension allows 101 slots per question: the options plus the
        ' blank and double slots.
        ReDim QueSelected(mydatagrid.ColumnCount - 4, 100)
        ReDim QueValue(mydatagrid.ColumnCount - 4, 100)
        ReDim QueOptionCount(mydatagrid.ColumnCount - 4)
        ReDim QueTitles(reportQue.RowCount - 1)

        ' The array gets tempCount + 1 elements. Every sheet starts as True and is cleared once a
        ' blank or double answer is seen.
        Dim IsBlank(tempCount) As Boolean
        While qIndex <> tempCount
            IsBlank(qIndex) = True '初始化isblank数组为真（全未答）
            qIndex += 1
        End While

        qIndex = 0
        ' Templates template_p1.tmp, template_p2.tmp and so on are read in order. qIndex keeps
        ' counting across files, so questions are numbered globally. A missing first file aborts
        ' the report, and a missing later file just ends the scan.
        For temp_ind As Integer = 1 To CurPaperConfig.TotalTempate
            Dim xmlTPDoc As New XmlDocument()
            Try
                xmlTPDoc.Load(CurPaperConfig.PaperPath & "\template_p" & temp_ind & ".tmp")
            Catch ex As Exception
                If temp_ind = 1 Then
                    MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
                    Exit Sub
                Else
                    Exit For
                End If
            End Try
            For Each xmlQue As XmlNode In xmlTPDoc.SelectNodes("//itemlist/item")
                oIndex = 0
                QueOptionCount(qIndex) = 0
                QueTitles(qIndex) = xmlQue.SelectSingleNode("title").InnerText

                For Each xmlOption As XmlNode In xmlQue.SelectNodes("boxlist/box")
                    QueValue(qIndex, oIndex) = xmlOption.SelectSingleNode("value").InnerText '保存选项的值
                    QueSelected(qIndex, oIndex) = 0  '初始化选项的选定次数0
                    QueOptionCount(qIndex) += 1 '记录总共有几个选项
                    oIndex += 1 '选项的索引增加一
                Next
                ' After the real options come two extra slots, blank then double. For example,
                ' three options fill slots 0 to 2, blank goes to 3, double to 4, and
                ' QueOptionCount becomes 5.
                QueSelected(qIndex, oIndex) = 0
                QueValue(qIndex, oIndex) = blankString '保存空白
                QueSelected(qIndex, oIndex + 1) = 0
                QueValue(qIndex, oIndex + 1) = dupString
                QueOptionCount(qIndex) += 2
                qIndex += 1  '增加下一题的索引
            Next
        Next


        Dim tempi As Integer = qIndex
        ' Questions beyond those defined in the XML files take their titles from column 1 of
        ' reportQue.
        For tempi = qIndex To reportQue.RowCount - 1
            QueTitles(tempi) = reportQue.Rows(tempi).Cells(1).Value.ToString
        Next


        '从数据表中读取数据
        '分析结果，得出正确率信息

        Dim dtRowIndex As Integer = 0
        Dim dtColIndex As Integer
        '对于每一列（试题）循环
        qIndex = 0
        Dim IsCh As Boolean = True
        ' This outer loop runs over ordinary questions only. Each sheet's cell for the question is
        ' compared with every stored option value, including the blank and double labels.
        While qIndex <> mydatagrid.ColumnCount - 4

            '对每一份试卷循环
            dtRowIndex = 0
            While dtRowIndex <> tempCount
                dtColIndex = 0
                While dtColIndex <> QueOptionCount(qIndex)
                    '对于每一列的每一个选项来说，试题如果有答案name，则选择正确
                    If reportdatalist.Rows(dtRowIndex).Cells(QueTitles(qIndex)).Value.ToString = QueValue(qIndex, dtColIndex) Then
                        QueSelected(qIndex, dtColIndex) += 1
                    End If

                    dtColIndex += 1
                End While
                '最后一列（空白）

                If reportdatalist.Columns.Contains(QueTitles(qIndex)) Then
                    ' IsBlank(row) is cleared whenever a blank or a double value is found, so it
                    ' stays True only for sheets with neither. perfectCount at the end counts
                    ' exactly those sheets. A label in the current language was already counted
                    ' by the loop above; one in another language is counted here.
                    If IsBlankValue(reportdatalist.Rows(dtRowIndex).Cells(QueTitles(qIndex)).Value.ToString) Then
                        IsBlank(dtRowIndex) = False ' 只要不是空白，就不是全空白；全部选择了空白才是全空白
                        ' After the option loop, dtColIndex equals QueOptionCount, so dtColIndex -
                        ' 2 is the blank slot and dtColIndex - 1 the double slot. With 3 options
                        ' these are 5 - 2 = 3 and 5 - 1 = 4.
                        If reportdatalist.Rows(dtRowIndex).Cells(QueTitles(qIndex)).Value.ToString <> blankString Then QueSelected(qIndex, dtColIndex - 2) += 1
                    End If
                    If IsDupValue(reportdatalist.Rows(dtRowIndex).Cells(QueTitles(qIndex)).Value.ToString) Then
                        IsBlank(dtRowIndex) = False ' 只要不是空白，就不是全空白；全部选择了空白才是全空白
                        If reportdatalist.Rows(dtRowIndex).Cells(QueTitles(qIndex)).Value.ToString <> dupString Then QueSelected(qIndex, dtColIndex - 1) += 1
                    End If
                End If

                dtRowIndex += 1
            End While
            qIndex += 1
        End While


        Dim excelbook As HSSFWorkbook = New HSSFWorkbook()
        Dim excelsheet As NPOI.SS.UserModel.ISheet = excelbook.CreateSheet()
        Dim excelrowindex As Integer = 0

        Dim HasListTitle As Boolean = False
        ' Row 0 is reserved for column headers. Sheet rows start at 1 because excelrowindex is
        ' incremented before each row is created.
        excelsheet.CreateRow(0)
        'fill the loop area
        Dim headfont As NPOI.SS.UserModel.IFont = excelbook.CreateFont()
        headfont.IsItalic = False
        headfont.Boldweight = 100
        headfont.FontHeightInPoints = 12
        Dim headstyle As NPOI.SS.UserModel.ICellStyle = excelbook.CreateCellStyle()
        headstyle.FillForegroundColor = NPOI.HSSF.Util.HSSFColor.LightTurquoise.Index
        headstyle.FillPattern = FillPattern.SolidForeground
        headstyle.BorderRight = NPOI.SS.UserModel.BorderStyle.Thin
        headstyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Thin
        headstyle.SetFont(headfont)

        Dim hssfpat As HSSFPatriarch = excelsheet.CreateDrawingPatriarch()

        '单个学生试卷输出的XML内容（暂存）
        Dim tempString As String = ""
        '单题输出的XML内容（暂存）
        Dim tempQueString As String = ""
        Dim tempOptionString As String = ""

        Dim userscore As Double = 0
        Dim wrongCount As Integer = 0
        Dim blankCount As Integer = 0
        Dim dupCount As Integer = 0
        Dim pagecounter As Integer = 0
        Dim QueCounter As Integer = 0
        Dim AnaString As String = ""
        Dim ShowRankNo As Integer = 0
        Dim pageSizeValue As Integer = 0

        ' A non-numeric or non-positive page size falls back to 1 sheet per page, which also keeps
        ' the Mod operations below from dividing by zero.
        If IsNumeric(PageSize.Text) Then pageSizeValue = CInt(PageSize.Text)
        If pageSizeValue < 1 Then pageSizeValue = 1

        '对于每一个学生，从第一个学生循环到最后一个学生
        dtRowIndex = 0

        Dim cellindex As Integer = 0
        ' qIndex is reused here as the row index into reportdatalist.
        For qIndex = 0 To reportdatalist.RowCount - 1
            wrongCount = 0
            blankCount = 0
            dupCount = 0
            userscore = 0
            cellindex = 0
            QueCounter = 0
            AnaString = ""

            ' The answer key's rows are skipped entirely. They take no Excel row and do not advance
            ' ShowRankNo.
            If reportdatalist.Rows(qIndex).Cells("isanswer").Value.ToString = "1" Then Continue For

            excelrowindex += 1  '增加一行
            Dim excelrow As NPOI.SS.UserModel.IRow = excelsheet.CreateRow(excelrowindex)
            Dim excelcolumnindex As Integer = 0
            Dim excelcell As NPOI.SS.UserModel.ICell = excelrow.CreateCell(excelcolumnindex)

            '对于每一个学生，找到学生的id
            Dim recordid As Integer = reportdatalist.Rows(qIndex).Cells("id").Value.ToString
            '找到学生的rank（1-n）
            Dim recordrank As Integer = GetRank(recordid)

            '将单人试卷替换掉id字符串，就得到了当前用户的试卷；重新赋予空变量以免发生错误
            If Identity.Text <> "" Then
                ' The [$id] placeholder takes the value of the column named in Identity, or the
                ' "id" column when none is chosen.
                tempQueString = Replace(LoopTemplet, "[$id]", reportdatalist.Rows(qIndex).Cells(Identity.Text).Value.ToString)
            Else
                tempQueString = Replace(LoopTemplet, "[$id]", reportdatalist.Rows(qIndex).Cells("id").Value.ToString)
            End If

            '对于其中的不止一个的附加信息替换掉相应的值
            Dim ehead As PdfPCell = New PdfPCell
            Dim isheader As Paragraph = New Paragraph()
            Dim headcounter As Integer = 0
            ehead.BorderWidth = 0
            ehead.BorderWidthBottom = 2
            ehead.BorderColorBottom = New BaseColor(128, 100, 162)
            ehead.PaddingBottom = 7
            ehead.NoWrap = True


            Dim tempkey As String
            Dim tempvalue As String = ""
            ' The last row of additionalvalue is left out. Cell 1 holds the template text to
            ' replace and cell 2 the report column whose value replaces it.
            For qt As Integer = 0 To additionalvalue.RowCount - 2

                tempkey = additionalvalue.Rows(qt).Cells(1).Value.ToString
                tempvalue = ""
                If additionalvalue.Rows(qt).Cells(2).Value Is Nothing = False Then
                    tempvalue = additionalvalue.Rows(qt).Cells(2).Value.ToString
                End If
                If tempkey <> "" And tempvalue <> "" Then
                    ' A "#IMAGE#" cell is replaced by the cropped question image. It is anchored
                    ' into the Excel header cell, added to the PDF header, or emitted as an img
                    ' tag for HTML.
                    If reportdatalist.Rows(qIndex).Cells(tempvalue).Value.ToString = "#IMAGE#" Then
                        Dim imgfilename As String = CurPaperConfig.PaperPath & "/image/QueImg/sheet_" & reportdatalist.Rows(qIndex).Cells(1).Value.ToString & "_" & GetQueName(GetQueIndex(tempvalue)) & ".gif"

                        Try
                            Dim bytes As Byte() = File.ReadAllBytes(imgfilename)
                            Dim index As Integer = excelbook.AddPicture(bytes, PictureType.JPEG)
                            Dim picAnchor As HSSFClientAnchor = New HSSFClientAnchor(0, 0, 0, 0, excelcolumnindex, excelrowindex, excelcolumnindex + 1, excelrowindex + 1)
                            Dim picture As HSSFPicture = hssfpat.CreatePicture(picAnchor, index)
                            Using bmp As New Bitmap(imgfilename)
                                ' The Excel column width follows the bitmap width times 10. If
                                ' reading or embedding the image fails, the exception text is
                                ' written into the cell instead.
                                excelsheet.SetColumnWidth(excelcolumnindex, bmp.Width * 10)
                            End Using
                        Catch ex As Exception
                            excelcell.SetCellValue(ex.Message)
                        End Try

                        '将小图向大的替换
                        If outputtarget = "pdf" Then
                            ehead.AddElement(doc.Img(CInt(reportdatalist.Rows(qIndex).Cells(1).Value.ToString), GetQueIndex(tempvalue) + 1))
                        Else
                            tempvalue = "<img src=""" & imgfilename & """/>"
                        End If
                    Else
                        tempvalue = reportdatalist.Rows(qIndex).Cells(tempvalue).Value.ToString
                        If outputtarget = "pdf" Then
                            isheader.Add(New Phrase(tempvalue, doc.TitleFont))
                        End If
                        ' Text values are appended to column 0, so several additional values end
                        ' up concatenated in one Excel cell.
                        excelcell.SetCellValue(excelcell.StringCellValue & tempvalue)
                    End If
                    headcounter += 1
                End If

                tempQueString = Replace(tempQueString, tempkey, tempvalue)
            Next
            ' Column 0 holds the header information, and question scores start at column 1.
            excelcolumnindex += 1
            ' With no additional values, the PDF header falls back to the Identity column, and the
            ' first identity choice is selected if none is set.
            If headcounter = 0 And outputtarget = "pdf" Then
                If Identity.Text = "" Then Identity.SelectedIndex = 0
                isheader.Add(New Phrase(reportdatalist.Rows(qIndex).Cells(Identity.Text).Value.ToString, doc.CellFont(New BaseColor(227, 108, 10), 10, True)))
            End If

            If outputtarget = "pdf" Then
                ehead.AddElement(isheader)
                ' Per sheet, doc_q wraps doc_e. doc_e stacks the header cell, the 4-column
                ' question grid doc_o and a spacer cell.
                doc_q = New PdfPTable(1)
                doc_q.WidthPercentage = 100
                doc_q.DefaultCell.Padding = 0
                doc_q.DefaultCell.BorderWidth = 0
                doc_e = New PdfPTable(1)
                doc_o = New PdfPTable(4)

                doc_e.WidthPercentage = 100
                doc_e.SetWidths(New Integer() {900})
                doc_e.DefaultCell.Padding = 0
                doc_e.DefaultCell.BorderWidth = 0
                doc_e.DefaultCell.BorderWidthBottom = 2
                doc_e.DefaultCell.BorderColorBottom = New BaseColor(128, 100, 162)
                doc_e.DefaultCell.PaddingBottom = 7
                doc_e.AddCell(ehead)
                ' The default cell is changed after the header cell is added, so the grid added
                ' later gets a right border rather than the header's bottom border.
                doc_e.DefaultCell.BorderWidth = 0
                doc_e.DefaultCell.BorderWidthBottom = 0
                doc_e.DefaultCell.BorderColorBottom = New BaseColor(255, 255, 255)
                doc_e.DefaultCell.BorderColorRight = New BaseColor(128, 100, 162)
                doc_e.DefaultCell.BorderWidthRight = 0.5

                doc_o.DefaultCell.BorderWidth = 0
                doc_o.DefaultCell.Padding = 1
                doc_o.DefaultCell.PaddingBottom = 4
                doc_o.HorizontalAlignment = 1
                doc_o.WidthPercentage = 100

            End If

            ' Scores are recorded per title for this sheet, so special questions can be computed
            ' from earlier ones. Ordinary questions come first in the loop, and Add throws if a
            ' title repeats.
            Dim scoreDic As New Dictionary(Of String, Double)
            '遍历每一个试题的标题
            Dim score As Double
            For QueNo As Integer = 0 To reportQue.RowCount - 1
                '对于每一个试题，取回对应学生的这个试题的记录
                Dim nojoin As Boolean = True
                If QueNo < mydatagrid.ColumnCount - 4 Then '如果是普通题
                    ' Image-type structure cells score 0 and are excluded from the output, the
                    ' totals and the Excel columns.
                    nojoin = CurPaperConfig.StructureRow.Cell(QueNo).Type <> DataCell.DataType.image

                    If nojoin Then
                        score = GetQueScore(QueTitles(QueNo), reportdatalist.Rows(qIndex).Cells(QueTitles(QueNo)).Value.ToString)
                    Else
                        score = 0
                    End If
                Else
                    '否则，该位置有两个以上子题可能出现，分别判断一下，
                    Dim specq As AddSpecQue.ReportQue = GetSpecQueByName(QueTitles(QueNo)) '首先取回指定名字的这个特定试题对象
                    score = GetSqecQueScore(specq, scoreDic)
                End If
                scoreDic.Add(QueTitles(QueNo), score)

                If QueNeedOutput(QueTitles(QueNo)) And nojoin Then
                    Dim qValue As String = ""
                    If QueNo < mydatagrid.ColumnCount - 4 Then
                        qValue = reportdatalist.Rows(qIndex).Cells(QueTitles(QueNo)).Value.ToString
                        If IsBlankValue(reportdatalist.Rows(qIndex).Cells(QueTitles(QueNo)).Value.ToString) Then blankCount += 1
                        If IsDupValue(reportdatalist.Rows(qIndex).Cells(QueTitles(QueNo)).Value.ToString) Then dupCount += 1
                    End If
                    ' userscore is reset for each sheet, so every sheet's [$totalscore] shows
                    ' that sheet's own sum.
                    userscore += score

                    ' Special questions leave qValue empty, so their line reads "title : (score)".
                    AnaString &= Replace(SingleQue, "[$value]", QueTitles(QueNo) & " : " & "<strong>" & qValue & "(" & score & ")</strong><br />")

                    ' wrongCount rises for every output question regardless of its score, so
                    ' [$wrong] equals the number of questions shown.
                    wrongCount += 1

                    If outputtarget = "pdf" Then
                        ' pagecounter steps once every 4 cells, which is one row of the 4-column
                        ' grid, and it is not reset between sheets. For example, cells 0 to 3 get
                        ' pagecounter 1 (odd, light blue) and cells 4 to 7 get 2 (white).
                        If QueCounter Mod 4 = 0 Then
                            pagecounter += 1
                        End If


                        If pagecounter Mod 2 = 1 Then
                            doc_color = New BaseColor(242, 249, 251)
                        Else
                            doc_color = New BaseColor(255, 255, 255)
                        End If
                        doc_o.DefaultCell.BackgroundColor = doc_color
                        doc_o.AddCell(New Phrase(QueTitles(QueNo) & " : " & qValue & "(" & score & ")", doc.NormalFont))

                    End If


                    QueCounter += 1


                    excelcell = excelrow.CreateCell(excelcolumnindex)
                    excelcell.SetCellValue(score)

                    If HasListTitle Then '如果已经有表头，就不再进行处理
                    Else
                        ' Header titles are written into the row above the first sheet written,
                        ' which is row 0, and only while HasListTitle is still False.
                        excelcell = excelsheet.GetRow(excelrowindex - 1).GetCell(excelcolumnindex)
                        If excelcell Is Nothing Then excelcell = excelsheet.GetRow(excelrowindex - 1).CreateCell(excelcolumnindex)
                        excelcell.CellStyle = headstyle
                        excelcell.SetCellValue(QueTitles(QueNo))
                    End If
                    excelcolumnindex += 1  '把单独一个普通题分离出来处理

                End If
            Next

            ' HasListTitle is only reached by rows that were not skipped, so headers come from the
            ' first non-answer sheet.
            HasListTitle = True

            ' Both the total and user score placeholders take the same sum of output question
            ' scores.
            tempQueString = Replace(tempQueString, "[$totalscore]", userscore.ToString)
            tempQueString = Replace(tempQueString, "[$userscore]", userscore.ToString)
            tempQueString = Replace(tempQueString, "[$dup]", dupCount.ToString)
            tempQueString = Replace(tempQueString, "[$blank]", blankCount.ToString)
            tempQueString = Replace(tempQueString, "[$wrong]", wrongCount.ToString)


            '设置Rank为空
            If showrank_1.Checked Then
                tempQueString = Replace(tempQueString, "[$rank]", recordrank.ToString)
            Else
                tempQueString = Replace(tempQueString, "[$rank]", "")
            End If

            tempQueString = Regex.Replace(tempQueString, "\[\$que\](.*)\[\/\$que\]", AnaString)

            ShowRankNo += 1

            ' A new PDF page starts before sheets 1 + k*pageSize. With a page size of 3, sheets 4,
            ' 7 and so on begin new pages.
            If ((ShowRankNo - 1) Mod pageSizeValue = 0 And ShowRankNo > 1) And outputtarget = "pdf" Then
                doc.NewPage()
            End If

            '将多个loop char加起来
            If ShowRankNo Mod pageSizeValue = 0 And ShowRankNo < reportdatalist.RowCount Then
                tempQueString = Replace(tempQueString, "[$pagebreaker]", "<img class=""breaker"" />")
            Else
                tempQueString = Replace(tempQueString, "[$pagebreaker]", "")
            End If

            If outputtarget = "pdf" Then
                doc_o.CompleteRow()
                doc_e.AddCell(doc_o)

                Dim aEmpCell_ As PdfPCell = New PdfPCell()
                aEmpCell_.Colspan = 2
                aEmpCell_.Padding = -2
                aEmpCell_.BorderWidth = 0
                aEmpCell_.BackgroundColor = New BaseColor(182, 221, 232)
                aEmpCell_.AddElement(New Phrase(" ", doc.NormalFont))
                doc_e.AddCell(aEmpCell_)

                doc_q.AddCell(doc_e)
                doc.Add(doc_q)
                doc.Add(New Paragraph("  "))
            End If

            '将单人char加起来


            SheetBody &= tempQueString
        Next


        ' The workbook is built for every target but is written to disk only for xls. File.Create
        ' overwrites an existing file.
        If outputtarget = "xls" Then
            Dim xlsFile As Stream = File.Create(savepath.Text)
            excelbook.Write(xlsFile)
            xlsFile.Close()
        End If

        excelbook.Dispose()

        Dim perfectCount As Integer = 0
        ' Only indices below ShowRankNo, the number of sheets written, are counted.
        For tempint As Integer = 0 To ShowRankNo - 1
            If IsBlank(tempint) Then perfectCount += 1
        Next
        '对于每一份试卷分析结果，有被完成信息替换0
        contents = Replace(contents, "[$title]", outputtitle.Text)
        ' [$total] and [$error] use the full row count, which includes any answer key rows, while
        ' the PDF summary below uses ShowRankNo.
        contents = Replace(contents, "[$total]", reportdatalist.RowCount.ToString)
        contents = Replace(contents, "[$perfect]", perfectCount.ToString)
        contents = Replace(contents, "[$error]", (reportdatalist.RowCount - perfectCount).ToString)
        contents = Replace(contents, "[$date]", Now.Date.ToString)
        contents = Replace(contents, "[$finalloopstring]", SheetBody)

        If outputtarget = "pdf" Then
            doc_e = New PdfPTable(1)
            doc_e.WidthPercentage = 100
            doc_e.DefaultCell.BorderColorTop = New BaseColor(227, 108, 10)
            doc_e.DefaultCell.BorderColorBottom = New BaseColor(227, 108, 10)
            doc_e.DefaultCell.BorderWidthTop = 1
            doc_e.DefaultCell.BorderWidthBottom = 1
            Dim ttemp As PdfPCell = New PdfPCell()
            ttemp.BorderWidth = 0
            ttemp.BackgroundColor = New BaseColor(255, 255, 255)
            ttemp.BorderColorTop = New BaseColor(227, 108, 10)
            ttemp.BorderColorBottom = New BaseColor(227, 108, 10)
            ttemp.BorderWidthTop = 1
            ttemp.BorderWidthBottom = 1
            ttemp.PaddingBottom = 8
            ttemp.HorizontalAlignment = 1
            ' The PDF summary fills the Text28 format with the sheets written, the perfect count,
            ' the remainder and the current time.
            ttemp.AddElement(New Phrase(String.Format(My.Resources.Text28, ShowRankNo.ToString, perfectCount.ToString, (ShowRankNo - perfectCount).ToString, Now.ToString), doc.NormalFont))
            doc_e.AddCell(ttemp)
            doc.Add(doc_e)
            doc.Save()
        ElseIf outputtarget = "html" Then
            ' Deleting first makes the append act as an overwrite. File.Delete does not fail when
            ' the file is absent.
            File.Delete(savepath.Text)
            File.AppendAllText(savepath.Text, contents)
        End If

        If MsgBox(My.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                ' Backslashes are turned into forward slashes before the file is handed to the
                ' shell, and any launch error is shown rather than thrown.
                Process.Start(Replace(savepath.Text, "\", "/"))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub
End Class
