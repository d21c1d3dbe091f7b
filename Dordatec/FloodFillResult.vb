''' <summary>
''' Collects a flood fill's outcome: search and final bounding blocks plus the filled pixel count.
''' Length is FinalBoundary's corner-to-corner diagonal rounded to Integer; Percentage is PixCount
''' over Width×Height, e.g. 50 pixels in 10×10 gives 50, or -1 for zero area.
''' </summary>
Public Class FloodFillResult
    Public SearchBoundary As Block = New Block()
    Public FinalBoundary As Block = New Block()
    Public PixCount As Integer = 0
    

    Public ReadOnly Property Length() As Integer
        Get
            Return Math.Sqrt((FinalBoundary.Bx - FinalBoundary.Tx) * (FinalBoundary.Bx - FinalBoundary.Tx) + (FinalBoundary.By - FinalBoundary.Ty) * (FinalBoundary.By - FinalBoundary.Ty))
        End Get
    End Property
    Public ReadOnly Property Percentage() As Integer
        Get
            If FinalBoundary.Width * FinalBoundary.Height = 0 Then
                Return -1
            Else
                Return CInt((PixCount * 100) / (FinalBoundary.Width * FinalBoundary.Height))
            End If

        End Get
    End Property
End Class
