Imports System.Drawing.Imaging

''' <summary>
''' A one-page paper and its sheets: start lines at x=40 and y=30 (found at 41 and 31), rows of four
''' 40x30 boxes at x 100, 180, 260, 340 for q1 (choice, y 150), q2 (multi, y 230) and the two
''' digit groups of q3 (combine, y 310 and 390), a picture area q4, a Code 39 bar code q5 and a
''' text area q6.
''' </summary>
Friend Module Sheets
    ''' <summary>
    ''' Top edges of the four box rows, shared by Paper and Sheet so the template's boxes and the
    ''' drawn boxes line up: row 0 is q1, row 1 is q2, and rows 2 and 3 are q3's two groups.
    ''' </summary>
    Private ReadOnly Rows As Integer() = {150, 230, 310, 390}

    ''' <summary>Writes the paper into a new folder as the program keeps one and returns its info.pap.</summary>
    Function Paper() As String
        ' Each call gets its own folder named by a fresh GUID, so papers from different tests
        ' never share files.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "paper-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "image"))
        ' The paper's database starts as a copy of the program's template database.
        File.Copy(Path.Combine(Ui.Startup, "template", "db.mdb"), Path.Combine(dir, "data.mdb"))
        File.WriteAllText(Path.Combine(dir, "info.pap"), "<?xml version=""1.0"" encoding=""utf-8""?><papaerinfo><title>sheets</title>" &
            "<specialsetting>1.2,20,10</specialsetting><boxstyle>solid</boxstyle><deleteborder>true</deleteborder><validpage>1</validpage></papaerinfo>")
        ' Each template box is 5 px larger on every side than the 40x30 box Sheet draws, which
        ' leaves room for the drawn pen and small shifts. For example, r=0 and k=2 give tx 255, ty
        ' 145, bx 305, by 185 around the box drawn at 260..300 and 150..180.
        Dim box = Function(r As Integer, k As Integer, v As String) String.Format("<box><tx>{0}</tx><ty>{1}</ty><bx>{2}</bx><by>{3}</by><value>{4}</value></box>", 95 + 80 * k, Rows(r) - 5, 145 + 80 * k, Rows(r) + 35, v)
        ' Each character of values becomes one box, and its index k picks the column. So "ABCD"
        ' puts A at x 100 through D at x 340.
        Dim boxes = Function(r As Integer, values As String) String.Concat(values.Select(Function(v, k) box(r, k, v)))
        Dim area = Function(tx As Integer, ty As Integer, bx As Integer, by As Integer) String.Format("<tx>{0}</tx><ty>{1}</ty><bx>{2}</bx><by>{3}</by>", tx, ty, bx, by)
        ' The pointer gives the start lines' position on this paper, and totalitem matches the six
        ' items that follow. Q3's groups a and b are listed in the order given in groupids.
        File.WriteAllText(Path.Combine(dir, "template_p1.tmp"), "<itemlist><totalitem>6</totalitem><pointer><x>41</x><y>31</y><mindot><x>400</x><y>400</y></mindot><margin><left>10</left><top>10</top></margin></pointer>" &
            "<item><id>1</id><title>q1</title><type>choice</type><boxlist>" & boxes(0, "ABCD") & "</boxlist></item>" &
            "<item><id>2</id><title>q2</title><type>choice</type><ismulti>true</ismulti><boxlist>" & boxes(1, "ABCD") & "</boxlist></item>" &
            "<item><id>3</id><title>q3</title><type>combine</type><groupids>a,b</groupids><grouplist><item><id>a</id><boxlist>" & boxes(2, "1234") & "</boxlist></item><item><id>b</id><boxlist>" & boxes(3, "1234") & "</boxlist></item></grouplist></item>" &
            "<item><id>4</id><title>q4</title><type>image</type>" & area(100, 460, 500, 560) & "</item>" &
            "<item><id>5</id><title>q5</title><type>barcode</type><subtype>code39</subtype>" & area(90, 600, 700, 700) & "</item>" &
            "<item><id>6</id><title>q6</title><type>ocr</type>" & area(90, 740, 500, 840) & "</item></itemlist>")
        Return Path.Combine(dir, "info.pap")
    End Function

    ''' <summary>
    ''' A sheet of the paper moved by (dx, dy). Filled in: q1 C, q2 A and C, q3 3 then 2, a circle
    ''' in q4, bar code "12" in q5 and "42" in q6; blank when filled is False.
    ''' </summary>
    Function Sheet(ByVal filled As Boolean, Optional ByVal dx As Integer = 0, Optional ByVal dy As Integer = 0) As Bitmap
        Dim bmp As New Bitmap(800, 1000)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' The shift applies to everything drawn afterwards, start lines included, so a shifted
            ' sheet keeps the same layout relative to its start lines.
            g.TranslateTransform(dx, dy)
            ' The vertical start line is 3 px wide at x 40 and the horizontal one is 3 px high at
            ' y 30.
            g.FillRectangle(Brushes.Black, 40, 60, 3, 900)
            g.FillRectangle(Brushes.Black, 60, 30, 700, 3)
            For r = 0 To 3
                For k = 0 To 3
                    ' Every box is drawn on every sheet, so a blank sheet still shows empty boxes.
                    g.DrawRectangle(New Pen(Color.Black, 2), 100 + 80 * k, Rows(r), 40, 30)
                Next
            Next
            If filled Then
                ' X is the row and Y the column. (0,2) marks q1 C, (1,0) and (1,2) mark q2 A and
                ' C, (2,2) marks q3 group a "3", and (3,1) marks group b "2".
                For Each rk As Point In {New Point(0, 2), New Point(1, 0), New Point(1, 2), New Point(2, 2), New Point(3, 1)}
                    g.FillRectangle(Brushes.Black, 100 + 80 * rk.Y, Rows(rk.X), 40, 30)
                Next
                g.DrawEllipse(New Pen(Color.Black, 3), 200, 470, 120, 80)
                ' Code 39 "*12*": nine bars and spaces each, w wide (9 px) and n narrow (3 px).
                Dim x As Integer = 120
                ' Elements at even positions are bars and odd ones are spaces. A character takes
                ' 3·9 + 6·3 = 45 px plus a 3 px gap, so the four characters run from x 120 to 312.
                For Each c As String In {"nwnnwnwnn", "wnnwnnnnw", "nnwwnnnnw", "nwnnwnwnn"}
                    For e = 0 To 8
                        Dim w As Integer = If(c(e) = "w"c, 9, 3)
                        ' A space draws nothing and only moves x along.
                        If e Mod 2 = 0 Then g.FillRectangle(Brushes.Black, x, 620, w, 60)
                        x += w
                    Next
                    ' Narrow gap between characters.
                    x += 3
                Next
                g.DrawString("42", New Font(FontFamily.GenericSansSerif, 48), Brushes.Black, 120, 750)
            End If
        End Using
        Return bmp
    End Function
End Module

Public Class RecognitionTests
    ''' <summary>Saves bmp as a JPEG file in a new folder and returns its path.</summary>
    Friend Shared Function Saved(ByVal bmp As Bitmap, ByVal name As String) As String
        ' A separate folder per call lets tests reuse file names such as marked.jpg.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "sheets-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        bmp.Save(Path.Combine(dir, name), ImageFormat.Jpeg)
        Return Path.Combine(dir, name)
    End Function

    ''' <summary>Opens a new paper as the program does once the licence passed.</summary>
    Friend Shared Function Open(ByVal mf As MainForm) As String
        Ui.BehindLicence(mf)
        ' The shown form has its window, which the watcher's Invoke needs.
        Dim window As IntPtr = mf.Handle
        Dim info As String = Sheets.Paper()
        mf.loadpaper(info)
        Return Path.GetDirectoryName(info)
    End Function

    ''' <summary>The answers of row (q1, q2, q3, q5, q6; q4 is a picture) once rows rows are read.</summary>
    Friend Shared Function Answers(ByVal mf As MainForm, ByVal rows As Integer, ByVal row As Integer) As String()
        ' Waits until the grid has more than rows rows and no worker is left, so every sheet in
        ' the batch has been read.
        Assert.True(Ui.WaitFor(Function() mf.mydatagrid.RowCount > rows AndAlso mf.WorkerList.Count = 0))
        ' Column 7, which holds q4's picture, is skipped.
        Return {4, 5, 6, 8, 9}.Select(Function(c) CStr(mf.mydatagrid.Rows(row).Cells(c).Value).Trim()).ToArray()
    End Function

    ''' <summary>Picks files in the program's open-file dialog and reads them, as ToolStripButton14 does.</summary>
    Friend Shared Sub Load(ByVal mf As MainForm, ByVal ParamArray files() As String)
        ' The dialog opens inside the button's click, so the handler is registered before the
        ' click.
        Ui.WhenShown(Of Form)(Sub(f)
                                  Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                  ' Each path is quoted and the paths are joined by spaces, so
                                  ' several files can be picked at once.
                                  GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(mf.ofd1).Text = String.Join(" ", files.Select(Function(x) """" & x & """"))
                                  CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(mf.ofd1), Button).PerformClick()
                              End Sub)
        mf.ToolStripButton14.PerformClick()
    End Sub

    <Fact>
    Public Sub AMarkedSheetIsReadIntoItsAnswers()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Dim dir As String = Open(mf)
                   Load(mf, Saved(Sheets.Sheet(True), "marked.jpg"))
                   ' q2 lists its marked boxes in box order, and q3 joins group a then group b
                   ' into "32".
                   Assert.Equal({"C", "A,C", "32", "12", "42"}, Answers(mf, 1, 0))
                   ' The scanned page is stored under the paper's image folder, and one per-sheet
                   ' picture is written to QueImg.
                   Assert.True(File.Exists(Path.Combine(dir, "image", "img_1_p1.jpg")))
                   Assert.Single(Directory.GetFiles(Path.Combine(dir, "image", "QueImg"), "sheet_1_*.gif"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheShownGridPaintsASheetWithAnImageQuestion()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Ui.Show(mf)
                   Dim dir As String = Open(mf)
                   Load(mf, Saved(Sheets.Sheet(True), "marked.jpg"))
                   Assert.Equal({"C", "A,C", "32", "12", "42"}, Answers(mf, 1, 0))
                   ' The image question's cell holds an Image rather than text.
                   Assert.IsAssignableFrom(Of Image)(mf.mydatagrid.Rows(0).Cells(7).Value)
                   ' Painting the grid draws the image cell; the test fails if painting throws.
                   Using bmp As New Bitmap(mf.mydatagrid.Width, mf.mydatagrid.Height)
                       mf.mydatagrid.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                   End Using
                   Assert.Single(Directory.GetFiles(Path.Combine(dir, "image", "QueImg"), "sheet_1_*.gif"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AShiftedSheetIsReadFromItsStartLines()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Open(mf)
                   ' The start lines move to x 80 and y 90, and the answers must still match the
                   ' unshifted sheet.
                   Load(mf, Saved(Sheets.Sheet(True, 40, 60), "shifted.jpg"))
                   Assert.Equal({"C", "A,C", "32", "12", "42"}, Answers(mf, 1, 0))
               End Sub)
    End Sub

    <Fact>
    Public Sub ABlankSheetGivesBlankAnswers()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Open(mf)
                   Load(mf, Saved(Sheets.Sheet(False), "blank.jpg"))
                   ' Every read field, the bar code and text areas included, equals the program's
                   ' blank string.
                   Assert.All(Answers(mf, 1, 0), Sub(a) Assert.Equal(mf.blankString, a))
               End Sub)
    End Sub

    <Fact>
    Public Sub ASheetMeetingAStopConditionPausesTheReading()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Open(mf)
                   mf.condition_que.SelectedIndex = 1
                   mf.condition_logic.Text = Dordatec.My.Resources.Resources.Spe7
                   mf.condition_value.Text = "C"
                   mf.Condtion_event.SelectedIndex = 0
                   Press(mf.add_cdt_b)
                   Load(mf, Saved(Sheets.Sheet(True), "marked.jpg"))
                   ' Called only to wait for the read to finish before the messages are checked.
                   ' The marked sheet's "C" is what should meet the condition.
                   Answers(mf, 1, 0)
                   Assert.Contains(Dordatec.My.Resources.Resources.Msg2, Ui.Messages)
               End Sub)
    End Sub

    ''' <summary>An uncompressed RGB TIFF file holding pages, one frame each.</summary>
    Private Shared Function Tiff(ByVal ParamArray pages() As Bitmap) As Byte()
        Dim ms As New MemoryStream()
        Dim w As New BinaryWriter(ms)
        ' Writes the bytes 49 49 2A 00, the little-endian TIFF header, followed by 8, the offset
        ' of the first page's directory, which comes right after the header.
        w.Write(&H2A4949)
        w.Write(8)
        For i = 0 To pages.Length - 1
            Dim b As Bitmap = pages(i)
            Dim size As Integer = b.Width * b.Height * 3
            ' The pixel data follows the directory: 2 bytes of entry count, eight 12-byte entries
            ' and a 4-byte next-directory offset. For the first page this gives 8 + 2 + 96 + 4 =
            ' 110.
            Dim data As Integer = CInt(ms.Position) + 2 + 8 * 12 + 4
            w.Write(CShort(8))
            ' Each entry is a TIFF tag number, a field type (4 long, 3 short), a count of 1 and
            ' the value. These are width, height, 8 bits per sample, no compression, RGB, the
            ' strip offset, 3 samples per pixel and the strip byte count.
            For Each e As Integer() In {({256, 4, b.Width}), ({257, 4, b.Height}), ({258, 3, 8}), ({259, 3, 1}), ({262, 3, 2}), ({273, 4, data}), ({277, 3, 3}), ({279, 4, size})}
                w.Write(CShort(e(0)))
                w.Write(CShort(e(1)))
                w.Write(1)
                w.Write(e(2))
            Next
            ' The next page's directory starts right after this page's pixels, for example at 110
            ' + 2,400,000 for an 800x1000 page. 0 ends the chain after the last page.
            w.Write(If(i < pages.Length - 1, data + size, 0))
            For y = 0 To b.Height - 1
                For x = 0 To b.Width - 1
                    Dim c As Color = b.GetPixel(x, y)
                    ' Pixels are written row by row as R, G, B bytes, matching the strip size of
                    ' width·height·3.
                    w.Write({c.R, c.G, c.B})
                Next
            Next
        Next
        Return ms.ToArray()
    End Function

    <Fact>
    Public Sub EachPageOfATiffPutInTheWatchedFolderBecomesARow()
        Ui.Fresh()
        Dim watched As String = Path.Combine(Path.GetTempPath(), "Watched-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(watched)
        Dim tif As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".tif")
        File.WriteAllBytes(tif, Tiff(Sheets.Sheet(True), Sheets.Sheet(False)))
        Ui.Run(Sub(mf)
                   Open(mf)
                   mf.watchpathlb.Text = watched
                   ' Accepts the dialog that monitorBt shows.
                   Ui.WhenShown(Of Form)(Sub(f) f.DialogResult = DialogResult.OK)
                   mf.monitorBt.PerformClick()
                   ' The finished file is moved in after monitoring has started, so it appears
                   ' whole in one step.
                   File.Move(tif, Path.Combine(watched, "Two Pages.tif"))
                   Assert.Equal("C", Answers(mf, 2, 0)(0))
                   ' The TIFF's second page is the blank sheet, so it becomes the second row with
                   ' a blank q1.
                   Assert.Equal(mf.blankString, Answers(mf, 2, 1)(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub EachSheetOfAPdfBecomesARow()
        Ui.Fresh()
        Dim pdf As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        Dim doc As New iTextSharp.text.Document()
        Using fs As New FileStream(pdf, FileMode.Create)
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fs)
            doc.Open()
            For Each filled As Boolean In {True, False}
                Using ms As New MemoryStream()
                    Sheets.Sheet(filled).Save(ms, ImageFormat.Jpeg)
                    Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ms.ToArray())
                    ' ScaleToFit keeps the aspect ratio, so the 800x1000 sheet becomes 500x625.
                    img.ScaleToFit(500, 700)
                    doc.Add(img)
                End Using
                doc.NewPage()
            Next
            doc.Close()
        End Using
        Ui.Run(Sub(mf)
                   Open(mf)
                   Load(mf, pdf)
                   ' The pages' order is kept: the filled sheet is row 0 and the blank one is row
                   ' 1.
                   Assert.Equal("C", Answers(mf, 2, 0)(0))
                   Assert.Equal(mf.blankString, Answers(mf, 2, 1)(0))
               End Sub)
    End Sub
End Class
