''' <summary>
''' Page-level image processing on an ImageArray, worked in place.
''' </summary>
Public Class ImgProcese
    Private ReadOnly _img As ImageArray
    Public CurLineStyle As ImageArray.LineStyle = ImageArray.LineStyle.Solid
    Public Boxlist As New LinkedList(Of Block)
    Public CurrentXlineDot As Integer
    Public CurrentYlineDot As Integer

    Public Sub New(ByVal img As ImageArray)
        _img = img
    End Sub

    Public ReadOnly Property CurImg As ImageArray
        Get
            Return _img
        End Get
    End Property

    Public Sub RotateImage(ByVal radian As Double)
        Throw New NotImplementedException()
    End Sub

    Public Function CorrectImg(ByVal area As Block) As Double
        Throw New NotImplementedException()
    End Function

    Public Function GetStartX(ByVal minDot As Integer, ByVal margin As Integer) As Integer
        Throw New NotImplementedException()
    End Function

    Public Function GetStartY(ByVal minDot As Integer, ByVal margin As Integer) As Integer
        Throw New NotImplementedException()
    End Function

    Public Sub CleanNoise(ByVal maxLength As Integer, ByVal area As Block)
        Throw New NotImplementedException()
    End Sub

    Public Sub CleanNoise(ByVal maxLength As Integer, ByVal area As Block, ByVal filler As QueueLinearFloodFiller, ByVal flag As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public Function CutTo1BitMap(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer) As Bitmap
        Throw New NotImplementedException()
    End Function

    Public Function CutToImg(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer, ByVal path As String, ByVal flag As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function FindBox(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer, Optional ByVal a As Integer = 0, Optional ByVal b As Integer = 0, Optional ByVal style As ImageArray.LineStyle = 0, Optional ByVal flag As Boolean = False) As LinkedList(Of Block)
        Throw New NotImplementedException()
    End Function

    Public Function FindAllBox(ByVal x As Integer, ByVal y As Integer, ByVal style As ImageArray.LineStyle) As LinkedList(Of Block)
        Throw New NotImplementedException()
    End Function

    Public Function FindBoxByFloodfill(ByVal area As Block, ByVal ratio As Double, ByVal filler As QueueLinearFloodFiller, ByVal flag As Boolean) As LinkedList(Of Block)
        Throw New NotImplementedException()
    End Function

    Public Function GetVerticalChange(ByVal bk As Block, ByVal n As Integer) As Integer
        Throw New NotImplementedException()
    End Function

    Public Function GetHorizontalChange(ByVal bk As Block, ByVal n As Integer) As Integer
        Throw New NotImplementedException()
    End Function

    Public Function CountBlackPix(ByVal bk As Block, ByVal flag As Boolean) As Integer
        Throw New NotImplementedException()
    End Function
End Class
