''' <summary>
''' The program's own report plug-in: for each question, how many sheets chose each option and
''' their share, as bar rows in a PDF and as rows of an Excel sheet.
''' </summary>
Public Class ChoiceCountReport
    Implements IReportPlugin

    Private Language As Languages = Languages.English
    ' One instance, so that the ID the report list gives it stays.
    Private ReadOnly Config As New ReportConfig With {.Category = 2, .DefaultPageSize = 5}

    ''' <summary>
    ''' The counts of one question: its option labels, then blank and duplicate, each with a count.
    ''' </summary>
    Private Class ChoiceCount
        Public Title As String
        Public Labels As New List(Of String)
        Public Counts As Integer()
    End Class

    Public Sub Init(ByVal language As Languages) Implements IReportPlugin.Init
        Me.Language = language
    End Sub

    Public Function GetReportConfig() As ReportConfig Implements IReportPlugin.GetReportConfig
        Config.Name = Say("選項人數", "选项人数", "Option counts")
        Config.Description = Say("每題各選項的選擇人數及百分比，附長條。", "每题各选项的选择人数及百分比，附条形图。", "For each question, how many sheets chose each option and their share, with bars.")
        Config.Variables = New Dictionary(Of String, String) From {
            {Say("人數", "人数", "Count"), Say("選擇該選項的答卷數", "选择该选项的答卷数", "sheets that chose the option")},
            {Say("百分比", "百分比", "Share"), Say("人數 × 100 / 答卷總數", "人数 × 100 / 答卷总数", "count × 100 / all sheets")}}
        Return Config
    End Function

    Public Function WriteContentToPDF(ByVal Title As String, ByVal dataRows As List(Of DataRow), ByVal templates As List(Of Template), ByVal Path As String) As ReportResult Implements IReportPlugin.WriteContentToPDF
        Dim pdf As New PdfDoc(Path, Title)
        For Each que As ChoiceCount In CountChoices(dataRows, templates)
            Dim table As New PdfPTable(4)
            table.WidthPercentage = 100
            table.SetWidths(New Integer() {150, 450, 100, 100})
            Dim head As New PdfPCell(New Phrase(que.Title, pdf.NormalBoldFont))
            head.Colspan = 4
            table.AddCell(head)
            For i As Integer = 0 To que.Labels.Count - 1
                Dim pct As Double = Share(que.Counts(i), dataRows.Count)
                ' A bar of 198 fills the row, so the bar is 1.98 per percent.
                pdf.Newline(table, que.Labels(i), CInt(pct * 1.98), que.Counts(i).ToString, pct & "%")
            Next
            pdf.Add(table)
            pdf.Add(New Paragraph(" "))
        Next
        pdf.Save()
        Return New ReportResult
    End Function

    Public Function WriteContentToExcel(ByRef excel As HSSFWorkbook, ByVal dataRows As List(Of DataRow), ByVal templates As List(Of Template)) As ReportResult Implements IReportPlugin.WriteContentToExcel
        Dim sheet As ISheet = excel.CreateSheet(Say("選項人數", "选项人数", "Option counts"))
        Dim head As IRow = sheet.CreateRow(0)
        head.CreateCell(0).SetCellValue(Say("題目", "题目", "Question"))
        head.CreateCell(1).SetCellValue(Say("選項", "选项", "Option"))
        head.CreateCell(2).SetCellValue(Say("人數", "人数", "Count"))
        head.CreateCell(3).SetCellValue(Say("百分比", "百分比", "Share (%)"))
        Dim r As Integer = 0
        For Each que As ChoiceCount In CountChoices(dataRows, templates)
            For i As Integer = 0 To que.Labels.Count - 1
                r += 1
                Dim row As IRow = sheet.CreateRow(r)
                row.CreateCell(0).SetCellValue(que.Title)
                row.CreateCell(1).SetCellValue(que.Labels(i))
                row.CreateCell(2).SetCellValue(que.Counts(i))
                row.CreateCell(3).SetCellValue(Share(que.Counts(i), dataRows.Count))
            Next
        Next
        Return New ReportResult
    End Function

    ''' <summary>
    ''' Counts the questions chosen for output (IsScorable carries that check) that have options.
    ''' Cell 0 of a row is the sheet ID; question k of the paper, over all its pages, is cell k + 1.
    ''' </summary>
    Private Function CountChoices(ByVal dataRows As List(Of DataRow), ByVal templates As List(Of Template)) As List(Of ChoiceCount)
        Dim result As New List(Of ChoiceCount)
        Dim cellIndex As Integer = 0
        For Each page As Template In templates
            For Each que As Template.Question In page.Questions
                cellIndex += 1
                If Not que.IsScorable Or que.Boxes.Count = 0 Then Continue For
                Dim cc As New ChoiceCount With {.Title = que.Title}
                Dim values As New List(Of String)
                For Each box As Template.Question.Box In que.Boxes
                    cc.Labels.Add(box.Label)
                    values.Add(box.Value)
                Next
                cc.Labels.Add(page.BlankString)
                values.Add(page.BlankString)
                cc.Labels.Add(page.DuplicateString)
                values.Add(page.DuplicateString)
                cc.Counts = New Integer(values.Count - 1) {}
                For Each row As DataRow In dataRows
                    Dim answer As String = row.Cells(cellIndex).DisplayValue
                    ' A multiple-choice answer holds its chosen values joined by commas.
                    Dim chosen As String() = If(que.IsMultiple, answer.Split(","c), New String() {answer})
                    For Each v As String In chosen
                        Dim k As Integer = values.IndexOf(v)
                        If k >= 0 Then cc.Counts(k) += 1
                    Next
                Next
                result.Add(cc)
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Count as a percentage of all sheets, to two decimals.
    ''' </summary>
    Private Function Share(ByVal count As Integer, ByVal total As Integer) As Double
        If total = 0 Then Return 0
        Return Math.Round(count * 100.0 / total, 2)
    End Function

    Private Function Say(ByVal cht As String, ByVal chs As String, ByVal eng As String) As String
        Select Case Language
            Case Languages.ChineseTriditional
                Return cht
            Case Languages.ChineseSimplified
                Return chs
            Case Else
                Return eng
        End Select
    End Function
End Class
