' Edits the pixels of a GDI+ bitmap through a managed byte copy: LockImg copies the locked pixel
' data into rgbValues, the pixel methods read and write that array, and UnlockImg(True) copies it
' back into img. The index formulas assume four bytes per pixel and a stride of Width*4, so the
' constructors can redraw the image into a 32bpp bitmap through RotateImage(0), which also leaves
' it locked. Darkness is judged by IsBlack32, which compares a channel mean with BWCriticalValue.
' On that test sit a stack-based flood fill that recolours regions and tracks their bounding box,
' a side-probing search for large rectangles, and row and column statistics that decide whether a
' rectangle holds anything. IsMarked records visited pixels across these passes and is cleared by
' EndFilling or re-created by Bold, ReSize and the constructors.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO

Public Class ImageArray
    Implements IDisposable

    ''' <summary>
    ''' Loads the file into a new Bitmap and sizes IsMarked to (Width+1) by (Height+1) flags, since
    ''' ReDim takes upper bounds. With To32bit the image is redrawn by RotateImage(0) and left
    ''' locked. Without it, LockImg must be called before any pixel method, because imgWidth,
    ''' imgHeight and rgbValues stay empty until then.
    ''' </summary>
    Public Sub New(ByVal ImagePath As String, ByVal To32bit As Boolean)
        imgPath = ImagePath
        img = New Bitmap(ImagePath)
        ReDim IsMarked(img.Width, img.Height)
        If To32bit = True Then
            RotateImage(0)
        End If

    End Sub

    ''' <summary>
    ''' Works on a copy made by New Bitmap(bmimg), so later edits and disposal act on that copy
    ''' rather than on the caller's bitmap. Otherwise it matches the path constructor, except that
    ''' imgPath stays unset.
    ''' </summary>
    Public Sub New(ByRef bmimg As Bitmap, ByVal To32bit As Boolean)
        img = New Bitmap(bmimg)
        ReDim IsMarked(img.Width, img.Height)
        If To32bit = True Then
            RotateImage(0)
        End If

    End Sub

    ''' <summary>
    ''' Set only by LockImg. Every bounds check and index formula reads these, so they are zero
    ''' until the first lock, and they keep the old size after ReSize until the image is locked
    ''' again.
    ''' </summary>
    Public imgWidth As Integer = 0, imgHeight As Integer = 0
    Public img As Bitmap
    ''' <summary>
    ''' Threshold on the 0-255 scale. IsBlack32 compares the three-channel mean against it, while
    ''' IsWhite32 requires each of the three channels to reach it.
    ''' </summary>
    Public BWCriticalValue As Integer = 150
    Public BarcodeBrightness As Integer = 100
    ''' <summary>
    ''' One flag per logical coordinate (x, y), indexed like IsBlack32(x, y). MarkPixel, BeBlack,
    ''' BeBlue, MarkArea and FindBlockFromArea set it so that later visits skip the point.
    ''' </summary>
    Public IsMarked(0, 0) As Boolean

    Private imgPath As String
    ''' <summary>
    ''' Lock state kept between LockImg and UnlockImg: the BitmapData handle, its Scan0 pointer and
    ''' the number of bytes copied.
    ''' </summary>
    Private Mybitmap As BitmapData
    ''' <summary>
    ''' Managed copy of the locked pixel rows, Stride times Height bytes; edits reach img only
    ''' through UnlockImg(True).
    ''' </summary>
    Public rgbValues As Byte()
    Private ptr As IntPtr
    Private bytes As Integer
    Private imglocked As Boolean = False
    Private avoidcolor As New Hashtable
    ''' <summary>
    ''' Pixel count of the current fill, restarted by StartToGo with start=1 and raised once per
    ''' MarkPixel.
    ''' </summary>
    Private cur_dot_area As Integer = 0
    ''' <summary>
    ''' Bounding box of the points visited by the most recent StartToGo fill, read by KeepItOrNot.
    ''' </summary>
    Private Min_X As Integer
    Private Min_Y As Integer
    Private Max_X As Integer
    Private Max_Y As Integer
    ''' <summary>
    ''' Work list for StartToGo: inner calls push points onto it, and only the start=1 call pops
    ''' them.
    ''' </summary>
    Private pendingPixels As New Stack(Of Point)

    Enum LineStyle As Short
        Solid = 1
        Dotted = 2
    End Enum

    ''' <summary>
    ''' Locks the whole image for reading and writing in its own pixel format and copies
    ''' Stride*Height bytes into rgbValues. For a 32bpp image the stride is Width*4, which the index
    ''' formulas rely on. It sets imglocked so that UnlockImg, ReSize, RotateImage and Dispose know
    ''' to release the lock.
    ''' </summary>
    Public Sub LockImg()
        imgWidth = img.Width
        imgHeight = img.Height
        Dim re As New Rectangle(0, 0, imgWidth, imgHeight)
        Mybitmap = img.LockBits(re, ImageLockMode.ReadWrite, img.PixelFormat)
        ptr = Mybitmap.Scan0
        bytes = Mybitmap.Stride * imgHeight
        ReDim rgbValues(bytes - 1)
        Marshal.Copy(ptr, rgbValues, 0, bytes)
        imglocked = True
    End Sub

    ''' <summary>
    ''' needcopy=False throws away every change made to rgbValues since LockImg. The copy back must
    ''' happen before UnlockBits, because ptr is valid only while the bits are locked.
    ''' </summary>
    Public Sub UnlockImg(ByVal needcopy As Boolean)

        If needcopy Then
            Marshal.Copy(rgbValues, 0, ptr, bytes)
        End If

        If imglocked Then
            img.UnlockBits(Mybitmap)
        End If

        imglocked = False
    End Sub

    ''' <summary>
    ''' Reads three bytes starting at a raw byte index and compares their mean with BWCriticalValue.
    ''' Bytes 200, 200 and 40 sum to 440, a mean of about 146.7, below 150, so the pixel counts as
    ''' black even though two channels are bright.
    ''' </summary>
    Public Function IsBlack32(ByVal PixIndex As Integer) As Boolean
        Dim CoorValue As Integer

        Dim Gray As Double

        IsBlack32 = False

        ' CInt on the first byte makes the sum Integer arithmetic, so three bytes totalling more
        ' than 255 do not overflow the Byte type.
        CoorValue = CInt(rgbValues(PixIndex)) + rgbValues(PixIndex + 1) + rgbValues(PixIndex + 2)

        Gray = CoorValue / 3

        If Gray < BWCriticalValue Then
            IsBlack32 = True
        End If
    End Function

    ''' <summary>
    ''' Coordinates are shifted by one against the buffer: ((y-1)*imgWidth + x)*4 - 4 is the first
    ''' byte of buffer pixel (x-1, y-1). Points with x or y below 1 or above the size minus one
    ''' return False, which lets neighbour probes run off the edge without an index error.
    ''' </summary>
    Public Function IsBlack32(ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim CoorValue As Integer

        Dim Gray As Double

        IsBlack32 = False
        If y < 1 Or x < 1 Or y > imgHeight - 1 Or x > imgWidth - 1 Then Exit Function

        ' For imgWidth 100 and (x, y) = (5, 3), RootIndex is (2*100+5)*4 = 820. The bytes read are
        ' 816 to 818, which is pixel 204: row 2, column 4.
        Dim RootIndex As Integer = ((y - 1) * imgWidth + x) * 4

        CoorValue = CInt(rgbValues(RootIndex - 3 - 1)) + rgbValues(RootIndex - 2 - 1) + rgbValues(RootIndex - 1 - 1)

        Gray = CoorValue / 3

        If Gray < BWCriticalValue Then
            IsBlack32 = True
        End If
    End Function

    ''' <summary>
    ''' Unlike IsBlack32(x, y), this overload maps (ColIndex, RowIndex) through CoordsToByteIndex
    ''' straight to buffer pixel (ColIndex, RowIndex), with no minus-one shift; the bounds test is
    ''' the same.
    ''' </summary>
    Public Function IsWhite32(ByVal ColIndex As Integer, ByVal RowIndex As Integer) As Boolean
        IsWhite32 = False
        If RowIndex < 1 Or ColIndex < 1 Or RowIndex > imgHeight - 1 Or ColIndex > imgWidth - 1 Then Exit Function

        Dim RootIndex As Integer = CoordsToByteIndex(ColIndex, RowIndex)

        IsWhite32 = IsWhite32(RootIndex)
    End Function

    ''' <summary>
    ''' White needs all three bytes at or above BWCriticalValue, which is stricter than the mean
    ''' used by IsBlack32, so a pixel can be neither. Bytes 160, 160 and 140 have a mean of about
    ''' 153, so the pixel is not black, but the 140 fails here, so it is not white either.
    ''' </summary>
    Public Function IsWhite32(ByVal RootIndex As Integer) As Boolean

        If rgbValues(RootIndex) >= BWCriticalValue And rgbValues(RootIndex + 1) >= BWCriticalValue And _
            rgbValues(RootIndex + 2) >= BWCriticalValue Then

            IsWhite32 = True
        Else
            IsWhite32 = False
        End If
    End Function

    ''' <summary>
    ''' Row-major byte offset of pixel (x, y) at four bytes per pixel and a stride of exactly
    ''' imgWidth*4. The ByRef parameters are only read.
    ''' </summary>
    Public Function CoordsToByteIndex(ByRef x_index As Integer, ByRef y_index As Integer) As Integer

        Return (imgWidth * y_index + x_index) * 4
    End Function

    ''' <summary>
    ''' The frame search, the statistics code and SubtractPixels all test pixels through this
    ''' method, so the avoided colour is whatever IsBlack32(x, y) decides, including False outside
    ''' the shifted bounds.
    ''' </summary>
    Public Function IsAvoidColor(ByVal x As Integer, ByVal y As Integer) As Boolean
        Return IsBlack32(x, y)
    End Function

    ''' <summary>
    ''' Counts dark pixels over columns x1 to x2-2 and rows y1 to y2-2, then divides by the full
    ''' (x2-x1)*(y2-y1) and rounds to a whole percent. The loops stop only on equality, so x2 must
    ''' exceed x1 and y2 must exceed y1. With x2 = x1, for example, the column loop never reaches
    ''' x2-1.
    ''' </summary>
    Public Function GetPercent(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
        Dim i, j As Integer
        Dim BlackPix As Integer = 0
        i = x1
        j = y1
        Do While j <> y2 - 1
            i = x1
            Do While i <> x2 - 1
                If IsAvoidColor(i, j) Then
                    BlackPix += 1
                End If
                i += 1
            Loop
            j += 1
        Loop
        Return CInt((BlackPix * 100) / ((x2 - x1) * (y2 - y1)))
    End Function

    ''' <summary>
    ''' Samples the image on a grid with step distance and, for each dark sample, paints the
    ''' (distance+1)-square ending at it black through SetToBlack, thickening strokes. IsMarked is
    ''' reset first because BeBlack skips marked pixels, so each overlapping square writes a pixel
    ''' only once. distance must be positive for the Step loops to advance.
    ''' </summary>
    Public Sub Bold(ByVal distance As Integer)
        ReDim IsMarked(imgWidth, imgHeight)
        For j = 0 To imgHeight - 1 Step distance
            For i = 0 To imgWidth - 1 Step distance
                If IsBlack32(i, j) Then
                    SetToBlack(i, j, distance)
                    BeBlack(i, j)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Paints buffer pixel (x-1, y-1) with the fill colour Cur_Color and writes 254 to the fourth
    ''' byte, then records the pixel in IsMarked and cur_dot_area. Byte.Parse throws unless every
    ''' Cur_Color component lies between 0 and 255, which holds while the colour changes only
    ''' through InitFilling and SetNewColor.
    ''' </summary>
    Public Sub MarkPixel(ByVal x As Integer, ByVal y As Integer)
        If y < 1 Or x < 1 Or y > imgHeight - 1 Or x > imgWidth - 1 Then Exit Sub

        Dim RootIndex As Integer = (y - 1) * imgWidth + x

        cur_dot_area = cur_dot_area + 1

        IsMarked(x, y) = True

        rgbValues(RootIndex * 4 - 3 - 1) = Byte.Parse(Cur_Color(0).ToString())
        rgbValues(RootIndex * 4 - 2 - 1) = Byte.Parse(Cur_Color(1).ToString())
        rgbValues(RootIndex * 4 - 1 - 1) = Byte.Parse(Cur_Color(2).ToString())
        rgbValues(RootIndex * 4 - 1) = 254
    End Sub

    ''' <summary>
    ''' Writes 255 to all four bytes for rows Ty to By-1 and columns Tx to Bx-1, so the bottom and
    ''' right edges are left out. The offset (i*imgWidth + j)*4 - 4 is buffer row i, column j-1, one
    ''' row below the pixel BeWhite(j, i) would write. No result is assigned, so the function
    ''' returns False.
    ''' </summary>
    Public Function ColorTransform(ByVal root As Block) As Boolean
        For i = root.Ty To root.By - 1
            For j = root.Tx To root.Bx - 1
                Dim RootIndex As Integer = (i * imgWidth + j)

                rgbValues(RootIndex * 4 - 3 - 1) = 255
                rgbValues(RootIndex * 4 - 2 - 1) = 255
                rgbValues(RootIndex * 4 - 1 - 1) = 255
                rgbValues(RootIndex * 4 - 1) = 255
            Next
        Next
    End Function

    ''' <summary>
    ''' 4-neighbour flood fill over dark pixels inside boundary (edges inclusive). Call with start=1
    ''' to reset the bounding box and cur_dot_area. Later calls leave the neighbours on a stack that
    ''' the start=1 call works through, so the call depth stays at two whatever the region's size.
    ''' </summary>
    Public Sub StartToGo(ByVal x As Integer, ByVal y As Integer, ByVal start As Integer, ByRef boundary As Block, ByVal forcetowhite As Boolean)
        ' start=1 begins a new fill: the bounding box collapses onto the seed and the area count
        ' restarts.
        If start = 1 Then
            Min_X = x
            Min_Y = y
            Max_X = x
            Max_Y = y
            cur_dot_area = 0
        Else

            ' The box grows before the darkness and boundary test, so a popped neighbour just
            ' outside boundary still widens it by one pixel even though it is not filled.
            If x < Min_X Then
                Min_X = x
            End If
            If y < Min_Y Then
                Min_Y = y
            End If

            If x > Max_X Then
                Max_X = x
            End If
            If y > Max_Y Then
                Max_Y = y
            End If
        End If

        ' The boundary edges are inclusive. A point that fails this test falls through to the
        ' drain loop, which does nothing for inner calls.
        If Not IsBlack32(x, y) Or x < boundary.Tx Or x > boundary.Bx Or y < boundary.Ty Or y > boundary.By Then
        Else
            ' In whitening mode the pixel stops being dark, so it fails IsBlack32 when met again
            ' and needs no mark; copies of it already on the stack are discarded the same way.
            If forcetowhite = True Then
                BeWhite(x, y)
            Else

                ' In marking mode IsMarked alone stops revisits, since the painted fill colour may
                ' still read as dark.
                If IsMarked(x, y) Then Exit Sub
                MarkPixel(x, y)
            End If

            ' Only dark neighbours are pushed, and several neighbours may push the same point; the
            ' checks above discard the repeats when they are popped.
            If IsBlack32(x - 1, y) Then pendingPixels.Push(New Point(x - 1, y))
            If IsBlack32(x + 1, y) Then pendingPixels.Push(New Point(x + 1, y))
            If IsBlack32(x, y + 1) Then pendingPixels.Push(New Point(x, y + 1))
            If IsBlack32(x, y - 1) Then pendingPixels.Push(New Point(x, y - 1))
        End If

        ' Take a dark three-pixel row seeded at its left end. The seed is marked and pushes the
        ' middle pixel, and popping the middle marks it and pushes both ends. The right end is
        ' popped, marked and pushes the middle again. The middle and then the left end come off
        ' already marked and return, and the empty stack ends the loop.
        Do While start = 1 And pendingPixels.Count > 0
            Dim p As Point = pendingPixels.Pop()
            StartToGo(p.X, p.Y, 0, boundary, forcetowhite)
        Loop
    End Sub

    ''' <summary>
    ''' Judges the last fill by the diagonal of its bounding box, converted to Integer with
    ''' rounding. A box 30 wide and 40 tall gives 50, which is kept for minlength 50 and dropped for
    ''' 51. A single-pixel fill gives 0.
    ''' </summary>
    Public Function KeepItOrNot(ByVal minlength As Integer) As Boolean
        Dim length As Integer
        length = Math.Sqrt((Max_X - Min_X) ^ 2 + (Max_Y - Min_Y) ^ 2)
        If length < minlength Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' ReDim without Preserve resets the fill colour to (0, 0, 0) before a new series of fills.
    ''' </summary>
    Public Sub InitFilling()
        ReDim Cur_Color(2)
        avoidcolor.Clear()
    End Sub

    ''' <summary>
    ''' Clears every IsMarked flag so that the next pass can revisit pixels; the array keeps its
    ''' size.
    ''' </summary>
    Public Sub EndFilling()
        Array.Clear(IsMarked, 0, IsMarked.Length)
    End Sub

    ''' <summary>
    ''' Steps the fill colour like a counter, with Cur_Color(2) as the lowest component. A component
    ''' passing 255 drops to 1, not 0, and carries, so (0, 0, 255) becomes (0, 1, 1). Cur_Color(0)
    ''' stops at 255 instead of wrapping; from then on only the lower two components cycle, so
    ''' colours repeat. Nothing is assigned, so the result is False.
    ''' </summary>
    Public Function SetNewColor() As Boolean

        Cur_Color(2) += 1
        If Cur_Color(2) > 255 Then
            Cur_Color(2) = Cur_Color(2) - 255
            Cur_Color(1) = Cur_Color(1) + 1
        End If
        If Cur_Color(1) > 255 Then
            Cur_Color(1) = Cur_Color(1) - 255
            Cur_Color(0) = Cur_Color(0) + 1
        End If
        If Cur_Color(0) > 255 Then
            Cur_Color(0) = 255

        End If
    End Function

    ''' <summary>
    ''' Writes 0 to all four bytes of buffer pixel (x-1, y-1) and then marks the pixel, unless it is
    ''' out of range or already marked. The mark check is what lets Bold paint overlapping squares
    ''' only once.
    ''' </summary>
    Public Function BeBlack(ByVal x As Integer, ByVal y As Integer) As Boolean
        If y < 1 Or x < 1 Or y > imgHeight - 1 Or x > imgWidth - 1 Then Exit Function

        Dim RootIndex As Integer = (y - 1) * imgWidth + x

        If IsMarked(x, y) Then Exit Function
        IsMarked(x, y) = True

        rgbValues(RootIndex * 4 - 3 - 1) = 0
        rgbValues(RootIndex * 4 - 2 - 1) = 0
        rgbValues(RootIndex * 4 - 1 - 1) = 0
        rgbValues(RootIndex * 4 - 1) = 0

    End Function

    ''' <summary>
    ''' Uses the same guard and marking as BeBlack, but writes 0, 0, 255 to the first three bytes
    ''' and 255 to the fourth.
    ''' </summary>
    Public Function BeBlue(ByVal x As Integer, ByVal y As Integer) As Boolean
        If y < 1 Or x < 1 Or y > imgHeight - 1 Or x > imgWidth - 1 Then Exit Function

        Dim RootIndex As Integer = (y - 1) * imgWidth + x

        If IsMarked(x, y) Then Exit Function
        IsMarked(x, y) = True

        rgbValues(RootIndex * 4 - 3 - 1) = 0
        rgbValues(RootIndex * 4 - 2 - 1) = 0
        rgbValues(RootIndex * 4 - 1 - 1) = 255
        rgbValues(RootIndex * 4 - 1) = 255

    End Function

    ''' <summary>
    ''' Reduces the block, edges inclusive, to two values with 255 in the fourth byte. A pixel
    ''' becomes 0,0,0 unless all three channels reach BWCriticalValue, in which case it becomes
    ''' 255,255,255. Because the test is per channel, bytes 200, 200, 100 turn black here although
    ''' IsBlack32 calls their mean of about 167 light.
    ''' </summary>
    Public Sub ConverTo1Bit(ByVal bk As Block)

        For j = bk.Ty To bk.By
            For i = bk.Tx To bk.Bx
                ' As in IsBlack32(i, j), (i, j) is buffer pixel (i-1, j-1), so row 0 and column 0
                ' hold none.
                If j < 1 Or i < 1 Then Continue For
                Dim RootIndex As Integer = (j - 1) * imgWidth + i
                ' RootIndex*4 - 4 is the first byte of buffer pixel (i-1, j-1), passed to the
                ' raw-index IsWhite32 overload.
                If Not IsWhite32(RootIndex * 4 - 4) Then
                    rgbValues(RootIndex * 4 - 3 - 1) = 0
                    rgbValues(RootIndex * 4 - 2 - 1) = 0
                    rgbValues(RootIndex * 4 - 1 - 1) = 0
                    rgbValues(RootIndex * 4 - 1) = 255
                Else
                    rgbValues(RootIndex * 4 - 3 - 1) = 255
                    rgbValues(RootIndex * 4 - 2 - 1) = 255
                    rgbValues(RootIndex * 4 - 1 - 1) = 255
                    rgbValues(RootIndex * 4 - 1) = 255
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Covers the (distance+1)-by-(distance+1) square whose bottom-right corner is (x, y); with
    ''' distance 2 at (10, 10), that is x and y from 8 to 10. BeBlack skips out-of-range and marked
    ''' pixels.
    ''' </summary>
    Public Sub SetToBlack(ByVal x As Integer, ByVal y As Integer, ByVal distance As Integer)
        For j = y - distance To y
            For i = x - distance To x
                BeBlack(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Scales the image so that its longer side is 2880 pixels, keeping the aspect ratio; small
    ''' images are enlarged too, and a square image keeps its size. A 1000-wide, 3000-tall image has
    ''' ratio 3 and becomes 960 by 2880. It throws if no JPEG decoder is installed. The result is
    ''' left unlocked, so LockImg is needed before further pixel work.
    ''' </summary>
    Public Function ReSize() As Bitmap
        Dim bm As Bitmap = img
        Dim myImageCodecInfo As ImageCodecInfo
        Dim width As Integer
        Dim height As Integer
        Dim myEncoderParameters As New EncoderParameters(1)

        'Create an EncoderParameters object.
        'An EncoderParameters object has an array of EncoderParameter objects. In this case, there is only one
        'EncoderParameter object in the array.
        myEncoderParameters.Param(0) = New EncoderParameter(Encoder.Quality, 95)

        myImageCodecInfo = Nothing

        Dim j As ImageCodecInfo

        For Each j In ImageCodecInfo.GetImageDecoders()
            If j.MimeType = "image/jpeg" Then
                myImageCodecInfo = j
                Exit For
            End If

        Next

        If myImageCodecInfo Is Nothing Then Throw New Exception("Codec not found for image/jpeg")

        width = bm.Width
        height = bm.Height

        Dim ratio As Double

        ' The two tests run in sequence, but once the first has set the height to 2880 the width
        ' is smaller, so at most one branch changes the size. Each quotient is rounded when stored
        ' in the Integer.
        If height > width Then
            ratio = height / width
            'The following statement resizes the bigger dimension to 2880 pixels.
            height = 2880
            width = 2880 / ratio
        End If

        If width > height Then
            ratio = width / height
            'The following statement resizes the bigger dimension to 2880 pixels.
            width = 2880
            height = 2880 / ratio
        End If

        ' Pending buffer edits are written into the old bitmap here, before it is used as the
        ' source of the scaled copy.
        If imglocked Then UnlockImg(True)

        Me.img = New Bitmap(bm, width, height)
        ' bm is the same object as the old img, so this releases the previous bitmap once the
        ' scaled copy exists.
        bm.Dispose()
        ReDim IsMarked(width, height)
        ReSize = img

    End Function

    ''' <summary>
    ''' Scans Root = (left, top, right, bottom) every third pixel for an unmarked dark pixel, then
    ''' grows a rectangle from it by probing its left, top, right and bottom sides in turn with
    ''' DefindSides. Each probe runs only if the previous side came back above 20, so a failed probe
    ''' (-1) or a side near the image edge stops the chain. An all-zero Block means no rectangle was
    ''' found.
    ''' </summary>
    Public Function FindBlockFromArea(ByVal Root() As Integer, ByVal lstyle As LineStyle) As Block
        Const Range As Integer = 3
        Dim bk As New Block(0, 0, 0, 0)
        For J = Root(1) To Root(3) Step Range
            For i = Root(0) To Root(2) Step Range
                If IsAvoidColor(i, J) And Not IsMarked(i, J) Then
                    IsMarked(i, J) = True
                    bk = New Block(0, 0, 0, 0)

                    ' After each accepted side the probe origin moves Range pixels inside it. The
                    ' top is therefore probed upward from just right of the left side, and the
                    ' right and bottom sides from just inside the top-left corner.
                    bk.Tx = DefindSides(i, J, 4, Root, lstyle)
                    If bk.Tx > 20 Then
                        i = bk.Tx + Range
                        bk.Ty = DefindSides(i, J, 1, Root, lstyle)
                        If bk.Ty > 20 Then
                            J = bk.Ty + Range
                            bk.Bx = DefindSides(i, J, 2, Root, lstyle)

                            If bk.Bx > 20 Then
                                bk.By = DefindSides(i, J, 3, Root, lstyle)

                            End If
                        End If
                    End If

                    ' Visual Basic honours changes to For variables made inside the body, so
                    ' setting J to Ty - Range makes the next step resume the row scan at the found
                    ' top edge.
                    If bk.Ty > 20 Then
                        J = bk.Ty - Range
                    End If

                    ' For Root (100, 100, 500, 400) the block must be more than 200 wide and more
                    ' than 150 tall to be accepted.
                    If bk.By - bk.Ty > 0.5 * (Root(3) - Root(1)) And bk.Bx - bk.Tx > 0.5 * (Root(2) - Root(0)) Then
                        Return bk
                    End If
                End If
            Next
        Next

        Return New Block(0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' Walks up to 81 steps from (CurI, CurJ) in direction side (1 up, 2 right, 3 down, 4 left),
    ''' checking an 11-pixel band across the direction for any dark pixel at each step. pass counts
    ''' consecutive steps with none. When pass exceeds AvoidColorTick, the line's end is taken as
    ''' found and its coordinate is returned; if that never happens within the steps, the result is
    ''' -1.
    ''' </summary>
    Public Function DefindSides(ByVal CurI As Integer, ByVal CurJ As Integer, ByVal side As Integer, ByVal Area() As Integer, ByVal lstyle As LineStyle) As Integer

        Const range As Integer = 5
        Const LengthThreShold As Integer = 80
        Dim AvoidColorTick As Integer = 10
        ' Dotted lines get the larger tolerance, so gaps of up to 10 empty steps between dots do
        ' not end the line.
        If lstyle = Dordatec.ImageArray.LineStyle.Solid Then
            AvoidColorTick = 2
        End If
        Dim i As Integer = 0
        Dim pass As Integer = 0
        Dim blacklen As Integer

        Dim tmp As Integer = -1

        Select Case side
            Case 1
                For i = 0 To LengthThreShold
                    Dim J As Integer = CurJ - i
                    Dim x As Integer = CurI

                    blacklen = 0
                    For j2 = x - range To x + range
                        If IsAvoidColor(j2, J) Then
                            blacklen += 1
                            Exit For
                        End If
                    Next

                    If blacklen = 0 Then
                        pass += 1
                    Else
                        pass = 0
                    End If

                    If pass > AvoidColorTick Then
                        ' Take an upward trace with the solid tick of 2. The last dark row is 50,
                        ' and empty rows 49, 48 and 47 bring pass to 3 at J=47. Then 47+2+1
                        ' returns 50, the last dark row.
                        tmp = J + AvoidColorTick + 1
                        Exit For
                    End If

                Next
            Case 2
                For i = 0 To LengthThreShold
                    Dim x As Integer = CurI + i
                    Dim J As Integer = CurJ

                    blacklen = 0
                    For j2 = J - range To J + range
                        If IsAvoidColor(x, j2) Then
                            blacklen += 1
                            Exit For
                        End If
                    Next

                    If blacklen = 0 Then
                        pass += 1
                    Else
                        pass = 0
                    End If

                    If pass > AvoidColorTick Then
                        ' Rightward, the same count returns one column past the last dark one:
                        ' dark at 50, empty from 51 to 53, and 53-2 = 51.
                        tmp = x - AvoidColorTick
                        Exit For
                    End If

                Next
            Case 3
                For i = 0 To LengthThreShold
                    Dim J As Integer = CurJ + i
                    Dim x As Integer = CurI

                    blacklen = 0
                    For j2 = x - range To x + range
                        If IsAvoidColor(j2, J) Then
                            blacklen += 1
                            Exit For
                        End If
                    Next

                    If blacklen = 0 Then
                        pass += 1
                    Else
                        pass = 0
                    End If

                    If pass > AvoidColorTick Then
                        ' Downward likewise returns the row after the last dark row.
                        tmp = J - AvoidColorTick
                        Exit For
                    End If

                Next
            Case 4
                For i = 0 To LengthThreShold
                    Dim x As Integer = CurI - i
                    Dim J As Integer = CurJ

                    blacklen = 0
                    For j2 = J - range To J + range
                        If IsAvoidColor(x, j2) Then
                            blacklen += 1
                            Exit For
                        End If
                    Next

                    If blacklen = 0 Then
                        pass += 1
                    Else
                        pass = 0
                    End If

                    If pass > AvoidColorTick Then
                        ' Leftward the +1 returns the last dark column itself, as in the upward
                        ' case.
                        tmp = x + AvoidColorTick + 1
                        Exit For
                    End If

                Next
        End Select

        Return tmp
    End Function

    ''' <summary>
    ''' Keeps only the pixels IsBlack32 calls dark inside the block, edges inclusive, and writes 255
    ''' to all four bytes of every other pixel. BeWhite ignores IsMarked, so marked pixels are
    ''' whitened too.
    ''' </summary>
    Public Sub InAvoidToWhite(ByVal bl As Block)
        For j = bl.Ty To bl.By
            For i = bl.Tx To bl.Bx
                If Not IsAvoidColor(i, j) Then BeWhite(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Replaces all four bytes of buffer pixel (x-1, y-1) with the rounded mean of its 3x3
    ''' neighbourhood. AVG and RGB refer to one array, so the RGB = AVG line inside the loop keeps
    ''' the running sums instead of clearing them. Nine first bytes summing to 1000 give 1000/9 =
    ''' 111.1, stored as 111. For y = 1 the row above gives a negative offset and an exception is
    ''' thrown.
    ''' </summary>
    Public Sub EvenPixel(ByVal x As Integer, ByVal y As Integer)
        Dim rootindex As Integer
        Dim AVG As Integer()
        Dim RGB(3) As Integer
        RGB(0) = 0
        RGB(1) = 0
        RGB(2) = 0
        RGB(3) = 0
        AVG = RGB
        For j = y - 1 To y + 1
            For i = x - 1 To x + 1
                rootindex = (j - 1) * imgWidth + i
                RGB = AVG
                RGB(0) += rgbValues(rootindex * 4 - 3 - 1)
                RGB(1) += rgbValues(rootindex * 4 - 2 - 1)
                RGB(2) += rgbValues(rootindex * 4 - 1 - 1)
                RGB(3) += rgbValues(rootindex * 4 - 1)
            Next
        Next
        AVG(0) = AVG(0) / 9
        AVG(1) = AVG(1) / 9
        AVG(2) = AVG(2) / 9
        AVG(3) = AVG(3) / 9

        rootindex = (y - 1) * imgWidth + x

        rgbValues(rootindex * 4 - 3 - 1) = AVG(0)
        rgbValues(rootindex * 4 - 2 - 1) = AVG(1)
        rgbValues(rootindex * 4 - 1 - 1) = AVG(2)
        rgbValues(rootindex * 4 - 1) = AVG(3)
    End Sub

    ''' <summary>
    ''' Marks the inclusive rectangle in IsMarked without a bounds test, so the coordinates must lie
    ''' within the array bounds set by the last ReDim.
    ''' </summary>
    Public Sub MarkArea(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer)
        For i = tx To bx
            For j = ty To by
                IsMarked(i, j) = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' Averages each pixel of the block, edges inclusive, in row order and writes into the same
    ''' buffer it reads. Pixels above and to the left have therefore already been smoothed when a
    ''' pixel is averaged. The Try covers the whole double loop, so the first failing pixel ends the
    ''' pass silently and leaves the rest of the block unchanged.
    ''' </summary>
    Public Sub SmoothArea(ByVal bk As Block)
        Try
            For j = bk.Ty To bk.By
                For i = bk.Tx To bk.Bx
                    EvenPixel(i, j)
                Next
            Next
        Catch ex As Exception

        End Try


    End Sub
    ' Summation = [SUM:i->8]([SUM:j->8]Pianyi(i, j) * distance(i,j))
    Public Function SubtractPixels(ByVal bk As Block, ByRef sample As ImageArray) As Integer

        ' Overlays sample on the block with its origin at (Tx, Ty) and compares darkness point by
        ' point through IsAvoidColor. Where both are dark, the block pixel is whitened. Where only
        ' one is dark, or the block is dark beyond the sample's extent, the smallest squared
        ' distance from that offset to the sample's four edges is added. Mismatches near the
        ' sample's border cost little and central ones much. sample must be locked so that its
        ' size and buffer are filled.
        Dim distance As Integer = 0
        Dim risk(3) As Integer
        For a = bk.Ty To bk.By
            For b = bk.Tx To bk.Bx
                Dim Ob As Integer = b - bk.Tx
                Dim Oa As Integer = a - bk.Ty
                Dim allwhite As Boolean = True
                If Ob < sample.imgWidth And Oa < sample.imgHeight Then
                    If IsAvoidColor(bk.Tx + Ob, bk.Ty + Oa) Then
                        If sample.IsAvoidColor(Ob, Oa) Then
                            BeWhite(bk.Tx + Ob, bk.Ty + Oa)
                        Else
                            allwhite = False
                        End If

                    ElseIf sample.IsAvoidColor(Ob, Oa) Then
                        allwhite = False
                    End If
                ElseIf IsAvoidColor(bk.Tx + Ob, bk.Ty + Oa) Then
                    allwhite = False
                End If
                If Not allwhite Then
                    ' For a sample 20 wide and 10 tall at offset Ob 3, Oa 8, the candidates are 9,
                    ' 64, 4 and 289; after sorting, the 4 from the bottom edge is added.
                    risk(0) = Ob * Ob
                    risk(1) = Oa * Oa
                    risk(2) = (sample.imgHeight - Oa) * (sample.imgHeight - Oa)
                    risk(3) = (sample.imgWidth - Ob) * (sample.imgWidth - Ob)
                    Array.Sort(risk)
                    distance = distance + risk(0)
                End If

            Next
        Next
        Return distance
    End Function


    ''' <summary>
    ''' Scans each column of root = (left, top, right, bottom) from top to bottom and counts changes
    ''' between dark and light runs, ignoring light pixels before the first dark one. A light run
    ''' counts when it is at least two pixels long, the first dark run when at least two, and later
    ''' dark runs when at least three. A run reaching the bottom adds nothing.
    ''' </summary>
    Public Function GetVerticalChange(ByVal root() As Integer) As Integer
        Const InvalidPot As Integer = -1
        Const Blank As Integer = 0
        Const Black As Integer = 1
        Dim lastX As Integer = InvalidPot
        Dim BLankCount As Integer = 0
        Dim ThicknessInALine As Integer = 0
        Dim LastLineBlack As Integer = 0

        Dim result As Integer = 0
        Dim validchange As Integer = 0
        For i = root(0) To root(2)
            lastX = InvalidPot
            BLankCount = 0
            LastLineBlack = 0
            ThicknessInALine = 0
            For j = root(1) To root(3)
                If IsAvoidColor(i, j) Then
                    If lastX = InvalidPot Then
                        BLankCount = 1
                    ElseIf lastX = Black Then
                        BLankCount = BLankCount + 1
                    ElseIf LastLineBlack > 1 Then
                        ThicknessInALine = ThicknessInALine + 1

                    End If
                    LastLineBlack = 0
                    lastX = Black
                Else

                    If Not lastX = InvalidPot Then
                        If lastX = Blank Then
                            LastLineBlack = LastLineBlack + 1
                        ElseIf lastX = Black Then
                            If BLankCount > 1 Then
                                ThicknessInALine = ThicknessInALine + 1
                            End If
                            LastLineBlack = 1

                        End If

                        BLankCount = 0
                        lastX = Blank
                    End If
                End If

            Next
            ' A column qualifies with more than 3 changes. The result counts qualifying columns
            ' that directly follow another qualifying column, so the pattern yes, yes, yes, no,
            ' yes scores 2.
            If ThicknessInALine > 3 Then
                validchange += 1
                If validchange > 1 Then

                    validchange = 1
                    result += 1
                End If

            Else
                validchange = 0
            End If
            ' With DebugMode set, each column's change count is appended to a fixed log file.
            If DebugMode Then System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "VerticalChangeCountInLines : " & ThicknessInALine)

        Next
        If DebugMode Then System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "================ValidChange:" & result)
        Return result


    End Function

    ''' <summary>
    ''' Returns True when root = (left, top, right, bottom) shows wide dark rows as top and bottom
    ''' borders with sparse content between them, and False as soon as a test finds more. A first
    ''' row pass estimates the inner width and counts change-rich rows. A second row pass finds the
    ''' border rows and sums the dark pixels of the rows between them. Thickness, vertical-change,
    ''' half-area and density tests follow, each running only while the result is still True.
    ''' </summary>
    Public Function CheckIsEmpty(ByVal root() As Integer) As Boolean
        Const InvalidPot As Integer = -1
        Const BlackBoxSpace As Integer = 100
        Const Blank As Integer = 0
        Const Black As Integer = 1

        Dim LastY As Integer = InvalidPot
        Dim BackUpRoot As Integer
        Dim BLankCount As Integer = 0
        Dim BlackCount As Integer
        Dim LineThickNess As Integer = 0
        Dim LineThickCount As Integer = 0
        Dim result As Boolean = True
        Dim BoxMinWidth As Integer = 5
        Dim BlankLine As Integer = 0
        Dim StartLineRoot As Integer
        Dim EndLineRoot As Integer
        Dim MaxLineThick As Integer = 0
        Dim MinLineThick As Integer
        Dim TheLineRoot As Integer
        Dim ThicknessAvg As Double = 3
        Dim LineBorderBlack As Integer = 0
        Dim ThicknessAvgTotal As Integer
        Dim countvalidline As Integer = 0

        Dim LineThick As Integer
        Dim StartLineScan As Integer
        Dim lastline As Integer
        Dim invalidline As Integer = 0
        Dim validchange As Integer = 0
        Dim LineCount As Integer = 0
        Dim count33 As Integer = 0
        Dim LastLineBlack As Integer = 0
        Dim EndLineThick As Integer
        Dim Min_JScan As Integer

        ThicknessAvgTotal = (root(3) + root(1)) / 2

        For J = root(1) To root(3)
            LastY = InvalidPot
            BLankCount = 0
            BlackCount = 0
            LineCount = 0
            StartLineScan = 0
            lastline = 0
            LastLineBlack = 0
            Dim line As String = ""

            For i = root(0) To root(2)
                If IsAvoidColor(i, J) Then

                    ' Within a row, LineCount counts the same kind of run changes as
                    ' GetVerticalChange, and line records them as 0 and 1 for the debug log; light
                    ' pixels before the row's first dark one are skipped.
                    If LastY = Blank Then
                        line = line & "0"
                        If LastLineBlack > 1 Then
                            LineCount = LineCount + 1
                        End If
                    ElseIf LastY = Black Then
                        BLankCount = BLankCount + 1
                    End If
                    LastLineBlack = 0
                    LastY = Black

                    BlackCount = BlackCount + 1
                Else
                    If BlackCount > 0 Then

                        If LastY = Blank Then
                            LastLineBlack = LastLineBlack + 1
                        ElseIf LastY = Black Then
                            line = line & "1"
                            If BLankCount > 1 Then
                                LineCount = LineCount + 1
                            End If
                        End If
                        BLankCount = 0
                        LastY = Blank
                        ' StartLineScan and lastline end up as the first and last light columns
                        ' met after the row's first dark pixel, a rough measure of the row's inner
                        ' span.
                        If StartLineScan = 0 Then StartLineScan = i
                        lastline = i
                    End If

                End If
            Next
            If DebugMode Then System.IO.File.AppendAllText("D:/log.txt", vbCrLf & line)
            ' Rows with more than 3 changes are tallied like the columns in GetVerticalChange:
            ' invalidline counts such rows that directly follow another one.
            If LineCount > 3 Then
                count33 = count33 + 1
                If count33 > 1 Then

                    count33 = 1
                    invalidline = invalidline + 1
                End If
            Else
                count33 = 0
            End If

            ' Rows whose span exceeds 5 contribute their start and end columns, so MaxLineThick
            ' minus MinLineThick is the summed span of those rows.
            If Math.Abs(lastline - StartLineScan) > BoxMinWidth Then
                validchange = validchange + 1
                MinLineThick += StartLineScan
                MaxLineThick += lastline
            End If
            If DebugMode Then System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "ChangeCountInLines : " & LineCount)
        Next
        ' BoxMinWidth becomes 60% of the average span: 10 rows with spans summing to 400 give
        ' 400*0.6/10 = 24. In the second pass a row counts as a border row only when it has more
        ' dark pixels than this.
        If validchange > 0 Then BoxMinWidth = (MaxLineThick - MinLineThick) * 0.6 / validchange
        For J = root(1) To root(3)
            BlackCount = 0
            Min_JScan = 0
            LineBorderBlack = 0
            StartLineScan = 0

            For i = root(0) To root(2)
                If IsAvoidColor(i, J) Then

                    If Min_JScan = 0 Then Min_JScan = i
                    BlackCount = BlackCount + 1
                    LastLineBlack = 0
                Else
                    If BlackCount > 0 Then
                        LastLineBlack = LastLineBlack + 1
                    End If
                    If LastLineBlack > LineBorderBlack Then LineBorderBlack = LastLineBlack
                End If

            Next
            ' A zero width, from no spanning rows or a tiny average, falls back to 10.
            If BoxMinWidth = 0 Then BoxMinWidth = 10
            ' LineThickNess counts consecutive border rows, and TheLineRoot holds the last of
            ' them.
            If BlackCount > BoxMinWidth Then
                LineThickNess = LineThickNess + 1

                TheLineRoot = J

                If DebugMode Then System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "BlackCount > BoxMinWidth ==> BlackCount:" & BlackCount & "   BoxMinWidth:" & BoxMinWidth & "   BlankLine:" & BlankLine & _
                                "  StartLineRoot:" & StartLineRoot & "  EndLineRoot:" & EndLineRoot & _
                "   LineThick:" & LineThickNess & "  TheLineRoot:" & TheLineRoot)

            Else
                ' A non-border row closes a run of border rows. The first run sets the top
                ' border's thickness (BackUpRoot) and last row (StartLineRoot). Each later run
                ' moves the bottom border (EndLineThick, EndLineRoot) and adds the non-border rows
                ' counted since the previous run to BlankLine.
                If LineThickNess > 0 Then

                    If BackUpRoot = 0 Then
                        BackUpRoot = LineThickNess
                        StartLineRoot = TheLineRoot
                    Else
                        BlankLine = BlankLine + LineThickCount
                        LineThickCount = 0
                        EndLineThick = LineThickNess
                        EndLineRoot = TheLineRoot
                    End If
                End If

                ' Once the top border is known, each non-border row adds its dark pixel count to
                ' LineThick, which later yields ThicknessAvg.
                If StartLineRoot > 0 Then
                    LineThick = LineThick + BlackCount
                    LineThickCount = LineThickCount + 1
                End If
                If DebugMode Then System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "CurMinWhiteLen:" & LineBorderBlack & "   BoxMinWidth:" & BoxMinWidth & "   BlankLine:" & BlankLine & _
                                "  StartLineRoot:" & StartLineRoot & "  EndLineRoot:" & EndLineRoot & _
                "   LineThick:" & LineThickNess & "  TheLineRoot:" & TheLineRoot & "  BlackCount:" & BlackCount)
                LineThickNess = 0
            End If
        Next

        ' A run of border rows that reaches root's bottom row is closed here in the same way.
        If LineThickNess > 0 Then

            If BackUpRoot = 0 Then
                BackUpRoot = LineThickNess
                StartLineRoot = TheLineRoot
            Else
                BlankLine = BlankLine + LineThickCount
                EndLineThick = LineThickNess
                EndLineRoot = TheLineRoot
            End If
        End If

        ' ThicknessAvg is half the average dark count per counted interior row, capped at a
        ' quarter of the region's height and width; 400 dark pixels over 50 rows give 4. It stays
        ' 3 when no interior rows were counted.
        If BlankLine > 0 Then ThicknessAvg = LineThick / BlankLine / 2
        If ThicknessAvg > (root(3) - root(1)) / 4 Then ThicknessAvg = (root(3) - root(1)) / 4
        If ThicknessAvg > (root(2) - root(0)) / 4 Then ThicknessAvg = (root(2) - root(0)) / 4
        If BackUpRoot = 0 And LineThickNess > 0 Then BackUpRoot = LineThickNess
        ' With no second run, the bottom border is taken to be the top one, and the pending rows
        ' still count as interior.
        If EndLineRoot = 0 Then
            BlankLine = BlankLine + LineThickCount
            EndLineRoot = StartLineRoot
        End If
        ' Content is assumed when a top border exists and either border is thicker than BlankLine
        ' plus ThicknessAvg, or when BlankLine is below 80% of EndLineRoot minus StartLineRoot,
        ' less EndLineThick.
        If (BackUpRoot - ThicknessAvg > BlankLine Or EndLineThick - ThicknessAvg > BlankLine Or BlankLine < 0.8 * (EndLineRoot - StartLineRoot) - EndLineThick) And BackUpRoot > 0 Then result = False

        ' An invalidline count of 3 or more also means content.
        If invalidline >= 3 Then

            result = False
        End If
        Dim Vertical As Integer
        If result Then
            Vertical = GetVerticalChange(root)
            If Vertical >= 3 Then result = False
        End If
        If result Then
            result = CheckHalfEmpty(New Block(root(0), root(1), root(2), root(3)))
        End If

        ' The divisor (left-right)*(top-bottom) is a product of two negatives, which is the
        ' region's area; a dark share of 80% or more returns False.
        If result Then
            result = CountBlackPix(root(0), root(1), root(2), root(3)) / ((root(0) - root(2)) * (root(1) - root(3))) < 0.8
        End If

        ' This block also runs when an earlier test failed, in which case Vertical is still 0.
        If DebugMode Then
            System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "ValidChange:" & invalidline & " Vertical:" & Vertical)
            System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "StartLineRoot:" & StartLineRoot & "  EndLineRoot:" & EndLineRoot & "  TheLineRoot" & TheLineRoot)
            System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "Y:" & root(1) & "   StartLineThick:" & BackUpRoot & "   EndLineThick" & EndLineThick & "   height: " & EndLineRoot - StartLineRoot - EndLineThick & " BlankLine=" & BlankLine _
            & "   LineThick" & ThicknessAvg & "   BorderHasBlack=" & LineThick & " so:" & result)
        End If


        Return result
    End Function

    ''' <summary>
    ''' Counts dark pixels in the left and right halves and in the top and bottom halves, and
    ''' compares each count with half the block's area. It returns False when a left or right half
    ''' is over 70% dark or a top or bottom half is over 90% dark. For a block 100 wide and 40 tall
    ''' the half area is 2000, so 1401 dark pixels in the left half are enough.
    ''' </summary>
    Public Function CheckHalfEmpty(ByVal bk As Block) As Boolean
        Dim BlackLeft As Integer = 0
        Dim BlackRight As Integer = 0
        Dim BlackUp As Integer
        Dim BlackDown As Integer
        Dim AvgBlackArea As Double = (bk.Bx - bk.Tx) * (bk.By - bk.Ty) / 2
        Dim LRThreshold As Double = 0.7
        Dim UDThreshold As Double = 0.9

        ' CountBlackPix stops one short of its end coordinates, so each half leaves out its last
        ' row and column, and no pixel is counted in both halves.
        BlackLeft = CountBlackPix(bk.Tx, bk.Ty, bk.Tx + CInt((bk.Bx - bk.Tx) / 2), bk.By)
        BlackRight = CountBlackPix(bk.Tx + CInt((bk.Bx - bk.Tx) / 2), bk.Ty, bk.Bx, bk.By)
        BlackUp = CountBlackPix(bk.Tx, bk.Ty, bk.Bx, bk.Ty + (bk.By - bk.Ty) / 2)
        BlackDown = CountBlackPix(bk.Tx, bk.Ty + (bk.By - bk.Ty) / 2, bk.Bx, bk.By)
        If BlackLeft / AvgBlackArea > LRThreshold Or _
            BlackRight / AvgBlackArea > LRThreshold Or _
            BlackUp / AvgBlackArea > UDThreshold Or _
            BlackDown / AvgBlackArea > UDThreshold Then
            Return False
        Else
            Return True
        End If


    End Function


    ''' <summary>
    ''' Counts dark pixels over columns x1 to x2-2 and rows y1 to y2-2, the same walk as GetPercent.
    ''' It has the same need for x2 &gt; x1 and y2 &gt; y1, since the loops stop only on equality.
    ''' </summary>
    Public Function CountBlackPix(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
        Dim i, j As Integer
        Dim BlackPix As Integer = 0
        i = x1
        j = y1
        Do While j <> y2 - 1
            i = x1
            Do While i <> x2 - 1
                If IsAvoidColor(i, j) Then
                    BlackPix += 1
                End If
                i += 1
            Loop
            j += 1
        Loop
        Return BlackPix
    End Function

    ''' <summary>
    ''' Whitens the inclusive rectangle column by column. The first coordinate outside the shifted
    ''' bounds ends the whole function, so later pixels in that order stay unchanged even if they
    ''' are in range. No result is assigned, so it returns False.
    ''' </summary>
    Public Function SetToWhite(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer) As Boolean
        For i = tx To bx
            For j = ty To by
                If j < 1 Or i < 1 Or j > imgHeight - 1 Or i > imgWidth - 1 Then
                    Exit Function
                End If
                Dim rootindex As Integer = (j - 1) * imgWidth + i

                rgbValues(rootindex * 4 - 3 - 1) = 255
                rgbValues(rootindex * 4 - 2 - 1) = 255
                rgbValues(rootindex * 4 - 1 - 1) = 255
                rgbValues(rootindex * 4 - 1) = 255
            Next
        Next
    End Function

    ''' <summary>
    ''' Writes 255 to all four bytes of buffer pixel (x-1, y-1). Unlike BeBlack it neither checks
    ''' nor sets IsMarked, so StartToGo's whitening mode relies on the colour change alone.
    ''' </summary>
    Public Function BeWhite(ByVal x As Integer, ByVal y As Integer) As Boolean
        If y < 1 Or x < 1 Or y > imgHeight - 1 Or x > imgWidth - 1 Then Exit Function

        Dim RootIndex As Integer = (y - 1) * imgWidth + x

        rgbValues(RootIndex * 4 - 3 - 1) = 255
        rgbValues(RootIndex * 4 - 2 - 1) = 255
        rgbValues(RootIndex * 4 - 1 - 1) = 255
        rgbValues(RootIndex * 4 - 1) = 255

    End Function

    ''' <summary>
    ''' Redraws img rotated by radian onto a new white bitmap through the three-point form of
    ''' DrawImage, disposes the old bitmap and locks the new one. Pending rgbValues edits are
    ''' discarded first, since the old lock is released without copying back. New Bitmap(width,
    ''' height) creates a 32bpp ARGB image, which is how RotateImage(0) converts the image to 32
    ''' bits.
    ''' </summary>
    Function RotateImage(ByVal radian As Double) As Bitmap
        If imglocked Then Me.UnlockImg(False)
        Dim w As Double = Me.img.Width
        Dim h As Double = Me.img.Height
        Dim dHalfWidth1, dHalfHeight1, dHalfWidth2, dHalfHeight2 As Double
        Dim tmp As Double = radian

        ' Negative angles are moved into the range 0 to 2π by whole turns so the quadrant tests
        ' below apply.
        While tmp < 0
            tmp += 2 * Math.PI
        End While

        ' Both branches give a width of |cos|*w + |sin|*h and a height of |cos|*h + |sin|*w. They
        ' differ in how these sums are split into parts, which the corner points below use.
        If (tmp >= 0 And tmp < Math.PI / 2) Or (tmp >= Math.PI And tmp < Math.PI * 3 / 2) Then

            dHalfWidth1 = Math.Abs(Math.Cos(tmp)) * w
            dHalfHeight2 = Math.Abs(Math.Sin(tmp)) * w
            dHalfHeight1 = Math.Abs(Math.Cos(tmp)) * h
            dHalfWidth2 = Math.Abs(Math.Sin(tmp)) * h

        Else
            dHalfWidth1 = Math.Abs(Math.Sin(tmp)) * h
            dHalfHeight2 = Math.Abs(Math.Cos(tmp)) * h
            dHalfHeight1 = Math.Abs(Math.Sin(tmp)) * w
            dHalfWidth2 = Math.Abs(Math.Cos(tmp)) * w

        End If

        Dim nw As Integer = dHalfWidth1 + dHalfWidth2
        Dim nh As Integer = dHalfHeight1 + dHalfHeight2

        Dim bmp2 As Bitmap

        Dim a, b As Integer
        a = System.Convert.ToInt32(Math.Ceiling(New Decimal(nw)))
        b = System.Convert.ToInt32(Math.Ceiling(New Decimal(nh)))

        Dim newheight As Integer
        Dim newwidth As Integer
        ' Within 10 degrees of 90 or 270, measured on the unnormalised radian, the canvas is h
        ' wide and w tall; otherwise it is w wide and h tall. newheight is passed as the width
        ' argument and newwidth as the height.
        If Math.Abs(radian * 180 / Math.PI - 90) < 10 Or Math.Abs(radian * 180 / Math.PI - 270) < 10 Then
            newheight = h
            newwidth = w
        Else
            newheight = w
            newwidth = h
        End If
        bmp2 = New Bitmap(newheight, newwidth)
        Dim g2 As Graphics = Graphics.FromImage(bmp2)
        ' The white fill shows wherever the rotated image does not cover the canvas.
        g2.FillRectangle(Brushes.White, 0, 0, newheight, newwidth)

        Dim points(2) As Point
        ' DrawImage maps the source's top-left, top-right and bottom-left corners to these three
        ' points. For radian 0 they are (0, 0), (w, 0) and (0, h), which gives an unrotated copy
        ' on a w-by-h canvas.
        If tmp >= 0 And tmp < Math.PI / 2 Then
            points(0) = New Point(dHalfWidth2, 0)
            points(1) = New Point(a, dHalfHeight2)
            points(2) = New Point(0, dHalfHeight1)
        ElseIf tmp >= Math.PI / 2 And tmp < Math.PI Then
            points(0) = New Point(a, dHalfHeight2)
            points(1) = New Point(dHalfWidth1, b)
            points(2) = New Point(dHalfWidth2, 0)
        ElseIf tmp >= Math.PI And tmp < Math.PI * 3 / 2 Then
            points(0) = New Point(dHalfWidth1, b)
            points(1) = New Point(0, dHalfHeight1)
            points(2) = New Point(a, dHalfHeight2)
        Else
            points(0) = New Point(0, dHalfHeight1)
            points(1) = New Point(dHalfWidth2, 0)
            points(2) = New Point(dHalfWidth1, b)
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''
        '写逆时针旋转45度的坐标变换矩阵算法如下：x1=xcos0-ysin0;y1=ycos0+xsin0;
        '所以逆时针为正。起点也是逆时针。相当于是坐标系旋转，不是物体旋转，x一定向屏幕的最右边为0，y一定向下大，向上小
        ''''''''''''''''''''''''''''''''''''''''''''''''

        g2.DrawImage(Me.img, points)

        ' The old bitmap is disposed only after drawing, since DrawImage reads from it.
        Me.img.Dispose()
        Me.img = bmp2

        ' LockImg refreshes imgWidth, imgHeight and rgbValues for the new bitmap and leaves it
        ' locked.
        Me.LockImg()
        Return bmp2

    End Function


#Region "IDisposable members"

    'Flag to detect redundant calls
    Private disposedValue As Boolean = False

    'Override this method to release resource paticular to your class
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Releases the lock without copying back, so unsaved rgbValues edits are lost, then
        ' disposes the bitmap and drops both arrays. disposedValue makes a second call skip all of
        ' this.
        If Not Me.disposedValue Then
            If disposing Then
                If imglocked Then Me.UnlockImg(False)
                Me.img.Dispose()
                Me.IsMarked = Nothing
                Me.rgbValues = Nothing

            End If
        End If

        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Runs the full disposal and suppresses finalization of this object.
    ''' </summary>
    Overloads Sub Dispose() Implements IDisposable.Dispose

        'Call our own override that takes the disposing
        ' flag as a parameter
        Dispose(True)

        ' Call garbage collector
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Fill colour used by MarkPixel: components 0, 1 and 2 go to the first, second and third byte.
    ''' InitFilling resets it and SetNewColor steps it.
    ''' </summary>
    Public Cur_Color(2) As Integer
    ''' <summary>
    ''' When set, CheckIsEmpty and GetVerticalChange append their intermediate counts to a fixed log
    ''' file.
    ''' </summary>
    Public DebugMode As Boolean
End Class
