Imports ReportPluginAPI

Public Class ReportPluginTests

    ''' <summary>
    ''' The program's plug-in, as the report list loads it from plugins/reports.
    ''' </summary>
    Private Shared Function LoadPlugin() As IReportPlugin
        ' Assert.Single requires exactly one report in the folder, and its Value is the plug-in
        ' itself.
        Dim reports = Tools.LoadReports(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "plugins", "reports"))
        Dim plugin As IReportPlugin = Assert.Single(reports).Value
        ' The plug-in is initialised before any other call on it.
        plugin.Init(Languages.English)
        Return plugin
    End Function

    Private Shared Function Que(ByVal title As String, ByVal multi As Boolean, ByVal output As Boolean, ParamArray values As String()) As Template.Question
        Dim q As New Template.Question With {.Title = title, .IsMultiple = multi, .IsScorable = output}
        For Each v In values
            ' Each box's label and value are the same string.
            q.Boxes.Add(New Template.Question.Box With {.Label = v, .Value = v})
        Next
        Return q
    End Function

    ''' <summary>
    ''' One page: Q1 single choice, Q2 multiple choice, Q3 not chosen for output.
    ''' </summary>
    Private Shared Function Paper() As List(Of Template)
        Dim page As New Template With {.PageID = 1, .BlankString = "Blank", .DuplicateString = "Duplicate"}
        page.Questions.Add(Que("Q1", False, True, "A", "B", "C"))
        page.Questions.Add(Que("Q2", True, True, "A", "B"))
        page.Questions.Add(Que("Q3", False, False, "X", "Y"))
        Return New List(Of Template) From {page}
    End Function

    ''' <summary>
    ''' Four sheets, cells ID, Q1, Q2, Q3 as ReportAdpter passes them.
    ''' </summary>
    Private Shared Function Sheets() As List(Of DataRow)
        Dim rows As New List(Of DataRow)
        For Each line In {"1|A|A,B|X", "2|B|B|X", "3|A|Blank|Y", "4|Duplicate|A|X"}
            Dim r As New DataRow
            For Each v In line.Split("|"c)
                ' Index is the cell's position, because the count is read before the cell is
                ' added.
                r.Cells.Add(New DataRow.cell With {.DisplayValue = v, .Index = r.Cells.Count})
            Next
            rows.Add(r)
        Next
        Return rows
    End Function

    <Fact>
    Public Sub LoadsPluginFromReportsFolder()
        Dim rc As ReportConfig = LoadPlugin().GetReportConfig()
        Assert.Equal("Option counts", rc.Name)
        Assert.NotEmpty(rc.Variables)
    End Sub

    <Fact>
    Public Sub PdfHoldsCountAndShareOfEachOption()
        Dim pdfPath As String = Path.GetTempFileName()
        LoadPlugin().WriteContentToPDF("Counts", Sheets(), Paper(), pdfPath)
        Dim text As String
        Using doc = UglyToad.PdfPig.PdfDocument.Open(pdfPath)
            text = String.Join(" ", doc.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
        End Using
        File.Delete(pdfPath)
        ' Shares are out of all four sheets. For Q1, the values A, B, A and Duplicate give A 2
        ' (50%), B 1, C 0 and Duplicate 1 (25% each).
        Assert.Contains("Q1 A 2 50% B 1 25% C 0 0% Blank 0 0% Duplicate 1 25%", text)
        ' Multiple answers are counted per option: "A,B", "B", "Blank" and "A" give A 2 and B 2,
        ' so the shares add up to more than 100%.
        Assert.Contains("Q2 A 2 50% B 2 50% Blank 1 25%", text)
        ' Q3 is not scorable, so it stays out of the report.
        Assert.DoesNotContain("Q3", text)
    End Sub

    <Fact>
    Public Sub XlsHoldsCountAndShareOfEachOption()
        Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        LoadPlugin().WriteContentToExcel(book, Sheets(), Paper())
        Dim ms As New MemoryStream()
        book.Write(ms)
        Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(New MemoryStream(ms.ToArray())).GetSheetAt(0)
        Dim cells = Function(r As Integer) String.Join(" ", sheet.GetRow(r).Cells.Select(Function(c) c.ToString()))
        ' Row 0 comes before the counts. In the sheet, the share is a plain number with no percent
        ' sign.
        Assert.Equal("Q1 A 2 50", cells(1))
        Assert.Equal("Q1 Duplicate 1 25", cells(5))
        Assert.Equal("Q2 B 2 50", cells(7))
        ' LastRowNum is zero-based, so 9 means ten rows.
        Assert.Equal(9, sheet.LastRowNum)
    End Sub
End Class
