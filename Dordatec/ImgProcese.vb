Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Page-level image processing on an ImageArray, worked in place. Box tracing, start lines and noise
''' use ImageArray's IsBlack32(x, y) family, which reads buffer pixel (x-1, y-1); the flood fills
''' and the crops use buffer pixel (x, y).
''' </summary>
Public Class ImgProcese
    Private ReadOnly _img As ImageArray
    Public CurLineStyle As ImageArray.LineStyle = ImageArray.LineStyle.Solid
    Public Boxlist As New LinkedList(Of Block)
    ''' <summary>Dark pixels on the start line the last GetStartX (GetStartY) found, 0 when none.</summary>
    Public CurrentXlineDot As Integer
    Public CurrentYlineDot As Integer

    Public Sub New(ByVal img As ImageArray)
        _img = img
        ' ImageArray.ReSize puts in an unlocked bitmap of another size and keeps the old buffer and
        ' sizes; lock the new one so that everything below reads the page as it now is.
        If img.img.Width <> img.imgWidth Or img.img.Height <> img.imgHeight Then img.LockImg()
    End Sub

    Public ReadOnly Property CurImg As ImageArray
        Get
            Return _img
        End Get
    End Property

    ''' <summary>Turns the page by radian, clockwise when positive; 90° and 270° swap its sides.</summary>
    Public Sub RotateImage(ByVal radian As Double)
        _img.RotateImage(radian)
        ReDim _img.IsMarked(_img.imgWidth, _img.imgHeight)
    End Sub

    ''' <summary>
    ''' Finds the skew with HoughTransform inside area, or inside its default region when area is
    ''' Nothing or has no size on the page, as (-1,-1,-1,-1) has, and turns the page straight.
    ''' Returns the skew in degrees, positive when the page content is turned clockwise.
    ''' </summary>
    Public Function CorrectImg(ByVal area As Block) As Double
        Dim hough As New HoughTransform(_img, _img.imgWidth, _img.imgHeight)
        Dim bk As Block = OnPage(area)
        Dim angle As Double
        If bk Is Nothing Then
            angle = hough.GetSkewAngle(False)
        Else
            hough.SetRoot(bk.Tx, bk.Ty, bk.Bx, bk.By)
            angle = hough.GetSkewAngle(True)
        End If
        If angle <> 0 Then RotateImage(-angle * Math.PI / 180)
        Return angle
    End Function

    ''' <summary>
    ''' The X of the page's printed vertical start line: the first column from margin inward with at
    ''' least minDot dark pixels, or 0 when there is none.
    ''' </summary>
    Public Function GetStartX(ByVal minDot As Integer, ByVal margin As Integer) As Integer
        CurrentXlineDot = 0
        For x = Math.Max(margin, 1) To _img.imgWidth - 1
            Dim dots As Integer = 0
            For y = 1 To _img.imgHeight - 1
                If _img.IsBlack32(x, y) Then dots += 1
            Next
            If dots >= minDot Then
                CurrentXlineDot = dots
                Return x
            End If
        Next
        Return 0
    End Function

    ''' <summary>The Y of the horizontal start line, found as GetStartX finds the X.</summary>
    Public Function GetStartY(ByVal minDot As Integer, ByVal margin As Integer) As Integer
        CurrentYlineDot = 0
        For y = Math.Max(margin, 1) To _img.imgHeight - 1
            Dim dots As Integer = 0
            For x = 1 To _img.imgWidth - 1
                If _img.IsBlack32(x, y) Then dots += 1
            Next
            If dots >= minDot Then
                CurrentYlineDot = dots
                Return y
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Whitens each dark connected speck inside area whose bounding-box diagonal is under
    ''' maxLength, and leaves IsMarked clear. The fill is QueueLinearFloodFiller's, kept for this
    ''' page; ImageArray.StartToGo recurses once per pixel and overflows the stack on a large dark
    ''' area.
    ''' </summary>
    Public Sub CleanNoise(ByVal maxLength As Integer, ByVal area As Block)
        If _filler Is Nothing OrElse _fillerBuffer IsNot _img.rgbValues Then
            _filler = New QueueLinearFloodFiller()
            _filler.pixelsChecked_Global = New Boolean(_img.imgWidth * _img.imgHeight) {}
            _filler.ImageData = _img
            _fillerBuffer = _img.rgbValues
        End If
        CleanNoise(maxLength, area, _filler, True)
        _img.EndFilling()
    End Sub

    Private _filler As QueueLinearFloodFiller
    Private _fillerBuffer As Byte()

    ''' <summary>
    ''' As CleanNoise(maxLength, area), done with filler; flag True clears its checked map in the
    ''' area first. The filler's colour type and fill colour are put back afterwards.
    ''' </summary>
    Public Sub CleanNoise(ByVal maxLength As Integer, ByVal area As Block, ByVal filler As QueueLinearFloodFiller, ByVal flag As Boolean)
        Dim bk As Block = OnPage(area)
        If bk Is Nothing Then Return
        Dim colorType As AbstractFloodFiller.ColorTypes = filler.SegmentColorType
        Dim fillColor As Color = filler.FillColor
        ' A fill from one row reaches the rows strictly between SearchBoundary's Ty and By, and
        ' ResetChecked needs rows 1 to height-1.
        filler.SearchBoundary = New Block(bk.Tx, Math.Max(bk.Ty - 1, 1), bk.Bx, Math.Min(bk.By + 1, _img.imgHeight - 1))
        filler.SegmentColorType = AbstractFloodFiller.ColorTypes.Black32
        filler.FillColor = Color.White
        If flag Then filler.ResetChecked(False)
        For y = bk.Ty To bk.By
            For x = bk.Tx To bk.Bx
                If _img.IsBlack32((y * _img.imgWidth + x) * 4) AndAlso Not filler.pixelsChecked_Global(y * _img.imgWidth + x) Then
                    filler.FloodFill(New Point(x, y), AbstractFloodFiller.ActionMode.Search)
                    If filler.Result.Length < maxLength Then filler.FloodFill(New Point(x, y), AbstractFloodFiller.ActionMode.ForceFill)
                End If
            Next
        Next
        filler.SegmentColorType = colorType
        filler.FillColor = fillColor
    End Sub

    ''' <summary>
    ''' A black and white bitmap of exactly (tx,ty)-(bx,by), both ends included, from the page as it
    ''' is now; pixel (0,0) is page pixel (tx,ty), and pixels off the page are white.
    ''' </summary>
    Public Function CutTo1BitMap(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer) As Bitmap
        Dim w As Integer = bx - tx + 1
        Dim h As Integer = by - ty + 1
        Dim bmp As New Bitmap(w, h, PixelFormat.Format1bppIndexed)
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format1bppIndexed)
        Dim bits(data.Stride * h - 1) As Byte
        For j = 0 To h - 1
            For i = 0 To w - 1
                Dim x As Integer = tx + i
                Dim y As Integer = ty + j
                ' Bit 1 is palette entry 1, white.
                If x < 0 Or y < 0 Or x >= _img.imgWidth Or y >= _img.imgHeight OrElse Not _img.IsBlack32((y * _img.imgWidth + x) * 4) Then
                    bits(j * data.Stride + i \ 8) = bits(j * data.Stride + i \ 8) Or CByte(&H80 >> (i Mod 8))
                End If
            Next
        Next
        Marshal.Copy(bits, 0, data.Scan0, bits.Length)
        bmp.UnlockBits(data)
        Return bmp
    End Function

    ''' <summary>
    ''' Saves the part of (tx,ty)-(bx,by) that lies on the page, both ends included, to path in the
    ''' format its extension names (JPEG when unknown). Returns False when nothing was saved. flag
    ''' is not used.
    ''' </summary>
    Public Function CutToImg(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer, ByVal path As String, ByVal flag As Boolean) As Boolean
        Dim x1 As Integer = Math.Max(tx, 0)
        Dim y1 As Integer = Math.Max(ty, 0)
        Dim w As Integer = Math.Min(bx, _img.imgWidth - 1) - x1 + 1
        Dim h As Integer = Math.Min(by, _img.imgHeight - 1) - y1 + 1
        If w < 1 Or h < 1 Then Return False
        Dim format As ImageFormat
        Select Case IO.Path.GetExtension(path).ToLowerInvariant()
            Case ".gif"
                format = ImageFormat.Gif
            Case ".png"
                format = ImageFormat.Png
            Case ".bmp"
                format = ImageFormat.Bmp
            Case ".tif", ".tiff"
                format = ImageFormat.Tiff
            Case Else
                format = ImageFormat.Jpeg
        End Select
        Using bmp As New Bitmap(w, h, PixelFormat.Format32bppRgb)
            ' The page bitmap stays locked, so the pixels come from the buffer, row by row.
            Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppRgb)
            For j = 0 To h - 1
                Marshal.Copy(_img.rgbValues, ((y1 + j) * _img.imgWidth + x1) * 4, IntPtr.Add(data.Scan0, j * data.Stride), w * 4)
            Next
            bmp.UnlockBits(data)
            Try
                ' Through a FileStream, so that a path written with backslashes works under Mono too.
                Using fs As New IO.FileStream(path, IO.FileMode.Create)
                    bmp.Save(fs, format)
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Every printed box traced from a dark pixel inside (tx,ty)-(bx,by), in scan order; they are
    ''' also added to Boxlist. style 0 (Nothing) means CurLineStyle. a, b and flag are not used.
    ''' </summary>
    Public Function FindBox(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer, Optional ByVal a As Integer = 0, Optional ByVal b As Integer = 0, Optional ByVal style As ImageArray.LineStyle = 0, Optional ByVal flag As Boolean = False) As LinkedList(Of Block)
        Dim found As LinkedList(Of Block) = TraceBoxes(New Block(tx, ty, bx, by), style)
        For Each bk As Block In found
            Boxlist.AddLast(bk)
        Next
        Return found
    End Function

    ''' <summary>
    ''' Takes as sample the box nearest below and right of (x,y), within 100 pixels, and makes
    ''' Boxlist every box on the page of its size (within a fifth, or 3 pixels). Returns Boxlist.
    ''' </summary>
    Public Function FindAllBox(ByVal x As Integer, ByVal y As Integer, ByVal style As ImageArray.LineStyle) As LinkedList(Of Block)
        Boxlist.Clear()
        Dim sample As Block = Nothing
        For Each bk As Block In TraceBoxes(New Block(x, y, x + 100, y + 100), style)
            If bk.Tx >= x And bk.Ty >= y AndAlso (sample Is Nothing OrElse bk.Tx + bk.Ty < sample.Tx + sample.Ty) Then sample = bk
        Next
        If sample Is Nothing Then Return Boxlist
        Dim tolW As Integer = Math.Max(3, sample.Width \ 5)
        Dim tolH As Integer = Math.Max(3, sample.Height \ 5)
        For Each bk As Block In TraceBoxes(New Block(1, 1, _img.imgWidth - 1, _img.imgHeight - 1), style)
            If Math.Abs(bk.Width - sample.Width) <= tolW And Math.Abs(bk.Height - sample.Height) <= tolH Then Boxlist.AddLast(bk)
        Next
        Return Boxlist
    End Function

    ''' <summary>
    ''' The white insides of the printed boxes in area, found with filler: regions of IsWhite32
    ''' pixels that keep off the area's edges, are more than 5 pixels each way and fill at least
    ''' ratio of their bounding box. flag True clears the filler's checked map in the area first.
    ''' The filler's StartColor and Tolerance are not used (its Byte sums overflow near white).
    ''' </summary>
    Public Function FindBoxByFloodfill(ByVal area As Block, ByVal ratio As Double, ByVal filler As QueueLinearFloodFiller, ByVal flag As Boolean) As LinkedList(Of Block)
        Dim found As New LinkedList(Of Block)
        Dim bk As Block = OnPage(area)
        If bk Is Nothing Then Return found
        Dim colorType As AbstractFloodFiller.ColorTypes = filler.SegmentColorType
        filler.SearchBoundary = bk
        filler.SegmentColorType = AbstractFloodFiller.ColorTypes.White32
        If flag Then filler.ResetChecked(False)
        ' The fill reaches rows Ty+1 to By-1 and columns Tx to Bx, so touching those ends means
        ' the region runs on outside the area.
        For y = bk.Ty + 1 To bk.By - 1
            For x = bk.Tx To bk.Bx
                If _img.IsWhite32(x, y) AndAlso Not filler.pixelsChecked_Global(y * _img.imgWidth + x) Then
                    filler.FloodFill(New Point(x, y), AbstractFloodFiller.ActionMode.Search)
                    Dim r As Block = filler.Result.FinalBoundary
                    If r.Tx > bk.Tx And r.Bx < bk.Bx And r.Ty > bk.Ty + 1 And r.By < bk.By - 1 And r.Width > 5 And r.Height > 5 _
                        AndAlso filler.Result.Percentage >= ratio * 100 Then
                        found.AddLast(New Block(r.Tx, r.Ty, r.Bx, r.By))
                    End If
                End If
            Next
        Next
        filler.SegmentColorType = colorType
        Return found
    End Function

    ''' <summary>Busy columns of bk; ImageArray counts a column busy at more than 3 changes, which is n = 4.</summary>
    Public Function GetVerticalChange(ByVal bk As Block, ByVal n As Integer) As Integer
        Return _img.GetVerticalChange({bk.Tx, bk.Ty, bk.Bx, bk.By})
    End Function

    ''' <summary>
    ''' Busy rows of bk: rows where at least n runs of 2 or more pixels end, after the first dark
    ''' pixel. As in GetVerticalChange, k busy rows in a row add k-1.
    ''' </summary>
    Public Function GetHorizontalChange(ByVal bk As Block, ByVal n As Integer) As Integer
        Dim result As Integer = 0
        Dim busy As Boolean = False
        For y = bk.Ty To bk.By
            Dim changes As Integer = 0
            Dim run As Integer = 0
            Dim seenDark As Boolean = False
            Dim lastDark As Boolean = False
            For x = bk.Tx To bk.Bx
                Dim dark As Boolean = _img.IsAvoidColor(x, y)
                If dark <> lastDark Then
                    If seenDark And run > 1 Then changes += 1
                    run = 0
                End If
                If dark Then seenDark = True
                run += 1
                lastDark = dark
            Next
            If changes >= n Then
                If busy Then result += 1
                busy = True
            Else
                busy = False
            End If
        Next
        Return result
    End Function

    ''' <summary>Dark pixels in bk, counted as ImageArray.CountBlackPix counts them. flag is not used.</summary>
    Public Function CountBlackPix(ByVal bk As Block, ByVal flag As Boolean) As Integer
        If bk.Width < 1 Or bk.Height < 1 Then Return 0
        Return _img.CountBlackPix(bk.Tx, bk.Ty, bk.Bx, bk.By)
    End Function

    ''' <summary>A copy of area clamped to pixels 1 to size-1, or Nothing when that has no size.</summary>
    Private Function OnPage(ByVal area As Block) As Block
        If area Is Nothing Then Return Nothing
        Dim bk As New Block(area.Tx, area.Ty, area.Bx, area.By)
        bk.BoundedTo(1, 1, _img.imgWidth - 1, _img.imgHeight - 1)
        If bk.Width < 1 Or bk.Height < 1 Then Return Nothing
        Return bk
    End Function

    ''' <summary>
    ''' Scans area on a 3-pixel grid, as ImageArray.FindBlockFromArea does, and traces the sides
    ''' (left, top, right, bottom) from each unmarked dark pixel with DefindSides. An outline more
    ''' than 5 pixels each way whose sides are mostly dark is a box. What was traced is marked so it
    ''' is not traced again, and IsMarked is cleared at the end.
    ''' </summary>
    Private Function TraceBoxes(ByVal area As Block, ByVal style As ImageArray.LineStyle) As LinkedList(Of Block)
        Const Range As Integer = 3
        Dim found As New LinkedList(Of Block)
        Dim root As Block = OnPage(area)
        If root Is Nothing Then Return found
        If style = 0 Then style = CurLineStyle
        Dim rootArr() As Integer = {root.Tx, root.Ty, root.Bx, root.By}
        For j = root.Ty To root.By Step Range
            For i = root.Tx To root.Bx Step Range
                If _img.IsAvoidColor(i, j) AndAlso Not _img.IsMarked(i, j) Then
                    Dim bk As New Block(_img.DefindSides(i, j, 4, rootArr, style), 0, 0, 0)
                    If bk.Tx > 0 Then bk.Ty = _img.DefindSides(bk.Tx + Range, j, 1, rootArr, style)
                    If bk.Ty > 0 Then bk.Bx = _img.DefindSides(bk.Tx + Range, bk.Ty + Range, 2, rootArr, style)
                    If bk.Bx > 0 Then bk.By = _img.DefindSides(bk.Tx + Range, bk.Ty + Range, 3, rootArr, style)
                    If bk.By > 0 Then
                        ' The seed may lie just outside what was traced; the rest of its row is then skipped too.
                        _img.MarkArea(Math.Min(bk.Tx, i), Math.Min(bk.Ty, j), Math.Max(bk.Bx, i), Math.Max(bk.By, j))
                        If bk.Width > 5 And bk.Height > 5 AndAlso Not found.Any(Function(f) f.Tx < bk.Bx And bk.Tx < f.Bx And f.Ty < bk.By And bk.Ty < f.By) _
                            AndAlso IsFramed(bk, style) Then found.AddLast(bk)
                    Else
                        _img.IsMarked(i, j) = True
                    End If
                End If
            Next
        Next
        _img.EndFilling()
        Return found
    End Function

    ''' <summary>
    ''' Whether each side of bk is a line: dark along at least 80% of its length (40% for dotted
    ''' lines) in some 3-pixel band at most 8 pixels in from the traced edge, which a speck beside
    ''' the box may have pushed out.
    ''' </summary>
    Private Function IsFramed(ByVal bk As Block, ByVal style As ImageArray.LineStyle) As Boolean
        Dim need As Double = If(style = ImageArray.LineStyle.Solid, 0.8, 0.4)
        Return SideCover(bk, 1) >= need * bk.Width And SideCover(bk, 3) >= need * bk.Width And _
            SideCover(bk, 4) >= need * bk.Height And SideCover(bk, 2) >= need * bk.Height
    End Function

    ''' <summary>Dark positions along side (1 top, 2 right, 3 bottom, 4 left) in its best band.</summary>
    Private Function SideCover(ByVal bk As Block, ByVal side As Integer) As Integer
        Dim best As Integer = 0
        For d = 0 To 5
            Dim n As Integer = 0
            If side = 1 Or side = 3 Then
                Dim y As Integer = If(side = 1, bk.Ty + d, bk.By - 3 - d)
                For x = bk.Tx To bk.Bx - 1
                    If _img.IsAvoidColor(x, y) Or _img.IsAvoidColor(x, y + 1) Or _img.IsAvoidColor(x, y + 2) Then n += 1
                Next
            Else
                Dim x As Integer = If(side = 4, bk.Tx + d, bk.Bx - 3 - d)
                For y = bk.Ty To bk.By - 1
                    If _img.IsAvoidColor(x, y) Or _img.IsAvoidColor(x + 1, y) Or _img.IsAvoidColor(x + 2, y) Then n += 1
                Next
            End If
            best = Math.Max(best, n)
        Next
        Return best
    End Function
End Class
