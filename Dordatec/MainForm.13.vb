' Builds a per-respondent answer report from the rows of reportdatalist, either as a PDF through
' PdfDoc and iTextSharp tables or as an HTML page filled from the template temp_2.html. The
' question titles and option values come from the paper's template_pN.tmp XML files. The correct
' answers come from the answer-key row of mydatagrid. Each record is then compared question by
' question against that key to produce its score, wrong, blank and duplicate counts. Those counts
' feed both the per-record block and the closing totals. The text fields, check boxes and grids on
' the form supply the output path, format, page size, identity column and extra fields.
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports OleDb
Imports System.Drawing.Imaging
Imports System.Diagnostics
Partial Public Class MainForm
    Inherits Form

#Region "输出"
    Private Sub Report_1_2()
        Dim sphtml As String = "html"
        Dim ReportStyle As Integer = 2
        Dim CellCount As Integer = 0
        Dim ImgCount As Integer = 0
        ' The first four grid columns are not questions, so question i is read from grid column i
        ' + 4 (see the answer-key loop below).
        Dim ColCount As Integer = mydatagrid.ColumnCount - 4
        Dim PageTotalColIndex As Integer = 2
        If Not File.Exists(Application.StartupPath + "/template/" + "temp_" + ReportStyle.ToString + ".html") Then
            MsgBox(My.Resources.Msg28)
            Exit Sub
        End If

        Dim totaltable As New PdfPTable(1)
        Dim infotable As New PdfPTable(2)
        Dim finalsubtable As New PdfPTable(4)

        Dim rowindex As Integer = 0
        Dim colindex As Integer = 0


        ' An empty path defaults to output.pdf in the paper folder; the HTML branch later swaps
        ' its extension to .html.
        If savepath.Text = "" Then savepath.Text = CurPaperConfig.PaperPath + "/output.pdf"
        Dim pdfdoc As PdfDoc
        ' IndexOf must be greater than 0, so ".pdf" has to appear after the first character of the
        ' format text to select PDF output.
        If outputformat.Text.IndexOf(".pdf") > 0 Then
            pdfdoc = New PdfDoc(savepath.Text, outputtitle.Text)
            sphtml = "pdf"
        Else
            If savepath.Text = "" Then savepath.Text = CurPaperConfig.PaperPath + "/output.html"
            savepath.Text = IO.Path.ChangeExtension(savepath.Text, ".html")
        End If

        ' Removing CRLF lets the regex "." in the patterns below match across what were separate
        ' template lines, since "." does not match a newline by default.
        Dim outputhtml As String = File.ReadAllText(Application.StartupPath + "/template/" + "temp_" + ReportStyle.ToString + ".html").Replace(vbCrLf, "")

        ' The greedy (.*) spans from the first opening loop marker to the last closing one, and
        ' this block becomes the per-record snippet repeated for every respondent.
        Dim staticloopstring As String = Regex.Match(outputhtml, "\[\$loop_area\](.*)\[\/\$loop_area\]", RegexOptions.IgnoreCase).Groups.Item(1).Value
        ' The loop block is replaced by a placeholder that receives the concatenated per-record
        ' output near the end.
        outputhtml = Regex.Replace(outputhtml, "\[\$loop_area\](.*)\[\/\$loop_area\]", "[$finalloopstring]")
        outputhtml = Regex.Replace(outputhtml, "\[\$info\](.*)\[\/\$info\]", "")

        Dim tempquestr As String = ""
        Dim tempinfoStr As String = ""
        Dim tempuserblankstr As String = ""
        Dim tempblankstr As String = ""
        ' The [$que] inner snippet is the per-question fragment; its [$value] is filled once per
        ' question and the results are joined.
        tempquestr = Regex.Match(staticloopstring, "\[\$que\](.*)\[\/\$que\]", RegexOptions.IgnoreCase).Groups.Item(1).Value

        Dim standardrow_id As Integer = 0
        Dim datacol As Integer = 0
        Dim graphindex_col As Integer = 0
        Dim userwrongchoose As String = ""
        Dim tempidstr As String = ""
        Dim totalRecord As Integer = reportdatalist.RowCount


        If totalRecord = 0 Then MsgBox(My.Resources.Msg29, MsgBoxStyle.Information) : Exit Sub
        ' The second bound of 100 holds the real options plus the blank and duplicate slots, so a
        ' question can have at most 99 boxes.
        Dim argstandarddata(ColCount, 100) As Integer '存放每一个选项的答案情况：空值、正常选择的0~95
        Dim argstandardinfo(ColCount, 100) As String '存放每一个选项的答案情况：空值、正常选择的0~95
        Dim argqueoptionscount(ColCount) As Integer
        Dim argquetitle(ColCount) As String
        Dim argstandardvalue(ColCount) As String
        ' Every record starts flagged as output-worthy; a blank or duplicate answer on any
        ' question clears its flag, and the survivors are counted as perfect.
        Dim argneedoutput(totalRecord) As Boolean

        For standardrow_id = 0 To totalRecord - 1 Step 1
            argneedoutput(standardrow_id) = True
        Next
        standardrow_id = 0
        ' Items from all template pages get consecutive indexes, so they must appear in the same
        ' order as the question columns of mydatagrid. Failing to load page 1 aborts the report,
        ' while a later failure just ends the page list.
        For row As Integer = 1 To CurPaperConfig.TotalTempate Step 1
            Dim standardxml As New XmlDocument
            Try
                standardxml.Load(CurPaperConfig.PaperPath + "\template_p" + row.ToString + ".tmp")
            Catch ex As Exception
                If row = 1 Then
                    MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
                    Return
                Else
                    Exit For
                End If
            End Try
            For Each que_node As XmlNode In standardxml.SelectNodes("//itemlist/item")
                CellCount = 0
                argqueoptionscount(standardrow_id) = 0
                argquetitle(standardrow_id) = que_node.SelectSingleNode("title").InnerText
                For Each node As XmlNode In que_node.SelectNodes("boxlist/box")
                    argstandardinfo(standardrow_id, CellCount) = node.SelectSingleNode("value").InnerText
                    argstandarddata(standardrow_id, CellCount) = 0
                    argqueoptionscount(standardrow_id) += 1
                    CellCount += 1
                Next

                ' Two extra slots follow the real options, one for the blank marker and one for
                ' the duplicate marker. For example, 4 boxes give indexes 0–3, blank at 4,
                ' duplicate at 5 and an option count of 6.
                argstandarddata(standardrow_id, CellCount) = 0
                argstandardinfo(standardrow_id, CellCount) = blankString
                argstandarddata(standardrow_id, CellCount + 1) = 0
                argstandardinfo(standardrow_id, CellCount + 1) = dupString
                argqueoptionscount(standardrow_id) += 2

                standardrow_id += 1
            Next

        Next
        ' A negative index means no answer-key row exists; the PDF document opened above is
        ' disposed before leaving.
        Dim AnswerItemRowIndex As Integer = GetAnsRowIndex()
        If AnswerItemRowIndex < 0 Then
            MsgBox(My.Resources.Msg30, MsgBoxStyle.Information)
            If sphtml = "pdf" Then pdfdoc.Dispose()
            Exit Sub
        End If

        For colindex = 0 To ColCount - 1 Step 1
            argstandardvalue(colindex) = mydatagrid.Rows(AnswerItemRowIndex).Cells(colindex + 4).Value.ToString
        Next

        standardrow_id = 0
        ' Tallies, for each question and each record, how many times every option value was
        ' chosen. Blank or duplicate answers also clear the record's perfect flag.
        For rowindex = 0 To ColCount - 1 Step 1
            For datacol = 0 To totalRecord - 1 Step 1

                For standardrow_id = 0 To argqueoptionscount(rowindex) - 1 Step 1
                    If reportdatalist.Rows(datacol).Cells(argquetitle(rowindex)).Value.ToString = argstandardinfo(rowindex, standardrow_id) Then
                        argstandarddata(rowindex, standardrow_id) += 1
                    End If

                Next
                If IsBlankValue(reportdatalist.Rows(datacol).Cells(argquetitle(rowindex)).Value.ToString) Then argneedoutput(datacol) = False : argstandarddata(rowindex, standardrow_id) += 1
                If IsDupValue(reportdatalist.Rows(datacol).Cells(argquetitle(rowindex)).Value.ToString) Then argneedoutput(datacol) = False : argstandarddata(rowindex, standardrow_id + 1) += 1

            Next
        Next

        Dim totalscore As Double
        Dim tempscorestr As String = ""
        Dim userscore As Double
        Dim resultoption As String = ""
        Dim inforCount As Integer = 0
        Dim blankCount As Integer
        Dim userblank As Integer
        Dim dupCount As Integer
        Dim graphindex_row As Integer
        Dim perfect As Integer = 0
        Dim PageTotal As Integer
        Dim TotalCols As Integer = 0
        Dim IsPageTotalExist As Boolean = True
        Dim QueScoreCount As Integer = 0
        Dim rank As Integer
        Dim tempid As Integer
        Dim PageCount As Integer
        Dim IsPageTotelValueAnswer As Boolean
        Dim ColorCount As Integer = 0
        Dim bgcolor As BaseColor
        ' Records per page; a non-numeric or non-positive entry falls back to 1.
        If IsNumeric(PageSize.Text) Then PageTotal = CInt(PageSize.Text)
        If PageTotal < 1 Then PageTotal = 1
        '开始输出
        For standardrow_id = 0 To totalRecord - 1
            userwrongchoose = ""
            userscore = 0.0
            userblank = 0
            inforCount = 0
            blankCount = 0
            dupCount = 0
            QueScoreCount = 0
            ' The answer-key row itself is not reported.
            If reportdatalist.Rows(standardrow_id).Cells("isanswer").Value.ToString = "1" Then Continue For
            tempid = CInt(reportdatalist.Rows(standardrow_id).Cells("id").Value.ToString)
            rank = GetRank(tempid)
            ' The [$id] placeholder uses the chosen identity column when one is set, otherwise the
            ' id column.
            If Identity.Text <> "" Then
                tempinfoStr = Replace(staticloopstring, "[$id]", reportdatalist.Rows(standardrow_id).Cells(Identity.Text).Value.ToString)
            Else
                tempinfoStr = Replace(staticloopstring, "[$id]", reportdatalist.Rows(standardrow_id).Cells("id").Value.ToString)
            End If

            Dim ele1 As New PdfPCell
            Dim para1 As New Paragraph
            Dim hasinfo As Integer = 0
            ele1.BorderWidth = 0
            ele1.BorderWidthBottom = 2
            ele1.BorderColorBottom = New BaseColor(128, 100, 162)
            ele1.PaddingBottom = 7
            ele1.NoWrap = True
            Dim htmlvalue As String = ""

            ' Stops one row short of the grid's end. Column 1 holds the template placeholder text
            ' and column 2 the reportdatalist field whose value replaces it.
            For addi As Integer = 0 To additionalvalue.RowCount - 2 Step 1
                Dim addi_field As String = additionalvalue.Rows(addi).Cells.Item(1).Value.ToString
                htmlvalue = ""
                If Not additionalvalue.Rows(addi).Cells.Item(2).Value Is Nothing Then htmlvalue = additionalvalue.Rows(addi).Cells.Item(2).Value.ToString
                If addi_field <> "" And htmlvalue <> "" Then


                    ' A field holding "#IMAGE#" is rendered as that sheet's cropped question image
                    ' instead of text. In PDF it is embedded directly; in HTML it becomes an img
                    ' tag pointing at sheet_<cell 1 value>_<question name>.gif.
                    If reportdatalist.Rows(standardrow_id).Cells(htmlvalue).Value.ToString = "#IMAGE#" Then
                        If sphtml = "pdf" Then
                            ele1.AddElement(pdfdoc.Img(CInt(reportdatalist.Rows(standardrow_id).Cells(1).Value.ToString), GetQueIndex(htmlvalue) + 1))
                        Else
                            htmlvalue = "<img src=" + Chr(34) + CurPaperConfig.PaperPath + "/image/QueImg/" + "sheet_" + reportdatalist.Rows(standardrow_id).Cells(1).Value.ToString + "_" + GetQueName(GetQueIndex(htmlvalue)) + ".gif" + Chr(34) + "/>"
                        End If
                    Else
                        htmlvalue = reportdatalist.Rows(standardrow_id).Cells(htmlvalue).Value.ToString
                        If sphtml = "pdf" Then
                            para1.Add(New Phrase(htmlvalue, pdfdoc.TitleFont))
                        End If

                    End If
                    hasinfo += 1
                End If
                tempinfoStr = Replace(tempinfoStr, addi_field, htmlvalue)
            Next
            ' If no extra field produced a header, the PDF header falls back to the identity
            ' column, selecting its first entry when none is chosen.
            If hasinfo = 0 And sphtml = "pdf" Then
                If Identity.Text = "" Then Identity.SelectedIndex = 0
                para1.Add(New Phrase(reportdatalist.Rows(standardrow_id).Cells(Identity.Text).Value.ToString, pdfdoc.CellFont(New BaseColor(227, 108, 10), 10, True)))
            End If
            ' Each record gets fresh tables. A one-column wrapper holds a two-column info table
            ' (width ratio 200:700) whose first row is the header cell. Below it, a four-column
            ' grid lists every question result.
            If sphtml = "pdf" Then
                ele1.AddElement(para1)
                totaltable = New PdfPTable(1)
                totaltable.WidthPercentage = 100
                totaltable.DefaultCell.Padding = 0
                totaltable.DefaultCell.BorderWidth = 0
                infotable = New PdfPTable(2)
                finalsubtable = New PdfPTable(4)
                infotable.WidthPercentage = 100
                infotable.SetWidths(New Integer() {200, 700})
                infotable.DefaultCell.Padding = 0
                infotable.DefaultCell.BorderWidth = 0
                infotable.DefaultCell.BorderWidthBottom = 2
                infotable.DefaultCell.BorderColorBottom = New BaseColor(128, 100, 162)
                infotable.DefaultCell.PaddingBottom = 7
                infotable.AddCell(ele1)
                infotable.AddCell("")

                ' The default cell style is changed after the header row, so later cells lose the
                ' bottom rule and gain a thin right border separating the stats column from the
                ' result grid.
                infotable.DefaultCell.BorderWidth = 0
                infotable.DefaultCell.BorderWidthBottom = 0
                infotable.DefaultCell.BorderColorBottom = New BaseColor(255, 255, 255)
                infotable.DefaultCell.BorderColorRight = New BaseColor(128, 100, 162)
                infotable.DefaultCell.BorderWidthRight = 0.5

                finalsubtable.DefaultCell.BorderWidth = 0
                finalsubtable.DefaultCell.Padding = 1
                finalsubtable.DefaultCell.PaddingBottom = 4
                finalsubtable.HorizontalAlignment = 1
                finalsubtable.WidthPercentage = 100
            End If

            For colindex = 0 To ColCount - 1 Step 1
                IsPageTotelValueAnswer = False
                If QueNeedOutput(argquetitle(colindex)) And CurPaperConfig.StructureRow.Cell(colindex).Type <> DataCell.DataType.image Then

                    ' The maximum score is summed only while handling the first reported record.
                    ' The flag is then cleared, so the same total is reused for every later
                    ' record.
                    If IsPageTotalExist Then
                        totalscore += GetQueScore(argquetitle(colindex), argstandardvalue(colindex))
                    End If

                    ' A match with the key adds that question's score. A mismatch is listed as
                    ' "given=>expected" in bold, and also bumps the blank or duplicate counter
                    ' when it applies. Every mismatch, blank and duplicate included, counts toward
                    ' the [$wrong] total.
                    If argstandardvalue(colindex) = reportdatalist.Rows(standardrow_id).Cells(argquetitle(colindex)).Value.ToString Then
                        userwrongchoose += Replace(tempquestr, "[$value]", argquetitle(colindex) + " : " + argstandardvalue(colindex))
                        inforCount += 1
                        userscore += GetQueScore(argquetitle(colindex), argstandardvalue(colindex))
                        IsPageTotelValueAnswer = True
                    Else
                        If IsBlankValue(reportdatalist.Rows(standardrow_id).Cells(argquetitle(colindex)).Value.ToString) Then blankCount += 1
                        If IsDupValue(reportdatalist.Rows(standardrow_id).Cells(argquetitle(colindex)).Value.ToString) Then dupCount += 1
                        userwrongchoose += Replace(tempquestr, "[$value]", argquetitle(colindex) + " : <strong>" + reportdatalist.Rows(standardrow_id).Cells(argquetitle(colindex)).Value.ToString + "=>" + argstandardvalue(colindex) + "</strong><br />")
                        userblank += 1
                    End If
                    If sphtml = "pdf" Then
                        ' TotalCols grows once per four questions, that is once per grid row,
                        ' giving alternating row shading. For example, questions 0–3 fall in row 1
                        ' (odd, tinted) and questions 4–7 in row 2 (white). TotalCols is never
                        ' reset, so banding carries over from one record to the next.
                        If (QueScoreCount Mod 4 = 0) Then TotalCols += 1
                        If TotalCols Mod 2 = 1 Then
                            bgcolor = New BaseColor(242, 249, 251)
                        Else
                            bgcolor = New BaseColor(255, 255, 255)
                        End If
                        finalsubtable.DefaultCell.BackgroundColor = bgcolor
                        If Not IsPageTotelValueAnswer Then
                            finalsubtable.AddCell(New Phrase(argquetitle(colindex) + " : " + reportdatalist.Rows(standardrow_id).Cells(argquetitle(colindex)).Value.ToString + "=>" + argstandardvalue(colindex), pdfdoc.NormalBoldFont))
                        Else
                            finalsubtable.AddCell(New Phrase(argquetitle(colindex) + " : " + argstandardvalue(colindex), pdfdoc.NormalFont))
                        End If

                    End If
                    QueScoreCount += 1
                End If

            Next
            ' Turns off score accumulation after the first reported record.
            If IsPageTotalExist Then IsPageTotalExist = False

            tempinfoStr = Replace(tempinfoStr, "[$totalscore]", totalscore.ToString)
            tempinfoStr = Replace(tempinfoStr, "[$userscore]", userscore.ToString)
            tempinfoStr = Replace(tempinfoStr, "[$dup]", dupCount.ToString)
            tempinfoStr = Replace(tempinfoStr, "[$blank]", blankCount.ToString)
            tempinfoStr = Replace(tempinfoStr, "[$wrong]", userblank.ToString)
            If showrank_1.Checked Then
                tempinfoStr = Replace(tempinfoStr, "[$rank]", rank.ToString)
            Else
                tempinfoStr = Replace(tempinfoStr, "[$rank]", "")
            End If
            ' Swaps the whole [$que] block for the joined per-question fragments.
            tempinfoStr = Regex.Replace(tempinfoStr, "\[\$que\](.*)\[\/\$que\]", userwrongchoose)
            PageCount += 1


            ' With PageTotal 3, a new PDF page starts before records 4, 7, 10 and so on.
            If (PageCount - 1) Mod PageTotal = 0 And PageCount > 1 And sphtml = "pdf" Then
                pdfdoc.NewPage()
            End If
            ' The HTML page-break marker is emitted after every PageTotal-th record while
            ' PageCount is still below the row count.
            If PageCount Mod PageTotal = 0 And PageCount < totalRecord Then
                tempinfoStr = Replace(tempinfoStr, "[$pagebreaker]", "<img class=" + Chr(34) + "breaker" + Chr(34) + " />")
            Else
                tempinfoStr = Replace(tempinfoStr, "[$pagebreaker]", "")
            End If

            If sphtml = "pdf" Then
                ' Pads the last partial row of the four-column grid so the table renders.
                finalsubtable.CompleteRow()
                If showrank_1.Checked Then
                    infotable.AddCell(New Phrase(vbCrLf + My.Resources.Text26 + "：" + CStr(userscore) + "/" + CStr(totalscore) + vbCrLf + vbCrLf + My.Resources.DupString + "：" + CStr(dupCount) + vbCrLf + vbCrLf + My.Resources.BlankString + "：" + CStr(blankCount) + vbCrLf + vbCrLf + My.Resources.Text29 + "：" + CStr(userblank) + vbCrLf + vbCrLf + My.Resources.Text25 + ":" + CStr(rank), pdfdoc.NormalFont))
                Else
                    infotable.AddCell(New Phrase(vbCrLf + My.Resources.Text26 + "：" + CStr(userscore) + "/" + CStr(totalscore) + vbCrLf + vbCrLf + My.Resources.DupString + "：" + CStr(dupCount) + vbCrLf + vbCrLf + My.Resources.BlankString + "：" + CStr(blankCount) + vbCrLf + vbCrLf + My.Resources.Text29 + "：" + CStr(userblank) + vbCrLf, pdfdoc.NormalFont))
                End If

                infotable.AddCell(finalsubtable)
                ' A two-column shaded strip closes each record's block as a visual separator.
                Dim emptrline As PdfPCell = New PdfPCell
                emptrline.Colspan = 2
                emptrline.Padding = -2
                emptrline.BorderWidth = 0
                emptrline.BackgroundColor = New BaseColor(182, 221, 232)
                emptrline.AddElement(New Phrase(" ", pdfdoc.NormalFont))
                infotable.AddCell(emptrline)
                totaltable.AddCell(infotable)
                pdfdoc.Add(totaltable)
                pdfdoc.Add(New Paragraph("  "))
            End If

            resultoption &= tempinfoStr
        Next

        ' Counts the perfect flags among the first PageCount row indexes; the HTML [$error] is the
        ' row count minus that number.
        For datacol = 0 To PageCount - 1 Step 1
            If argneedoutput(datacol) Then perfect += 1
        Next
        outputhtml = Replace(outputhtml, "[$title]", outputtitle.Text)
        outputhtml = Replace(outputhtml, "[$total]", totalRecord.ToString)
        outputhtml = Replace(outputhtml, "[$perfect]", perfect.ToString)
        outputhtml = Replace(outputhtml, "[$error]", (totalRecord - perfect).ToString)
        outputhtml = Replace(outputhtml, "[$date]", Now.Date.ToString)
        outputhtml = Replace(outputhtml, "[$finalloopstring]", resultoption)

        ' The PDF ends with a one-row summary whose Text28 format receives the reported count,
        ' perfect count, remainder and current time.
        If sphtml = "pdf" Then
            finalsubtable = New PdfPTable(1)
            finalsubtable.WidthPercentage = 100
            finalsubtable.DefaultCell.BorderColorTop = New BaseColor(227, 108, 10)
            finalsubtable.DefaultCell.BorderColorBottom = New BaseColor(227, 108, 10)
            finalsubtable.DefaultCell.BorderWidthTop = 1
            finalsubtable.DefaultCell.BorderWidthBottom = 1
            Dim finalstatcell As New PdfPCell
            finalstatcell.BorderWidth = 0
            finalstatcell.BackgroundColor = New BaseColor(255, 255, 255)
            finalstatcell.BorderColorTop = New BaseColor(227, 108, 10)
            finalstatcell.BorderColorBottom = New BaseColor(227, 108, 10)
            finalstatcell.BorderWidthTop = 1
            finalstatcell.BorderWidthBottom = 1
            finalstatcell.PaddingBottom = 8
            finalstatcell.HorizontalAlignment = 1
            finalstatcell.AddElement(New Phrase(String.Format(My.Resources.Text28, PageCount.ToString, perfect.ToString, (PageCount - perfect).ToString, Now.ToString), pdfdoc.NormalFont))
            finalsubtable.AddCell(finalstatcell)
            pdfdoc.Add(finalsubtable)
            pdfdoc.Save()
        Else
            ' Deleting first makes the append write a fresh file rather than extend an old one.
            File.Delete(savepath.Text)
            File.AppendAllText(savepath.Text, outputhtml)
        End If
        ' On OK the finished file is handed to the shell to open, and any failure is shown as a
        ' message.
        If MsgBox(My.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                Process.Start(Replace(savepath.Text, "\", "/"))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub
#End Region

End Class
