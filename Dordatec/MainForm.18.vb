' Gathers the main form's report and upkeep helpers. An image report reads per-question sizes from
' template XML files, then fills either a PDF through PdfDoc or an HTML page built from a
' template. Statistics helpers (deviation, mode, quartiles, score buckets) sort the caller's array
' in place. Scoring helpers take weights from the reportQue grid and the paper config, and derived
' questions combine child scores already held in a dictionary. Re-reading sheet images relies on
' ScanningPageID and CurRowIndex being set before ReReadPic runs, which PreReReadPic does for each
' selected row.
Imports System.IO
Imports System.Xml
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports OleDb
Imports ZedGraph
Imports System.Management
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security.Cryptography
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util

Partial Public Class MainForm
    Inherits Form
    Implements IMessageFilter

    ''' <summary>
    ''' Emits one block per question that is both flagged for output and of image type, holding that
    ''' question's image for every data row not marked as an answer row. The per-question sizes come
    ''' from the template files, and their running index must line up with the question index used
    ''' later.
    ''' </summary>
    Private Sub Report_3_1()
        Dim templatesize As Integer = 4
        Dim ot As String = "html"
        Dim pdfdoc As PdfDoc
        Dim localpath As String = Application.StartupPath & "/template/temp_" & templatesize & ".html"

        Dim img_pdf As New PdfPTable(4)
        Dim outer_pdf As New PdfPTable(1) '上级表格
        Dim rowout As Integer = 0 '每页题目初值
        Dim itmout As Integer = 0 '每行题目初值
        Dim queout As Integer = 0 '题目初值
        Dim quetitle(CurPaperConfig.QueCount) As String
        Dim hit(CurPaperConfig.QueCount) As Integer
        Dim pagewidth(CurPaperConfig.QueCount) As Integer
        Dim content As String = ""
        ' Integer.MaxValue keeps queOut Mod mpagepercol from reaching zero, so there are no page
        ' breaks unless the field holds a number.
        Dim mpagepercol As Integer = Integer.MaxValue
        Dim sp_interval As Integer = 1

        ' Unless the page-size text is numeric, no page break is made.
        If IsNumeric(Me.PageSize.Text) Then mpagepercol = Me.PageSize.Text
        Dim templatehtml As String = ""
        Dim listtemplate As String = ""
        ' The PDF path is taken only when IndexOf finds "pdf" at a position above zero. Otherwise
        ' the output is HTML.
        If outputformat.Text.IndexOf("pdf") > 0 Then
            ot = "pdf"
            pdfdoc = New PdfDoc(Me.savepath.Text, Me.outputtitle.Text)
        Else
            savepath.Text = IO.Path.ChangeExtension(savepath.Text, ".html")
            ' Line breaks are removed so the regex dot, which does not match newlines by default,
            ' can span a whole marked block.
            templatehtml = File.ReadAllText(localpath).Replace(vbCrLf, "")
            ' The text inside the loop_area markers becomes the per-question row template. The
            ' block itself is swapped for a placeholder that is filled with the joined rows at the
            ' end.
            listtemplate = Regex.Match(templatehtml, "\[\$loop_area\](.*)\[\/\$loop_area\]", RegexOptions.IgnoreCase).Groups(1).Value
            templatehtml = Regex.Replace(templatehtml, "\[\$loop_area\](.*)\[\/\$loop_area\]", "[$finalloopstring]")
            templatehtml = Regex.Replace(templatehtml, "\[\$info\](.*)\[\/\$info\]", "")
        End If

        ' Template files are numbered from 1. If the first one fails to load, the report is
        ' aborted. If a later one fails, reading simply stops there.
        For j As Integer = 1 To CurPaperConfig.TotalTempate
            Dim item As XmlNode
            Dim xDoc As New XmlDocument
            Try
                xDoc.Load(CurPaperConfig.PaperPath & "\template_p" & j & ".tmp")
            Catch ex As Exception
                If j = 1 Then
                    MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
                    Exit Sub
                Else
                    Exit For
                End If
            End Try
            For Each item In xDoc.SelectNodes("//itemlist/item")
                If item.SelectSingleNode("type").InnerText = "image" Then
                    ' For image items the width and height are the differences between the
                    ' bottom-right and top-left coordinates. Other items get a fixed width of 1000
                    ' and height of 20.
                    pagewidth(itmout) = CInt(item.SelectSingleNode("bx").InnerText) - CInt(item.SelectSingleNode("tx").InnerText)
                    hit(itmout) = CInt(item.SelectSingleNode("by").InnerText) - CInt(item.SelectSingleNode("ty").InnerText)
                Else
                    pagewidth(itmout) = 1000
                    hit(itmout) = 20
                End If
                quetitle(itmout) = item.SelectSingleNode("title").InnerText
                ' itmOut keeps counting across all template files, so the arrays are indexed by
                ' question position in the whole paper.
                itmout += 1
            Next
        Next

        Dim row_1 As String
        Dim rowtmp As String = ""
        Dim cellperline As Integer = 1

        For i As Integer = 0 To CurPaperConfig.QueCount - 1
            If Me.QueNeedOutput(quetitle(i)) And CurPaperConfig.StructureRow.Cell(i).Type = DataCell.DataType.image Then
                row_1 = listtemplate

                queout += 1
                ' The 1000-unit row width is divided by the image width and converted to Integer,
                ' which rounds. A width of 300 gives 3.33, so 3 per row. A width of 600 gives
                ' 1.67, so 2. A width above 2000 rounds to 0 and is forced to 1 below.
                cellperline = 1000 / pagewidth(i)
                If cellperline = 0 Then cellperline = 1
                If ot = "pdf" Then
                    Dim pdfwidth(cellperline - 1) As Integer
                    For k As Integer = 0 To cellperline - 1
                        ' The columns are equal shares of 1000, for example 333 each for 3
                        ' columns. SetWidths treats them as relative widths.
                        pdfwidth(k) = 1000 / cellperline
                    Next
                    img_pdf = New PdfPTable(cellperline)
                    img_pdf.SetWidths(pdfwidth)
                    img_pdf.WidthPercentage = 100
                    img_pdf.DefaultCell.BorderWidth = 0
                    img_pdf.DefaultCell.Padding = 2

                    Dim nc As New PdfPCell
                    img_pdf.HorizontalAlignment = 1

                    nc.PaddingTop = -2
                    nc.PaddingBottom = 5

                    ' The header cell spans every column and carries the question title on a dark
                    ' background. The data cells added after it take the light default background
                    ' set below.
                    nc.AddElement(New Phrase(My.Resources.Text34 & quetitle(i), pdfdoc.CellFont(New BaseColor(255, 255, 255), 10, True)))
                    nc.BackgroundColor = New BaseColor(158, 58, 56)
                    nc.Colspan = cellperline
                    nc.BorderWidth = 0
                    img_pdf.AddCell(nc)

                    img_pdf.DefaultCell.BackgroundColor = New BaseColor(219, 229, 241)
                End If
                rowtmp = ""
                ' itmOut is reused here as the count of images placed for this question, which
                ' drives the line breaks in HTML.
                itmout = 0
                For k As Integer = 0 To reportdatalist.RowCount - 1
                    If reportdatalist.Rows(k).Cells("isanswer").Value.ToString <> "1" Then
                        If ot = "pdf" Then
                            img_pdf.AddCell(pdfdoc.ImgCell(1, CInt(reportdatalist.Rows(k).Cells(1).Value.ToString), i + 1))
                        Else
                            rowtmp &= "<img src=""" & CurPaperConfig.PaperPath & "/image/QueImg/sheet_" & reportdatalist.Rows(k).Cells(1).Value.ToString & "_" & GetQueName(i) & ".gif""/>"
                            ' A line break follows every cellperline-th image. With 3 per row it
                            ' comes after images 3, 6, and so on.
                            If (itmout + 1) Mod cellperline = 0 Then rowtmp &= "<br />"
                        End If
                        itmout += 1
                    End If

                Next

                If ot = "pdf" Then
                    ' The library drops an incomplete last row, so it is filled up first.
                    img_pdf.CompleteRow()
                    pdfdoc.Add(img_pdf)
                    pdfdoc.Add(New Paragraph(" "))
                    ' With a page size of 2, a new page starts after the 2nd, 4th, … output
                    ' question, but not once queOut reaches QueCount.
                    If queout Mod mpagepercol = 0 And queout > 0 And queout < CurPaperConfig.QueCount Then
                        pdfdoc.NewPage()
                    End If
                Else
                    If queout Mod mpagepercol = 0 And queout < CurPaperConfig.QueCount Then
                        row_1 = Replace(row_1, "[$pagebreaker]", "<img class=""breaker"" />")
                    Else
                        row_1 = Replace(row_1, "[$pagebreaker]", "")
                    End If
                    content = content & Replace(row_1, "[$imglist]", rowtmp)
                End If
            End If
        Next
        If ot = "pdf" Then
            pdfdoc.Save()
        Else
            templatehtml = Replace(templatehtml, "[$title]", Me.outputtitle.Text)
            templatehtml = Replace(templatehtml, "[$finalloopstring]", content)
            ' The old file is deleted first because AppendAllText would otherwise add to existing
            ' content rather than replace it.
            File.Delete(savepath.Text)
            File.AppendAllText(savepath.Text, templatehtml)
        End If
        If MsgBox(My.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                ' Backslashes are turned into forward slashes before the report is opened with the
                ' shell's default handler.
                Process.Start(Replace(savepath.Text, "\", "/"))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Draws a bar chart on an off-screen ZedGraph control and returns it as an image. The control
    ''' is disposed afterwards, but the returned image is not.
    ''' </summary>
    Public Function CreateBarchart(ByVal title As String, ByVal labels() As String, ByVal xAxisLabel As String, ByVal yAxislabel As String, ByVal values() As Double) As System.Drawing.Image
        Dim graph1 As New ZedGraph.ZedGraphControl
        Dim MyGraphPane As ZedGraph.GraphPane
        Dim img As System.Drawing.Image

        'get graph pane
        MyGraphPane = graph1.GraphPane

        'set title
        MyGraphPane.Title.Text = title
        MyGraphPane.XAxis.Title.Text = xAxisLabel
        MyGraphPane.YAxis.Title.Text = yAxislabel
        Dim bi As BarItem = MyGraphPane.AddBar("", Nothing, values, Color.Purple)
        ' Each bar gets a value label formatted with "N0", which shows no decimal places.
        BarItem.CreateBarLabels(MyGraphPane, True, "N0")
        bi.Bar.Fill = New ZedGraph.Fill(Color.Blue)
        MyGraphPane.XAxis.Scale.TextLabels = labels
        MyGraphPane.XAxis.Type = AxisType.Text
        MyGraphPane.XAxis.MajorTic.IsBetweenLabels = True

        MyGraphPane.Chart.Fill = New Fill(Color.White, Color.LightGoldenrodYellow, 45.0F)
        MyGraphPane.Fill = New Fill(Color.White, Color.FromArgb(220, 220, 255), 45.0F)
        ' Tell Graph to refigure all the scales and redraw
        graph1.Size = New Size(15 * values.Length, 15 * values.Length / 16 * 9)
        ' AxisChange recalculates the scales for the new data and size. This must happen before
        ' GetImage renders the chart.
        graph1.AxisChange()

        img = graph1.GetImage

        graph1.Dispose()

        Return img
    End Function

    ''' <summary>
    ''' Returns the population standard deviation, dividing by the count and not the count minus
    ''' one. For scores 2 and 4 with mean 3, the sum is 2, so the result is Sqrt(1) = 1. An empty
    ''' array gives 0/0, which is NaN.
    ''' </summary>
    Public Function GetStandardDeviation(ByVal score() As Integer, ByVal mean As Double) As Double
        Dim sum As Double = 0
        For i As Integer = 0 To score.Length - 1
            sum += (score(i) - mean) * (score(i) - mean)
        Next
        Return Math.Sqrt(sum / score.Length)
    End Function

    ''' <summary>
    ''' After sorting, runs of equal values are counted. maxCount is the current run length and
    ''' curCount is the best so far. Only a strictly longer run replaces the mode, so on a tie the
    ''' smallest value wins. If no value repeats, 0 is returned. Example: 3,1,3,2 sorts to 1,2,3,3
    ''' and the mode is 3.
    ''' </summary>
    Public Function GetMode(ByVal score() As Integer) As Integer
        Dim curcount As Integer = 0
        Dim maxcount As Integer = 1
        Dim curval = -99999
        Dim modenum As Integer = 0

        Array.Sort(score)
        For i As Integer = 0 To score.Length - 1
            If score(i) = curval Then
                maxcount += 1
                If maxcount > curcount Then
                    curcount = maxcount
                    modenum = score(i)
                End If
            Else
                curval = score(i)
                maxcount = 1
            End If
        Next

        Return modenum
    End Function

    ''' <summary>
    ''' The score is the question weight (column 2 of the reportQue row whose title matches) times
    ''' the sum of the option weights of each comma-separated selection. Example: weight 2 with
    ''' "A,B" weighted 1 and 0.5 gives 2·1 + 2·0.5 = 3. If the title is missing, the weight is not
    ''' numeric, or the lookup throws, the weight stays 0.
    ''' </summary>
    Public Function GetQueScore(ByVal tit As String, ByVal selected_value As String) As Double
        Dim optweight As Integer = 0
        Try
            For i = 0 To reportQue.RowCount
                If reportQue.Rows(i).Cells(1).Value.ToString = tit Then
                    Dim ovalue As String = reportQue.Rows(i).Cells(2).Value.ToString
                    If IsNumeric(ovalue) Then
                        optweight = CInt(ovalue)
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        Dim opt_vals() As String
        Dim score As Double = 0
        opt_vals = Split(selected_value, ",")
        For Each opt_val As String In opt_vals
            ' Empty pieces from leading, trailing or doubled commas are skipped, so an empty
            ' selection scores 0.
            If opt_val <> "" Then
                score += optweight * GetOptionWeight(tit, opt_val)
            End If
        Next

        Return score
    End Function

    ''' <summary>
    ''' Returns the weight of the box whose value equals the option. If no box matches or any lookup
    ''' or parse step throws, it falls back to 1.
    ''' </summary>
    Public Function GetOptionWeight(ByVal tit As String, ByVal opt_val As String) As Double
        Dim defweight As Double = 1
        Try
            Dim config As XmlNode = CurPaperConfig.GetConfigByQueTitle(tit)
            Dim box As XmlNode
            For Each box In config.SelectNodes("boxlist/box")
                If box.SelectSingleNode("value").InnerText = opt_val Then
                    Return CDbl(box.SelectSingleNode("weight").InnerText)
                End If
            Next
        Catch ex As Exception
        End Try
        Return defweight
    End Function

    ''' <summary>
    ''' Returns the Tag of the first reportQue row whose column-1 title matches, or Nothing when the
    ''' name is Nothing or no row matches.
    ''' </summary>
    Public Function GetSpecQueByName(ByVal name As String) As AddSpecQue.ReportQue
        If name Is Nothing Then Return Nothing
        For i As Integer = 0 To Me.reportQue.RowCount - 1
            If Me.reportQue.Rows(i).Cells(1).Value.ToString = name Then
                Return Me.reportQue.Rows(i).Tag
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Combines child scores that must already be in scoreTable, keyed by child title. Sum adds
    ''' them, Subtract takes the first child minus the second, and MIN/MAX scan every child starting
    ''' from the first. A missing key shows a coded message, and any missing operand leaves the
    ''' result at 0. An action not listed falls through and returns 0.
    ''' </summary>
    Public Function GetSqecQueScore(ByVal que As AddSpecQue.ReportQue, ByRef scoretable As Dictionary(Of String, Double)) As Double
        Dim tmpscore As Double = 0
        Select Case que.CurQueAction
            Case AddSpecQue.ReportQue.Actions.Sum  '加：加号类型将取所有计数和
                For Each tmpque As AddSpecQue.ReportQue In que.ChildrenQues
                    If scoretable.ContainsKey(tmpque.CurQueTitle) Then
                        tmpscore += scoretable(tmpque.CurQueTitle)
                    Else
                        MsgBox("SSOMR ERROR 1002")
                    End If
                Next
                Return tmpscore
            Case AddSpecQue.ReportQue.Actions.Subtract  '减
                If scoretable.ContainsKey(que.ChildrenQues(0).CurQueTitle) And _
                    scoretable.ContainsKey(que.ChildrenQues(1).CurQueTitle) Then
                    tmpscore = scoretable(que.ChildrenQues(0).CurQueTitle) - scoretable(que.ChildrenQues(1).CurQueTitle)
                Else
                    MsgBox("SSOMR ERROR 1003.0")
                End If
                Return tmpscore
            Case AddSpecQue.ReportQue.Actions.MIN '最小
                If scoretable.ContainsKey(que.ChildrenQues(0).CurQueTitle) Then
                    tmpscore = scoretable(que.ChildrenQues(0).CurQueTitle)
                    For Each tmpque As AddSpecQue.ReportQue In que.ChildrenQues
                        If scoretable.ContainsKey(tmpque.CurQueTitle) Then
                            If scoretable(tmpque.CurQueTitle) < tmpscore Then
                                tmpscore = scoretable(tmpque.CurQueTitle)
                            End If
                        Else
                            MsgBox("SSOMR ERROR 1003.1")
                        End If
                    Next
                Else
                    MsgBox("SSOMR ERROR 1003.2")
                End If
                Return tmpscore
            Case AddSpecQue.ReportQue.Actions.MAX '最大
                If scoretable.ContainsKey(que.ChildrenQues(0).CurQueTitle) Then
                    tmpscore = scoretable(que.ChildrenQues(0).CurQueTitle)
                    For Each tmpque As AddSpecQue.ReportQue In que.ChildrenQues
                        If scoretable.ContainsKey(tmpque.CurQueTitle) Then
                            If scoretable(tmpque.CurQueTitle) > tmpscore Then
                                tmpscore = scoretable(tmpque.CurQueTitle)
                            End If
                        Else
                            MsgBox("SSOMR ERROR 1003.3")
                        End If
                    Next
                Else
                    MsgBox("SSOMR ERROR 1003.4")
                End If
                Return tmpscore
        End Select
    End Function

    ''' <summary>
    ''' Builds 10 buckets of cumulative counts. Each bucket holds i+1 for the last sorted score in
    ''' it, which is the number of scores up to that bucket. Empty buckets stay 0. With total 100,
    ''' the scores 35, 72, 95 give ret(3)=1, ret(7)=2, ret(9)=3.
    ''' </summary>
    Public Function ScoreRange(ByVal score() As Integer, ByVal total As Integer) As Integer()
        Dim ret(9) As Integer
        Dim tmp As Integer = 0

        Array.Sort(score)
        For i As Integer = 0 To score.Length - 1
            tmp = Math.Floor(score(i) * 10 / total)
            ' A score equal to total maps to 10, so it is folded into the last bucket, 9.
            If tmp = 10 Then tmp = 9
            If score(i) < (tmp + 1) * 10 Then ret(tmp) = i + 1
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Uses Ceiling(total/RangeSize) buckets. With total 100 and size 15 that is 7 buckets, 0 to 6.
    ''' A score goes to bucket score \ RangeSize, clamped to the last one, so 100 lands in bucket 6.
    ''' The recorded value is again the cumulative count i+1 of the last score in each bucket.
    ''' </summary>
    Public Function ScoreRange(ByVal score() As Integer, ByVal total As Integer, ByVal RangeSize As Integer) As Integer()
        Dim ret(Math.Ceiling(total / RangeSize) - 1) As Integer
        Dim i As Integer
        Dim iRange As Integer = 0

        Array.Sort(score)
        For i = 0 To score.Length - 1
            iRange = Math.Min(score(i) \ RangeSize, ret.Length - 1)
            If score(i) < ((iRange + 1) * RangeSize) Then ret(iRange) = i + 1
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Returns {Q1, median, Q3} from the sorted scores. The positions come from n/4, n/2 and 3n/4,
    ''' rounded on conversion to Integer and held to at least 1, so index pos-1 is never negative.
    ''' </summary>
    Public Function ScoreMedian(ByVal score() As Integer) As Double()
        Dim queRecLen As Integer
        Dim meRecLen As Integer
        Dim drRecLen As Integer
        Dim res As String


        Array.Sort(score)
        Dim max As Integer
        max = score.Length

        Dim result(2) As Double
        Dim q1 As Double
        Dim q3 As Double
        Dim me1 As Double

        queRecLen = max / 4
        If queRecLen < 1 Then queRecLen = 1
        meRecLen = max / 2
        If meRecLen < 1 Then meRecLen = 1
        drRecLen = (3 * max) / 4
        If drRecLen < 1 Then drRecLen = 1

        ' When n is a multiple of 4, each statistic averages two neighbours. For n = 8 these are
        ' indices 1 and 2, 3 and 4, and 5 and 6.
        If (max Mod 4 = 0) Then


            me1 = Math.Round((score(meRecLen) + score(meRecLen - 1)) / 2, 2)

            q1 = Math.Round((score(queRecLen) + score(queRecLen - 1)) / 2, 2)

            q3 = Math.Round((score(drRecLen) + score(drRecLen - 1)) / 2, 2)
        Else


            ' An odd count has its median in the middle, e.g. index 2 of 5 scores.
            me1 = If(max Mod 2 = 1, score(max \ 2), score(meRecLen - 1))

            ' For n = 5, Q1 comes from round(1.25) = 1, giving index 0. Q3 comes from round(3.75)
            ' = 4, giving index 3. When n Mod 4 is 2, the median is the lower middle score,
            ' score(n/2 - 1).
            q1 = score(queRecLen - 1)

            q3 = score(drRecLen - 1)
        End If

        res = ""


        result(0) = q1
        result(1) = me1
        result(2) = q3

        Return result
    End Function

    ''' <summary>
    ''' Finds the first reportQue row titled tit and returns its column-0 value parsed as a Boolean.
    ''' Boolean.Parse accepts only True/False text. No match returns False.
    ''' </summary>
    Public Function QueNeedOutput(ByVal tit As String) As Boolean
        Dim res As Boolean = False
        For i As Integer = 0 To Me.reportQue.RowCount - 1
            If Me.reportQue.Rows(i).Cells(1).Value.ToString = tit Then
                If Boolean.Parse(Me.reportQue.Rows(i).Cells(0).Value.ToString) Then
                    res = True
                End If
                Exit For
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' Re-runs recognition on the stored sheet image for one grid row and the current
    ''' ScanningPageID. The row's column-0 value goes into the file name. Black conversion is on and
    ''' a fresh cache is used for the whole capture, and the flag is turned off again afterwards
    ''' even when the file is missing.
    ''' </summary>
    Public Sub ReReadPic(ByVal rowindex As Integer)
        Dim path As String = ""
        Dim path1 As String = ""
        CurRowIndex = rowindex
        path1 = CurPaperConfig.PaperPath & "/image/img_" & mydatagrid.Rows(CurRowIndex).Cells(0).Value.ToString & "_p" & ScanningPageID & ".jpg"
        path = CurPaperConfig.PaperPath & "/image/img_" & mydatagrid.Rows(CurRowIndex).Cells(0).Value.ToString & "_p" & ScanningPageID & ".jpg"

        NeedCovertToBlack = True
        CurrentCache = New CacheController(Me.MaxTempImgAllow, True)

        If File.Exists(path) Then
            Dim img As Bitmap = New Bitmap(path)

            Try
                CaptureData(img, True, rowindex, -1, Nothing)
            Catch ex As Exception
                ShowErr(ex.Message)
            End Try
        End If
        NeedCovertToBlack = False
    End Sub

    Public Sub CallUpdate()
        Dim frmid As String = Nothing
        ' An updater that is already running is located by its window title and sent a message.
        ' Otherwise the updater executable is started from the application folder.
        Dim frmidl As Int32 = FindWindow(frmid, "Smartshoot Updater")
        If Not frmidl = 0 Then
            Dim strHandle As IntPtr = New IntPtr(Convert.ToInt32(frmidl))
            Dim wpar As IntPtr = New IntPtr(0)
            MyMsg.Messaging.PostMessage(strHandle, 6, wpar, IntPtr.Zero)

        Else
            If File.Exists(Application.StartupPath & "\updater.exe") Then
                Process.Start(Application.StartupPath & "\updater.exe")
            Else
                MsgBox(My.Resources.Msg32, MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when something was deleted. A path ending in ".enc" is deleted as a single
    ''' file. A folder is deleted with all its contents only if it holds info.pap. The paper is
    ''' closed and the database disposed first. Any error, including a path shorter than four
    ''' characters, is shown as a message.
    ''' </summary>
    Public Function delpaper(ByVal path As String) As Boolean
        Dim result As Boolean = False
        If MsgBox(My.Resources.Msg35, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ClosePaper()
            Try
                mdb.Dispose()
                DelPathHistory(path)
                If path.Substring(path.Length - 4) = ".enc" Then
                    System.IO.File.Delete(path)
                    result = True
                ElseIf System.IO.File.Exists(path & "/info.pap") Then
                    DeleteDirectory(path)
                    result = True
                Else
                    MsgBox(String.Format(My.Resources.Msg37, path))
                End If

                If result Then
                    loadquelist("")
                    MsgBox(My.Resources.Msg36, MsgBoxStyle.Information)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If

        Return result
    End Function

    ''' <summary>
    ''' Works depth-first because Directory.Delete without the recursive flag needs the folder to be
    ''' empty. Files are removed first, then each subfolder, then the folder itself.
    ''' </summary>
    Public Sub DeleteDirectory(ByVal path As String)
        Dim dir As String
        Dim dirs() As String

        'Delete all files in the Directory
        For Each dir In System.IO.Directory.GetFiles(path)
            System.IO.File.Delete(dir)
        Next dir

        'Delete All child Directories
        For Each dir In System.IO.Directory.GetDirectories(path)
            DeleteDirectory(dir)
        Next dir

        ' Finally, Delete this Directory.
        System.IO.Directory.Delete(path)

    End Sub

    ''' <summary>
    ''' With several rows selected, the grid is disabled and LoadImage2Flash is turned off while
    ''' each selected row is re-read for page n, and both are restored after the loop. With one or
    ''' no selection, only the current row is re-read, and only if CurRowIndex is valid.
    ''' </summary>
    Public Sub PreReReadPic(ByVal n As Integer)
        If Me.mydatagrid.SelectedRows.Count > 1 Then
            LoadImage2Flash = False
            Dim i As Integer = 0
            Me.mydatagrid.Enabled = False
            Do While i <> Me.mydatagrid.SelectedRows.Count
                ScanningPageID = n
                ReReadPic(Me.mydatagrid.SelectedRows.Item(i).Index)
                i += 1
            Loop

            LoadImage2Flash = True
            Me.mydatagrid.Enabled = True
        ElseIf CurRowIndex >= 0 Then
            ScanningPageID = n
            ReReadPic(CurRowIndex)
        End If
    End Sub
End Class
