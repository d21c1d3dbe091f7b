''' <summary>
''' A rectangle on a page: Tx,Ty the top-left corner, Bx,By the bottom-right. The values are kept
''' exactly as given; callers use inverted or negative blocks on purpose.
''' </summary>
Public Class Block
    Public Tx As Integer
    Public Ty As Integer
    Public Bx As Integer
    Public By As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer)
        Me.Tx = tx
        Me.Ty = ty
        Me.Bx = bx
        Me.By = by
    End Sub

    Public ReadOnly Property Width As Integer
        Get
            Return Bx - Tx
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            Return By - Ty
        End Get
    End Property

    ''' <summary>Clamps each corner into the rectangle (minX,minY)-(maxX,maxY).</summary>
    Public Sub BoundedTo(ByVal minX As Integer, ByVal minY As Integer, ByVal maxX As Integer, ByVal maxY As Integer)
        Tx = Math.Min(Math.Max(Tx, minX), maxX)
        Bx = Math.Min(Math.Max(Bx, minX), maxX)
        Ty = Math.Min(Math.Max(Ty, minY), maxY)
        By = Math.Min(Math.Max(By, minY), maxY)
    End Sub
End Class
