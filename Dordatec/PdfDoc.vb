' Builds a PDF report through an iTextSharp Document bound to a file. The constructor loads fonts
' from MainForm.FontPath, opens the document and adds a centred title. Callers then add
' paragraphs, tables, question images and horizontal bar rows, and end with Save or Dispose, which
' close the document and finish the file.
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Class PdfDoc
    Dim SavePath As String
    Dim FontPath As String
    Public Doc As New Document
    Dim BF As BaseFont
    Public NormalFont As Font
    Public NormalBoldFont As Font
    Public HeaderFont As Font
    Public TitleFont As Font
    Public Sub New(ByVal Path As String, ByVal Subject As String)
        FontPath = MainForm.FontPath
        ' A missing font file shows a message and returns before any font is created or Doc is
        ' opened.
        If IO.File.Exists(FontPath) = False Then
            MsgBox(String.Format(My.Resources.Msg48, FontPath), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        NormalFont = CellFont(New BaseColor(0, 0, 0), 10, False)
        NormalBoldFont = CellFont(New BaseColor(0, 0, 0), 10, True)
        HeaderFont = CellFont(New BaseColor(255, 255, 255), 10, False)
        TitleFont = CellFont(New BaseColor(0, 0, 0), 14, False)
        ' The trailing line break and space add a blank line below the title.
        Dim t As Paragraph = New Paragraph(Subject & vbCrLf & " ", TitleFont)
        SavePath = Path
        ' FileMode.Create overwrites an existing file; the writer must be attached before Doc.Open
        ' so that content goes to this stream.
        PdfWriter.GetInstance(Doc, New IO.FileStream(SavePath, IO.FileMode.Create))
        Doc.Open()
        t.Alignment = PdfPCell.ALIGN_CENTER
        Add(t)
    End Sub

    Public Sub Add(Elm As Object)
        Doc.Add(Elm)
    End Sub
    Public Sub NewPage()
        Doc.NewPage()
    End Sub
    Function CellFont(Color As BaseColor, Size As Integer, IsBold As Boolean) As Font
        ' Each call creates a fresh BaseFont from the same file; Identity-H encoding addresses
        ' glyphs by Unicode.
        Dim fontBase As BaseFont = BaseFont.CreateFont(FontPath, BaseFont.IDENTITY_H, BaseFont.NOT_EMBEDDED)
        If IsBold Then
            Return New Font(fontBase, Size, Font.BOLD, Color)
        Else
            Return New Font(fontBase, Size, Font.NORMAL, Color)
        End If
    End Function
    Public Function Img(RowID As Integer, QueID As Integer) As Image
        Dim jpg As Image
        Dim filename As String
        ' QueID is 1-based, so GetQueName gets QueID - 1; RowID 3 gives a file named "sheet_3_"
        ' plus that question name plus ".gif".
        filename = MainForm.CurPaperConfig.PaperPath & "/image/QueImg/sheet_" & RowID & "_" & MainForm.GetQueName(QueID - 1) & ".gif"
        If IO.File.Exists(filename) Then
            jpg = Image.GetInstance(MainForm.CurPaperConfig.PaperPath & "/image/QueImg/sheet_" & RowID & "_" & MainForm.GetQueName(QueID - 1) & ".gif")
            jpg.ScalePercent(40.0F)
        Else
            ' Without a question image, a placeholder from the template folder is shown at 50%.
            jpg = Image.GetInstance(Application.StartupPath & "/template/img/nopic.jpg")
            jpg.ScalePercent(50.0F)
        End If
        jpg.Alignment = Element.ALIGN_LEFT
        Return jpg
    End Function
    Public Function ImgCell(ColSpan As Integer, RowID As Integer, QueID As Integer) As PdfPCell
        Dim cell As New PdfPCell
        cell.Colspan = ColSpan
        Dim jpg As Image = Img(RowID, QueID)
        cell.AddElement(jpg)
        Return cell
    End Function
    Public Function BarTable(ByVal width As Integer, ByVal RandomColor As Boolean, ByVal Percentage As String, ByVal font As Font) As PdfPTable
        Dim table As New PdfPTable(3)
        table.DefaultCell.BorderWidth = 0
        table.DefaultCell.Padding = 0
        table.WidthPercentage = 100 'table width
        ' The relative widths always total 200, so width is the bar's share in 200ths; width 50
        ' gives 1:50:149, a bar a quarter of the row wide.
        table.SetWidths(New Integer() {1, width, 199 - width})
        Dim cell1 As New PdfPCell
        If RandomColor Then
            ' Each channel is Rnd() times 1000, mod 255, then rounded, which lands in 0..255.
            cell1.BackgroundColor = New BaseColor(CInt(Rnd() * 1000 Mod 255), CInt(Rnd() * 1000 Mod 255), CInt(Rnd() * 1000 Mod 255))
        Else
            cell1.BackgroundColor = New BaseColor(255, 204, 51)
        End If
        table.AddCell("")
        table.AddCell(cell1)
        table.AddCell(New Phrase(Percentage, font))
        BarTable = table
    End Function
    ''' <summary>
    ''' Adds four cells (label, bar of relative width v2, then v3 and v4), which is one full row in
    ''' a four-column table.
    ''' </summary>
    Public Function Newline(ByVal Table As PdfPTable, ByVal v1 As String, ByVal v2 As Integer, ByVal v3 As String, ByVal v4 As String) As Boolean
        Table.AddCell(v1)
        Table.AddCell(BarTable(v2, False, "", TitleFont))
        Table.AddCell(v3)
        Table.AddCell(v4)
    End Function
    Public Sub Dispose()
        Doc.Close()
    End Sub
    ''' <summary>
    ''' Closing the document writes out the rest of the PDF; Dispose does the same.
    ''' </summary>
    Public Sub Save()
        Doc.Close()
    End Sub
End Class
