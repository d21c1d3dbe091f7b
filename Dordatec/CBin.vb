Public Class Shiftinfo
    Dim TotalLeft As Integer = 0
    Dim TotalTop As Integer = 0
    Dim TotalSample As Integer = 0
    Public LeftShift As Integer = 0
    Public TopShift As Integer = 0
    Public Sub AppendInfo(ByVal Sample As Block, ByVal Cur As Block)
        ' Start offset plus half the change in span. Example: Cur.Tx=12, Cur.Bx=36, Sample.Tx=10,
        ' Sample.Bx=30 gives 2 + CInt(4/2) = 4. "/" is floating division, so CInt rounds halves to
        ' even: 5/2 gives 2, 7/2 gives 4.
        Dim dx As Integer = Cur.Tx - Sample.Tx + CInt(((Cur.Bx - Cur.Tx) - (Sample.Bx - Sample.Tx)) / 2)
        Dim dy As Integer = Cur.Ty - Sample.Ty + CInt(((Cur.By - Cur.Ty) - (Sample.By - Sample.Ty)) / 2)
        TotalLeft += dx
        TotalTop += dy
        ' Totals are never reset, so the shift averages every block appended to this instance.
        TotalSample += 1
        ' The mean is recomputed on each call. The Double quotient rounds half to even when stored
        ' into an Integer.
        LeftShift = (TotalLeft / TotalSample)
        TopShift = (TotalTop / TotalSample)
    End Sub
End Class
Public Class BitmapToFile
    Public img As New Bitmap(1, 1)
    Public Path As String

    Public Sub save()
        Try
            ' Always written as JPEG, whatever extension Path has.
            img.Save(Path, System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function GetEncoder(format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        Dim Decoders As System.Drawing.Imaging.ImageCodecInfo()

        Decoders = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()

        Dim j As Integer
        For j = 0 To Decoders.Length - 1
            Dim Decoder As System.Drawing.Imaging.ImageCodecInfo

            Decoder = Decoders(j)

            If Decoder.FormatID = format.Guid Then
                Return Decoder
            End If
        Next
        Return Nothing
    End Function 'GetEncoder

    ''' <summary>
    ''' Returns a new bitmap. The original is only read and stays owned by the caller.
    ''' </summary>
    Public Shared Function ConvertToBitonal(original As Bitmap) As Bitmap

        Dim source As Bitmap = Nothing

        ' If original bitmap is not already in 32 BPP, ARGB format, then convert
        If (original.PixelFormat <> Drawing.Imaging.PixelFormat.Format32bppArgb) Then
            source = New Bitmap(original.Width, original.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
            ' Matching the resolution keeps DrawImageUnscaled pixel for pixel. With a different
            ' DPI the drawn image would be scaled.
            source.SetResolution(original.HorizontalResolution, original.VerticalResolution)
            Dim g As Graphics = Graphics.FromImage(source)
            Try
                g.DrawImageUnscaled(original, 0, 0)
            Finally
                If (Not g Is Nothing) Then
                    g.Dispose()
                End If
            End Try
        Else
            ' No copy is made here, so the caller's bitmap itself is locked during the read.
            source = original
        End If

        ' Copy image data to binary array
        Dim sourceData As Drawing.Imaging.BitmapData = source.LockBits(New Rectangle(0, 0, source.Width, source.Height),
                           Drawing.Imaging.ImageLockMode.ReadOnly, Drawing.Imaging.PixelFormat.Format32bppArgb)
        ' Stride can include row padding, so rows are addressed by y * Stride and not by width *
        ' 4.
        Dim sourceBuffer As Integer = sourceData.Stride * sourceData.Height
        Dim pixelBuffer As Byte() = New Byte(sourceBuffer - 1) {} ' allocate pixel buffer
        Runtime.InteropServices.Marshal.Copy(sourceData.Scan0, pixelBuffer, 0, sourceBuffer) ' Copy from bitmap to pixel buffer
        source.UnlockBits(sourceData) ' Release bitmap data; work is done in the buffer now

        ' Create destination bitmap
        Dim destination As Drawing.Bitmap = New Drawing.Bitmap(source.Width, source.Height, Drawing.Imaging.PixelFormat.Format1bppIndexed)

        ' Lock bitmap data (for writing)
        Dim destinationData As Drawing.Imaging.BitmapData = destination.LockBits(New Rectangle(0, 0, destination.Width, destination.Height),
            Drawing.Imaging.ImageLockMode.WriteOnly, Drawing.Imaging.PixelFormat.Format1bppIndexed)
        Dim destinationBuffer As Integer = destinationData.Stride * destinationData.Height
        Dim bitonalBuffer As Byte() = New Byte(destinationBuffer - 1) {} ' Allocate bit buffer (need only 1 BPP)

        ' Loop through every pixel and calculate luma from RGB
        Dim sourceIndex As Integer = 0
        Dim destinationIndex As Integer = 0
        Dim pixelTotal As Integer = 0
        Dim gray As Byte = 0
        ' The mask walks down from the high bit, so the first pixel of each group of eight lands
        ' in bit 7.
        Dim lumaBits As Integer = 128
        Dim height As Integer = source.Height
        Dim width As Integer = source.Width
        ' A sum of three bytes ranges from 0 to 765. Only sums above 500 set a bit.
        Dim lumaRed As Integer = 500
        For y As Integer = 0 To height - 1
            sourceIndex = y * sourceData.Stride
            destinationIndex = y * destinationData.Stride
            gray = 0
            'Reset sums on each line, since we feel that imperfect conversion is likely to be localized
            lumaBits = 128
            For x As Integer = 0 To width - 1
                ' Accumulate gray sum 
                pixelTotal = CInt(pixelBuffer(sourceIndex)) + pixelBuffer(sourceIndex + 1) + pixelBuffer(sourceIndex + 2)

                ' Output white pixel
                If (pixelTotal > lumaRed) Then
                    gray = gray Or lumaBits
                End If

                ' If eight bits have been accumulated, output to 1bpp buffer
                If lumaBits = 1 Then
                    bitonalBuffer(destinationIndex) = gray
                    destinationIndex += 1
                    gray = 0
                    lumaBits = 128
                Else
                    lumaBits >>= 1
                End If

                ' Loop counter
                sourceIndex += 4

            Next

            ' If width of image is not a multiple of eight, then there are just a few bits left in the buffer
            If lumaBits <> 128 Then
                bitonalBuffer(destinationIndex) = gray
            End If
        Next

        ' Copy binary data to destination bitmap
        System.Runtime.InteropServices.Marshal.Copy(bitonalBuffer, 0, destinationData.Scan0, destinationBuffer)

        ' Unlock destination bits and return
        destination.UnlockBits(destinationData)
        ' Only the temporary 32 bpp copy is disposed.
        If (source IsNot original) Then
            source.Dispose()
        End If

        Return destination
    End Function

End Class
