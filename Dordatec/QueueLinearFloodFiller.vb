' An implementation of a scanline flood fill operation using
' a linear-time flood fill algorithm. This version utilizes a 
' Queue<T> of scanline ranges to be processed....
' 
' 1) Fill the current scanline (with color  c) from  startX to endX, 
'    and mark this scanline as processed...
' 2) Examine scanlines with ids numbered y-1 and y+1 for newly created
'    ranges:
'       - from startX to endX in the current scanline 
'       - not marked as processed
'       - contiguous to (startX-1) and (endX+1) OR containing pixels of 
'         originalColor.
' 3) Add any new ranges found to (FIFO) queue. 
' 4) Continue processing queued ranges in the same manner until none are left....
'
' This version avoids examining pixels repeatedly - seems faster.
Public Class QueueLinearFloodFiller
    Inherits AbstractFloodFiller

    ' Our ranges Queue<T>
    Private ranges As Queue(Of FloodFillRange)
    Sub New()
        MyBase.New()
    End Sub
 
    ''' <summary>
    ''' Sets the checked flag of every pixel in SearchBoundary, with both edges included. Search
    ''' mode shares this map, so call it before a new round of searches.
    ''' </summary>
    Public Sub ResetChecked(ByVal checkstatus As Boolean)
        For y As Integer = SearchBoundary.Ty To SearchBoundary.By
            For x As Integer = SearchBoundary.Tx To SearchBoundary.Bx
                MyBase.SetPixelChecked(x, y, checkstatus)
            Next
        Next
    End Sub
    ' This method adds a Point structure to our ranges Queue<T> ....
    Public Overrides Sub FloodFill(ByVal pt As Point, ByVal fillmode As ActionMode)
        ' Each call starts a new queue and Result. FinalBoundary starts from the image size and
        ' zeros so that the min and max updates in LinearFill can move it onto the filled area.
        ranges = New Queue(Of FloodFillRange)
        Result = New FloodFillResult
        Result.FinalBoundary = New Block(ImageData.imgWidth, ImageData.imgHeight, 0, 0)
        Dim offset As Integer
        offset = CoordsToByteIndex(pt.X, pt.Y)
        ' The seed colour is read only when StartColor is unset. A colour set earlier, or left
        ' from a previous call, is reused.
        If (StartColor Is Nothing) Then
            StartColor = New Byte() {ImageData.rgbValues(offset), _
                                    ImageData.rgbValues(offset + 1), _
                                    ImageData.rgbValues(offset + 2)}
        End If

        FillerMode = fillmode
        ' Search mode shares pixelsChecked_Global, so pixels found by one search are skipped by
        ' later ones. Other modes get a fresh map with one flag per pixel plus one spare element.
        If FillerMode = ActionMode.Search Then
            pixelsChecked = pixelsChecked_Global
        Else
            pixelsChecked = New Boolean(ImageData.imgWidth * ImageData.imgHeight) {}
        End If

        ' Counts the seed pixel. LinearFill counts only the pixels it adds beside its starting
        ' pixel.
        Result.PixCount += 1
        LinearFill(pt.X, pt.Y)

        Dim rng As FloodFillRange
        While ranges.Count > 0
            ' dequeue the next  FloodFillRange
            rng = ranges.Dequeue()

            ' offset into the pixelsChecked elements....
            ' Generally, offset = y * bitmapWidth + x_startoffset
            Dim startOfset As Integer = bitmapWidth * (rng.Y + 1) + rng.StartX
            Dim endOffset As Integer = bitmapWidth * (rng.Y - 1) + rng.StartX

            Dim Y_1 As Integer = rng.Y - 1
            Dim Y1 As Integer = rng.Y + 1

            Dim x As Integer
            ' Each unchecked, matching pixel next to the span seeds a LinearFill on that row. That
            ' fill marks its whole run, so later x in the same run are skipped.
            For x = rng.StartX To rng.EndX
                Dim index As Integer = CoordsToByteIndex(x, Y_1)

                ' fill  the scanlines above if they haven't been processed already
                If rng.Y > 0 AndAlso Not pixelsChecked(endOffset) AndAlso CheckPixel(index) AndAlso Y_1 < SearchBoundary.By AndAlso Y_1 > SearchBoundary.Ty Then
                    LinearFill(x, Y_1)
                End If
                index = CoordsToByteIndex(x, Y1)

                ' fill  the scanlines below if they haven't been processed already
                If rng.Y < bitmapHeight - 1 AndAlso Not pixelsChecked(startOfset) AndAlso CheckPixel(index) AndAlso Y1 < SearchBoundary.By AndAlso Y1 > SearchBoundary.Ty Then
                    LinearFill(x, Y1)
                End If
                startOfset += 1
                endOffset += 1
            Next x

        End While

    End Sub

    ' Fills a scanline with color  c , from  startX to endX
    ' Do not call this method directly. It does not check bounds and 
    ' is used internally by the FloodFill() operator.
    Private Sub LinearFill(ByRef x As Integer, ByRef y As Integer)
        Dim byteFillColorLocal As Byte() = byteFillColor
        Dim len As Integer = bitmapWidth
        Dim StartX As Integer = x
        ' get the byte offset of the start of the scanline
        Dim offset As Integer = CoordsToByteIndex(x, y)


        ' calc pixel index of scanline
        Dim pixelIndexOffset As Integer = len * y + x


        ' skip through scanline from startX to endX (inclusive)
        While True
            If FillerMode = ActionMode.ForceFill Then
                'update chksum and paint  pixels in scanline....
                ImageData.rgbValues(offset) = byteFillColorLocal(0)
                ImageData.rgbValues(offset + 1) = byteFillColorLocal(1)
                ImageData.rgbValues(offset + 2) = byteFillColorLocal(2)
 
            End If


            ' mark scanline as processed
            pixelsChecked(pixelIndexOffset) = True
            ' The step is taken before the test. The StartX += 1 after the loop undoes the last
            ' step, so StartX ends on the leftmost accepted pixel.
            StartX -= 1 : pixelIndexOffset -= 1
            If StartX < SearchBoundary.Tx Then Exit While

            ' 4 bytes per pixel.
            offset -= 4

            If StartX > 0 AndAlso Not pixelsChecked(pixelIndexOffset) AndAlso CheckPixel(offset) Then
            Else
                Exit While
            End If
            Result.PixCount += 1

        End While

        StartX += 1
        If StartX < Result.FinalBoundary.Tx Then
            Result.FinalBoundary.Tx = StartX
        End If
        If StartX > Result.FinalBoundary.Bx Then
            Result.FinalBoundary.Bx = StartX
        End If

        Dim EndX As Integer = x

        ' get the byte offset of the start of the scanline
        offset = CoordsToByteIndex(x, y)


        ' calc pixel index of scanline
        pixelIndexOffset = len * y + x


        ' skip through scanline from startX to endX (inclusive)
        While True
            If FillerMode = ActionMode.ForceFill Then
                'update chksum and paint  pixels in scanline....
                ImageData.rgbValues(offset) = byteFillColorLocal(0)
                ImageData.rgbValues(offset + 1) = byteFillColorLocal(1)
                ImageData.rgbValues(offset + 2) = byteFillColorLocal(2)


            End If
            pixelsChecked(pixelIndexOffset) = True
            ' Same overshoot on the right. Example: seed at 10 with matches through 14 exits with
            ' EndX 15, which becomes 14.
            EndX += 1 : pixelIndexOffset += 1
            If EndX > SearchBoundary.Bx Then Exit While
            offset += 4
            If EndX < len AndAlso Not pixelsChecked(pixelIndexOffset) AndAlso CheckPixel(offset) Then
            Else
                Exit While
            End If


            Result.PixCount += 1
        End While
        EndX -= 1
        If y < Result.FinalBoundary.Ty Then
            Result.FinalBoundary.Ty = y
        End If
        If y > Result.FinalBoundary.By Then
            Result.FinalBoundary.By = y
        End If
        If EndX < Result.FinalBoundary.Tx Then
            Result.FinalBoundary.Tx = EndX
        End If
        If EndX > Result.FinalBoundary.Bx Then
            Result.FinalBoundary.Bx = EndX
        End If
        ' The queued run covers StartX to EndX inclusive.
        Dim range As FloodFillRange = New FloodFillRange(StartX, EndX, y)
        ranges.Enqueue(range)

    End Sub


    ''' <summary>
    ''' Black32 and White32 defer to ImageData. Otherwise each of the first three bytes must lie
    ''' within StartColor ± Tolerance, capped at 255. Example: StartColor 100 and Tolerance 20
    ''' accept 80 to 120.
    ''' </summary>
    Protected Function CheckPixel(ByRef px As Integer) As Boolean
        If SegmentColorType = ColorTypes.Black32 Then
            Return ImageData.IsBlack32(px)
        ElseIf SegmentColorType = ColorTypes.White32 Then
            Return ImageData.IsWhite32(px)
        Else
            Return ImageData.rgbValues(px) >= StartColor(0) - Tolerance(0) _
                AndAlso ImageData.rgbValues(px) <= Math.Min(StartColor(0) + Tolerance(0), 255) _
                AndAlso ImageData.rgbValues(px + 1) >= StartColor(1) - Tolerance(1) _
                AndAlso ImageData.rgbValues(px + 1) <= Math.Min(StartColor(1) + Tolerance(1), 255) _
                AndAlso ImageData.rgbValues(px + 2) >= StartColor(2) - Tolerance(2) _
                AndAlso ImageData.rgbValues(px + 2) <= Math.Min(StartColor(2) + Tolerance(2), 255)
        End If
    End Function
 

 
    ' Convert x,y coords into rgbValues index
    Protected Function CoordsToByteIndex(ByRef x_index As Integer, ByRef y_index As Integer) As Integer
        Return (ImageData.imgWidth * y_index + x_index) * 4
    End Function

    ' Convert x,y coords into pixel index
    Protected Function CoordsToPixelIndex(ByVal x As Integer, ByVal y As Integer) As Integer
        Return ImageData.imgWidth * y + x
    End Function
End Class
