' Holds one paper's settings: TemplateConfig entries, processing flags, thresholds and display
' strings. IndexingConfigs is one string whose "|*|"-separated parts go to the templates in order;
' setting it and calling InitTemplate both reapply it, so either may come first. Setting QueCount
' replaces StructureRow with a new DataStripe of that size.
Imports System.Xml
Public Class PaperConfig
    Public TotalTempate As Integer = 0
    Public Template() As TemplateConfig
    Public DataHasChanged As Boolean
    Public DataLoaded As Boolean
    Public PaperID As Integer = 0
    Public PaperPath As String
    Public PaperTitle As String
    Public DatabaseIsReady As Boolean
    Public AutoRotate As Boolean
    Public AutoCorrect As Boolean
    Public AutoTrace As Boolean
    Public CheckVariety As Boolean
    Public SubtractSample As Boolean
    Public AutoZoom As Boolean
    Public MoveSmoothly As Boolean
    Public Sub InitTemplate(ByVal Count As Integer)
        TotalTempate = Count
        ' Preserve keeps existing templates, so only new slots are created and given the current
        ' PaperPath; a Count of 0 leaves an empty array.
        ReDim Preserve Template(Count - 1)
        For i As Integer = 0 To Count - 1
            If Template(i) Is Nothing Then
                Template(i) = New TemplateConfig
                Template(i).PaperPath = PaperPath
            End If

        Next
        InitIndexingConfig()
    End Sub
    Private _QueCount As Integer
    Public Property QueCount() As Integer
        Get
            Return _QueCount
        End Get
        Set(ByVal value As Integer)
            _QueCount = value
            StructureRow = New DataStripe(value)
        End Set
    End Property

    Public CriticalValue As New CriticalValueSet
    Public CurLineStyle As ImageArray.LineStyle = ImageArray.LineStyle.Solid

    Public BWCriticalValue As Integer

    Public BlankString As String = "Blank"

    Public DupString As String = "Duplicate"

    Public StructureRow As DataStripe


    Public ScoreCounted As Boolean = False
 
    Private _IndexingConfigs As String = ""
    Public Property IndexingConfigs() As String
        Get
            Return _IndexingConfigs
        End Get
        Set(ByVal Value As String)
            _IndexingConfigs = Value
            InitIndexingConfig()
        End Set
    End Property
    Public Sub InitIndexingConfig()

        ' Segment i goes to template i: with "a|*|b" and three templates, templates 0 and 1 get a
        ' and b while template 2 keeps its value; extra segments are ignored.
        Dim spl() As String = Split(_IndexingConfigs, "|*|")
        For i As Integer = 0 To TotalTempate - 1
            If i < spl.Length Then
                Template(i).IndexingConfig = spl(i)
            End If
        Next
    End Sub
    Public Function GetConfigByQueTitle(ByVal title As String) As XmlNode
        ' Templates are searched in array order, so the first one mapping the title wins; Nothing
        ' means none maps it.
        For Each tem As TemplateConfig In Template
            If (tem.QueXMLMapping.ContainsKey(title)) Then Return tem.QueXMLMapping(title)
        Next
        Return Nothing
    End Function
End Class
 
