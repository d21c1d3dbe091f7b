' DataStripe holds the working state for one scanned sheet, including a fixed array of DataCell
' fields, timing, the origin found, offsets, image data and the paper configuration that supplies
' the page's template. DataCell carries one field's title, value, kind and blank or duplicate
' flags.
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Net.Sockets

Public Class DataStripe
    Public RowIndexInDataGrid As Integer = -1
    Public Delegate Sub ActionDoneDelegate(ByVal par As Integer)
    Public CellLength As Integer = 0
    Public Cell() As DataCell
    Public RowID As Integer
    Public IsAnswerRow As Boolean
    Public IsNewRow As Boolean = True
    Public _OriginFound As Point
    Public Delta As Point
    Public RoateAngle As Double
    Public HasPaused As Boolean = False
    Public BelongsToPage As Integer = 1
    Public NeedCovertToBlack As Boolean
    Public SaveAsColor As Boolean
    Public ShiftPercent As Double
    Public BarcodeBrightness As Integer
    Public TimeStart As DateTime
    Public TimeEnd As DateTime
    Private _TimeUsed As TimeSpan
    ''' <summary>
    ''' Computed on each read as TimeEnd minus TimeStart, so it is negative while TimeEnd is still
    ''' at its default and TimeStart has been set.
    ''' </summary>
    Public ReadOnly Property TimeUsed As TimeSpan
        Get
            Return TimeEnd.Subtract(TimeStart)
        End Get
    End Property
    Public ReadOnly Property OriginFound As Point
        Get
            Return _OriginFound
        End Get
    End Property
    Private _myTemplate As TemplateConfig

    ''' <summary>
    ''' BelongsToPage is 1-based, so page 1 reads Template(0); Paper must be assigned before this
    ''' property is read.
    ''' </summary>
    Public ReadOnly Property MyTemplate As TemplateConfig
        Get
            Return Paper.Template(BelongsToPage - 1)
        End Get
    End Property
    Public Paper As PaperConfig
    Public ImgData As Bitmap
    Public ImgPath As String = ""
    Public Savefile As Boolean
    Public AddAngle As Double
    Public ShareRamPosID As Integer
    Public AfterCaptureing As ActionDoneDelegate
    ''' <summary>
    ''' Cell gets exactly Len slots, each holding a new DataCell, so no slot is Nothing; Len of 0
    ''' yields an empty array.
    ''' </summary>
    Public Sub New(ByVal Len As Integer)
        CellLength = Len
        Cell = New DataCell(Len - 1) {}
        Dim i As Integer
        For i = 0 To Len - 1
            Cell(i) = New DataCell
        Next

    End Sub

End Class
Public Class DataCell
    Public ID As Integer
    Public Title As String
    Public Data As Object
    Public Enum DataType
        choice = 1
        multi = 2
        combine = 3
        image = 4
        barcode = 5
        ocr = 6
    End Enum
    Public Type As DataType
    Public Tag As String
    Public DefaultValues As String = ""
    Public IsBlank As Boolean = False
    Public IsDuplicate As Boolean = False
End Class
