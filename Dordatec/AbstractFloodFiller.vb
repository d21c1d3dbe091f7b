''' <summary>
''' Holds the shared settings and state for a flood fill over an ImageArray: per-channel tolerance,
''' fill colour cached as bytes, diagonal flag, search-or-fill mode and a flat visited-pixel map.
''' FloodFill does nothing here and is meant to be overridden by a subclass. ImageData must be
''' assigned before any pixel-check call, because the cached width drives the index math. Dispose
''' drops the arrays so they can be collected.
''' </summary>
Public Class AbstractFloodFiller

    Implements IDisposable


    Protected m_tolerance() As Byte = {15, 15, 15}
    Protected m_fillColor As Color = (Color.Black)
    Protected m_fillDiagonally As Boolean = False

    Protected m_slow As Boolean = False

    Protected m_bitmap As ImageArray

    Protected bitmapWidth As Integer = 0
    Protected bitmapHeight As Integer = 0


    Public pixelsChecked_Global() As Boolean

    Protected pixelsChecked() As Boolean
    Protected byteFillColor() As Byte
    Public StartColor() As Byte

    Public SearchBoundary As Block


    Public Result As FloodFillResult

    Public FillerMode As ActionMode = ActionMode.ForceFill '0: search or 1: filling
    Public SegmentColorType As ColorTypes = ColorTypes.Customize


    Public Sub New()
        ' Passes the default colour through the FillColor setter so byteFillColor is filled from
        ' the start, not left Nothing.
        FillColor = m_fillColor
    End Sub


    Public Enum ActionMode
        Search = 0
        ForceFill = 1
    End Enum

    Public Enum ColorTypes
        Black32 = 0
        White32 = 1
        Customize = 2
    End Enum

    Public Property FillColor() As Color
        Set(ByVal val As Color)
            Me.m_fillColor = val
            ' Bytes are stored in B, G, R order; for example, Color.Red gives {0, 0, 255}.
            Me.byteFillColor = New Byte() {m_fillColor.B, m_fillColor.G, m_fillColor.R}
        End Set
        Get
            Return Me.m_fillColor
        End Get
    End Property

    Public Property FillDiagonally() As Boolean
        Set(ByVal val As Boolean)
            Me.m_fillDiagonally = val
        End Set
        Get
            Return Me.m_fillDiagonally
        End Get
    End Property


    Public Property Tolerance() As Byte()
        Set(ByVal val As Byte())
            ' The array is kept by reference, so later edits to the caller's array change this
            ' filler's tolerance.
            m_tolerance = val
        End Set
        Get
            Return m_tolerance
        End Get
    End Property

    Public Property ImageData() As ImageArray
        Set(ByVal val As ImageArray)
            ' Width and height are cached so pixel indexing does not go through m_bitmap each
            ' time.
            bitmapWidth = val.imgWidth
            bitmapHeight = val.imgHeight
            m_bitmap = val
        End Set
        Get
            Return m_bitmap
        End Get
    End Property

    Public Overridable Sub FloodFill(ByVal pt As Point, ByVal fillmode As ActionMode)

    End Sub

    Public Function IsPixelChecked(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' The index is bitmapWidth*(y-1)+x, so y is treated as 1-based: with width 100, (5,1) maps
        ' to 5 and (5,2) to 105. pixelsChecked_Global is not allocated in this class and must be
        ' sized before use.
        Return pixelsChecked_Global(bitmapWidth * (y - 1) + x)
    End Function

    Public Sub SetPixelChecked(ByVal x As Integer, ByVal y As Integer, ByVal val As Boolean)
        pixelsChecked_Global(bitmapWidth * (y - 1) + x) = val
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
            ' The arrays are released whether or not disposing is True, and disposedValue stops a
            ' second call from repeating the work.
            Me.pixelsChecked_Global = Nothing
            Me.byteFillColor = Nothing
            Me.pixelsChecked = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
