Imports System.Drawing.Imaging

Public Class ImgProceseTests
    ' A 600x800 page: a dark scanner edge (x 0-4), start lines at x=40 and y=30, and four 40x30
    ' boxes at x 100, 180, 260, 340, y 200; the third box is filled in.
    Private Shared Function Page(Optional ByVal skew As Single = 0, Optional ByVal specks As Boolean = False) As ImageArray
        ' Drawing goes through a rotation of skew degrees about the page centre (300, 400), set up
        ' by the three transforms, so with skew 0 every shape lands at its stated coordinates and
        ' with skew 3 the whole page turns by 3 degrees, scanner edge included.
        Using bmp As New Bitmap(600, 800), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.TranslateTransform(300, 400)
            g.RotateTransform(skew)
            g.TranslateTransform(-300, -400)
            g.FillRectangle(Brushes.Black, 0, 0, 5, 800)
            ' Vertical start line: 3 pixels wide (x 40-42) and 700 long (y 60-759), which is the
            ' 700 that CurrentXlineDot reports.
            g.FillRectangle(Brushes.Black, 40, 60, 3, 700)
            ' Horizontal start line at y 30-32, spanning x 60-559, so a column at x 400 crosses
            ' it.
            g.FillRectangle(Brushes.Black, 60, 30, 500, 3)
            For k = 0 To 3
                g.FillRectangle(Brushes.Black, 100 + 80 * k, 200, 40, 30)
                ' The white inside of 36x26 leaves a 2-pixel frame of 40*30 - 36*26 = 264 dark
                ' pixels per hollow box; k = 2 (x 260) stays solid.
                If k <> 2 Then g.FillRectangle(Brushes.White, 102 + 80 * k, 202, 36, 26)
            Next
            If specks Then
                ' The specks hold 2x2 = 4 and 3x2 = 6 pixels, 10 in all: the first inside the
                ' x-100 box, the second in the gap before the x-180 box, both within Block(95,
                ' 195, 156, 236).
                g.FillRectangle(Brushes.Black, 110, 210, 2, 2)
                g.FillRectangle(Brushes.Black, 150, 215, 3, 2)
            End If
            Return New ImageArray(bmp, True)
        End Using
    End Function

    <Fact>
    Public Sub StartLinesAreFoundInsideTheMargin()
        Using img As ImageArray = Page()
            Dim p As New ImgProcese(img)
            ' IsBlack32(x, y) reads pixel (x-1, y-1), so the line drawn at 40 is found at 41.
            Assert.Equal(41, p.GetStartX(50, 10))
            Assert.Equal(700, p.CurrentXlineDot)
            Assert.Equal(31, p.GetStartY(400, 10))
            ' Column 900 lies past the 600-pixel width; the expected result there is 0, with
            ' CurrentYlineDot 0 as well.
            Assert.Equal(0, p.GetStartY(900, 10))
            Assert.Equal(0, p.CurrentYlineDot)
        End Using
    End Sub

    <Fact>
    Public Sub AResizedPageIsReadAtItsNewSize()
        Using img As ImageArray = Page()
            img.ReSize()
            Dim p As New ImgProcese(img)
            ' ReSize scales the 600-pixel width by 3.6 to 2160.
            Assert.Equal(2160, img.imgWidth)
            ' The line drawn at x 40 scales to about 40 * 3.6 = 144, and its one-based start to
            ' about 147.6, so the range 144-147 allows for rounding.
            Assert.InRange(p.GetStartX(150, 30), 144, 147)
        End Using
    End Sub

    <Fact>
    Public Sub SkewIsCorrectedWithNoRotationArea()
        Using img As ImageArray = Page(3)
            Dim p As New ImgProcese(img)
            ' At 3 degrees the horizontal start line is tilted, and the search at x 400 finds
            ' nothing before correction.
            Assert.Equal(0, p.GetStartY(400, 10))
            ' The returned angle must lie within 0.3 of the 3 degrees drawn; the all -1 block is
            ' the no-rotation-area case the test name refers to.
            Assert.InRange(p.CorrectImg(New Block(-1, -1, -1, -1)), 2.7, 3.3)
            Assert.NotEqual(0, p.GetStartY(400, 10))
        End Using
    End Sub

    <Fact>
    Public Sub BoxesAreFoundAndTheFilledOneHasNoInside()
        Using img As ImageArray = Page()
            Dim p As New ImgProcese(img)
            ' The list is seeded with one empty Block; the next assertion expects exactly the four
            ' found boxes, so that seed is not among the results.
            p.Boxlist.AddLast(New Block())
            p.FindAllBox(90, 190, ImageArray.LineStyle.Solid)
            ' Each box drawn at x 100 + 80k, y 200 is reported one pixel on, as with the start
            ' lines.
            Assert.Equal({101, 181, 261, 341}, p.Boxlist.Select(Function(b) b.Tx))
            Assert.All(p.Boxlist, Sub(b) Assert.Equal(201, b.Ty))
            Dim filler As New QueueLinearFloodFiller()
            ' VB array bounds are inclusive, so this holds width * height + 1 = 480001 flags.
            filler.pixelsChecked_Global = New Boolean(img.imgWidth * img.imgHeight) {}
            filler.ImageData = img
            filler.Tolerance = New Byte() {25, 25, 25}
            Dim insides = p.FindBoxByFloodfill(New Block(90, 190, 400, 240), 0.8, filler, True)
            ' The solid box at x 260 has no white inside to fill, so only three insides are found,
            ' each starting at the drawn inside edge x 102 + 80k.
            Assert.Equal({102, 182, 342}, insides.Select(Function(b) b.Tx))
            ' A second pass with the same filler, whose flags the first pass has set, must still
            ' find all three.
            Assert.Equal(3, p.FindBoxByFloodfill(New Block(90, 190, 400, 240), 0.8, filler, True).Count)
        End Using
    End Sub

    <Fact>
    Public Sub SpecksAreCleanedAndFramesKept()
        Using img As ImageArray = Page(0, True)
            Dim p As New ImgProcese(img)
            ' The x-100 box's frame (264 pixels) plus the 10 speck pixels gives 274 before
            ' cleaning and 264 after.
            Dim frame As Integer = p.CountBlackPix(New Block(95, 195, 156, 236), True)
            ' The area's top and bottom rows cut through the box's sides.
            p.CleanNoise(15, New Block(90, 205, 156, 225))
            ' The points 111, 211 and 151, 216 read the specks' top-left pixels (110, 210) and
            ' (150, 215).
            Assert.False(img.IsBlack32(111, 211))
            Assert.False(img.IsBlack32(151, 216))
            Assert.Equal(frame - 10, p.CountBlackPix(New Block(95, 195, 156, 236), True))
            ' Cleaning must leave no pixel marked, so later marking starts from a clear grid.
            Assert.DoesNotContain(True, img.IsMarked.Cast(Of Boolean))
        End Using
    End Sub

    <Fact>
    Public Sub ATurnedPageIsCleanedToItsEdges()
        Using img As ImageArray = Page(0, True)
            Dim p As New ImgProcese(img)
            ' A quarter turn swaps the sides, so the 600x800 page becomes 800 wide and 600 high.
            p.RotateImage(Math.PI / 2)
            Assert.Equal(800, img.imgWidth)
            Dim dark As Integer = img.CountBlackPix(0, 0, 801, 601)
            p.CleanNoise(15, New Block(0, 0, 800, 600))
            ' Only the 10 speck pixels go; the scanner edge and start lines, now along the page
            ' borders, are kept.
            Assert.Equal(dark - 10, img.CountBlackPix(0, 0, 801, 601))
            ' All four boxes are still found after the turn.
            Assert.Equal(4, p.FindBox(0, 0, 800, 600).Count)
        End Using
    End Sub

    <Fact>
    Public Sub CropsAreSavedInTheExtensionsFormat()
        Using img As ImageArray = Page()
            Dim p As New ImgProcese(img)
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".gif")
            ' The corners are inclusive: x 100-139 and y 200-229 give the 40x30 box.
            Assert.True(p.CutToImg(100, 200, 139, 229, path, False))
            Using saved As Image = Image.FromFile(path)
                ' The file's .gif extension picks the saved format.
                Assert.Equal(ImageFormat.Gif.Guid, saved.RawFormat.Guid)
                Assert.Equal(New Size(40, 30), saved.Size)
            End Using
            IO.File.Delete(path)
            Using bw As Bitmap = p.CutTo1BitMap(100, 200, 139, 229)
                Assert.Equal(PixelFormat.Format1bppIndexed, bw.PixelFormat)
                ' Pixel (0, 0) is the box frame's corner and (20, 15) lies in its white inside.
                Assert.Equal(Color.Black.ToArgb(), bw.GetPixel(0, 0).ToArgb())
                Assert.Equal(Color.White.ToArgb(), bw.GetPixel(20, 15).ToArgb())
                Assert.Equal(New Size(40, 30), bw.Size)
            End Using
        End Using
    End Sub

    ''' <summary>A white w x h image with the given buffer pixels dark grey, locked.</summary>
    Private Shared Function Dots(ByVal w As Integer, ByVal h As Integer, ByVal ParamArray dark As Point()) As ImageArray
        Using bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
            End Using
            For Each d As Point In dark
                bmp.SetPixel(d.X, d.Y, Color.FromArgb(100, 100, 100))
            Next
            Return New ImageArray(bmp, True)
        End Using
    End Function

    <Fact>
    Public Sub BlockOperationsWorkOnTheBlocksOwnPixels()
        ' ConverTo1Bit blackens the dark pixel it tests, also in a block on row 0.
        Using img As ImageArray = Dots(20, 20, New Point(5, 5))
            img.ConverTo1Bit(New Block(0, 0, 10, 10))
            ' Four bytes per pixel in B, G, R, A order, so pixel (5, 5) of a 20-wide image has its
            ' red channel at byte (5 * 20 + 5) * 4 + 2 = 422.
            Assert.Equal(0, img.rgbValues((5 * 20 + 5) * 4 + 2))
            Assert.True(img.IsBlack32(6, 6))
        End Using
        ' ColorTransform whitens every channel.
        Using img As ImageArray = Dots(20, 20, New Point(4, 5))
            img.ColorTransform(New Block(1, 1, 10, 10))
            Assert.True(img.IsWhite32(4, 5))
        End Using
        ' A dark pixel the white sample lacks adds its squared distance to the sample's nearest side.
        Using img As ImageArray = Dots(30, 30, New Point(3, 2)), sample As ImageArray = Dots(10, 10)
            Assert.Equal(4, img.SubtractPixels(New Block(1, 1, 10, 10), sample))
        End Using
    End Sub

    <Fact>
    Public Sub MarksFitAWideOrEnlargedImage()
        ' A 2x2 grey dot at x 40-41, y 10-11, in an image three times wider than it is high.
        Using img As ImageArray = Dots(60, 20, New Point(40, 10), New Point(41, 10), New Point(40, 11), New Point(41, 11))
            img.Bold(2)
            ' Read one-based, this is buffer pixel (39, 9), white before Bold, so it passes only
            ' once Bold spreads the dot.
            Assert.True(img.IsBlack32(40, 10))
        End Using
        Using img As ImageArray = Dots(100, 50)
            ' After ReSize, the marks at 2000, 1000, far past the original 100x50, must fall
            ' inside the mark grid.
            img.ReSize()
            img.LockImg()
            img.MarkArea(2000, 1000, 2001, 1001)
            Assert.True(img.IsMarked(2001, 1001))
        End Using
    End Sub

    <Fact>
    Public Sub AFillAndATraceKeepToTheirOwnPixels()
        ' A dark region of a million pixels is filled without running out of stack.
        Using bmp As New Bitmap(1000, 1000)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Black)
            End Using
            Using img As New ImageArray(bmp, True)
                img.StartToGo(500, 500, 1, New Block(0, 0, 999, 999), False)
                ' Pixels near opposite corners are both marked, so the fill reached across the
                ' whole 1000x1000 black area.
                Assert.True(img.IsMarked(1, 998) And img.IsMarked(998, 1))
            End Using
        End Using
        ' A tall box too narrow for the area is rejected; a later dot whose left side stops near
        ' the edge does not take the box's top, right and bottom.
        Using bmp As New Bitmap(200, 100)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ' DrawRectangle's pen covers x 80-150 and y 25-85, one more than the given size.
                g.DrawRectangle(Pens.Black, 80, 25, 70, 60)
                ' A 4x4 dot at x 12-15, y 93-96, near the left and bottom edges.
                g.FillRectangle(Brushes.Black, 12, 93, 4, 4)
            End Using
            Using img As New ImageArray(bmp, True)
                ' A right edge of 0 means no block was returned for the box.
                Assert.Equal(0, img.FindBlockFromArea({0, 0, 199, 99}, ImageArray.LineStyle.Solid).Bx)
            End Using
        End Using
    End Sub
End Class
