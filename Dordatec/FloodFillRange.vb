''' <summary>
''' A horizontal pixel run on row Y, StartX through EndX inclusive, queued by the flood filler.
''' </summary>
Public Structure FloodFillRange
    Public StartX, EndX, Y As Integer

    Public Sub New(ByVal startX__1 As Integer, ByVal endX__2 As Integer, ByVal y__3 As Integer)
        StartX = startX__1
        EndX = endX__2
        Y = y__3
    End Sub
End Structure
