Imports System.Xml

''' <summary>
''' Settings for one template of a paper: its position data, its layout XML, and the sample images
''' of each question.
''' </summary>
Public Class TemplateConfig


    Private _IsStandardDirection As Boolean

    Public Property IsStandardDirection() As Boolean
        Get
            Return _IsStandardDirection
        End Get
        Set(ByVal value As Boolean)
            _IsStandardDirection = value
        End Set
    End Property


    Private _DefaultRotation As Integer

    Public Property DefaultRotation() As Integer
        Get
            Return _DefaultRotation
        End Get
        Set(ByVal value As Integer)
            _DefaultRotation = value
        End Set
    End Property
    Private _TotalQue As Integer
    Public Property TotalQue() As Integer
        Get
            Return _TotalQue
        End Get
        Set(ByVal value As Integer)
            _TotalQue = value
            ' Setting TotalQue reallocates SampleImages to exactly value slots, all Nothing,
            ' without Preserve, so images already stored are dropped. Example: TotalQue 5 gives
            ' indexes 0 to 4, and TotalQue 0 gives an empty array.
            ReDim Me.SampleImages(value - 1)
        End Set
    End Property

    Private _Origin As Point
    Public Property Origin() As Point
        Get
            Return _Origin
        End Get
        Set(ByVal value As Point)
            _Origin = value
        End Set
    End Property
    Private _StartLineMinDot As Point
    Public Property StartLineMinDot() As Point
        Get
            Return _StartLineMinDot
        End Get
        Set(ByVal value As Point)
            _StartLineMinDot = value
        End Set
    End Property

    Private _StartLine As Point
    Public Property StartLine() As Point
        Get
            Return _StartLine
        End Get
        Set(ByVal value As Point)
            _StartLine = value
        End Set
    End Property
    Private _RotationArea As Block
    Public Property RotationArea() As Block
        Get
            Return _RotationArea
        End Get
        Set(ByVal value As Block)
            _RotationArea = value
        End Set
    End Property
    Private _IndexingConfig As String
    Public Property IndexingConfig() As String
        Get
            Return _IndexingConfig
        End Get
        Set(ByVal value As String)
            _IndexingConfig = value
        End Set
    End Property

    Private _paperpath As String

    Public Property PaperPath() As String
        Get
            Return _paperpath
        End Get
        Set(ByVal value As String)
            _paperpath = value
        End Set
    End Property

    ''' <summary>
    ''' One entry per question, indexed from 0. It is sized only by the TotalQue setter, so it stays
    ''' Nothing until TotalQue is set.
    ''' </summary>
    Public SampleImages() As QueSampleImage
    Private _xml As XmlDocument
    Public Property XML() As XmlDocument
        Get
            Return _xml
        End Get
        Set(ByVal value As XmlDocument)
            _xml = value
            ' Setting XML also overwrites Origin from the pointer's x and y nodes under itemlist.
            ' Set Origin after XML if a different value is wanted. If either node is missing or
            ' its text is not an integer, this line throws after _xml has already been replaced,
            ' and Origin keeps its old value.
            Me.Origin = New Point(CInt(XML.SelectSingleNode("//itemlist/pointer/x").InnerText), CInt(XML.SelectSingleNode("//itemlist/pointer/y").InnerText))
        End Set
    End Property

    ''' <summary>
    ''' The dictionary is created with the object and starts empty. Nothing in this class fills or
    ''' reads it.
    ''' </summary>
    Public QueXMLMapping As New Dictionary(Of String, XmlNode)

    ''' <summary>
    ''' Sample images of one question, with one ImageArray per answer option.
    ''' </summary>
    Public Class QueSampleImage
 
        ''' <summary>
        ''' The constructor only stores the question index and folder and sizes the slots. No file
        ''' is read until Load runs, and totalOption 0 gives an empty Image array.
        ''' </summary>
        Sub New(ByVal Qindex As Integer, ByVal totalOption As Integer, ByVal path As String)
            QueIndex = Qindex
            paperpath = path
            ' totalOption slots, all Nothing until Load fills them.
            ReDim Image(totalOption - 1)

        End Sub
 
        Public Image() As ImageArray
        Private QueIndex As Integer
        Private paperpath As String
        Public Loaded As Boolean = False
        ''' <summary>
        ''' Reads &lt;paperpath&gt;/image/samples/&lt;QueIndex&gt;_&lt;option&gt;.bmp for each
        ''' option. Example: question 3, option 1 reads "3_1.bmp". A missing file leaves its slot
        ''' untouched and makes the result False. Loaded becomes True even then, so it means
        ''' "attempted", not "complete".
        ''' </summary>
        Public Function Load() As Boolean
            Dim fullloaded As Boolean = True
            ' The option count comes from the constructor's Image array, so an empty array reads
            ' no files and returns True.
            For j As Integer = 0 To Image.Length - 1
                If (IO.File.Exists(paperpath & "/image/samples/" & QueIndex & "_" & j & ".bmp")) Then
                    Image(j) = New ImageArray(paperpath & "/image/samples/" & QueIndex & "_" & j & ".bmp", True)
                Else
                    ' A missing file does not stop the loop. Later options are still read, and a
                    ' slot filled by an earlier Load call keeps that image.
                    fullloaded = False
                End If
            Next
            Loaded = True
            Return fullloaded
        End Function

    End Class
End Class
