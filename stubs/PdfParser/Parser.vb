' Replacement for the iTextSharp 5 content parser (iTextSharp.text.pdf.parser), which is not
' served: only the members the program calls, handing on to PdfPig for reading a PDF's images.
Imports System.IO
Imports UglyToad.PdfPig
Imports UglyToad.PdfPig.Content

Namespace iTextSharp.text.pdf.parser

    Public Interface IRenderListener
        Sub RenderImage(ByVal renderInfo As ImageRenderInfo)
    End Interface

    ''' <summary>Walks the images drawn on each page of a PDF file.</summary>
    Public Class PdfReaderContentParser
        Implements IDisposable

        Private ReadOnly doc As PdfDocument

        Public Sub New(ByVal pdfPath As String)
            doc = PdfDocument.Open(pdfPath)
        End Sub

        Public ReadOnly Property NumberOfPages As Integer
            Get
                Return doc.NumberOfPages
            End Get
        End Property

        ''' <summary>Hands each image of page pageNumber (from 1) to listener, in drawing order.</summary>
        Public Sub ProcessContent(ByVal pageNumber As Integer, ByVal listener As IRenderListener)
            For Each img As IPdfImage In doc.GetPage(pageNumber).GetImages()
                listener.RenderImage(New ImageRenderInfo(img))
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            doc.Dispose()
        End Sub
    End Class

    Public Class ImageRenderInfo
        Private ReadOnly img As IPdfImage

        Friend Sub New(ByVal img As IPdfImage)
            Me.img = img
        End Sub

        Public Function GetImage() As PdfImageObject
            Return New PdfImageObject(img)
        End Function
    End Class

    Public Class PdfImageObject
        Private ReadOnly img As IPdfImage

        Friend Sub New(ByVal img As IPdfImage)
            Me.img = img
        End Sub

        ''' <summary>The image decoded, or Nothing where its encoding can't be read.</summary>
        Public Function GetDrawingImage() As System.Drawing.Image
            Dim png As Byte() = Nothing
            Dim bytes As Byte()
            If img.TryGetPng(png) Then
                bytes = png
            Else
                bytes = img.RawBytes.ToArray()
            End If
            Try
                Return New System.Drawing.Bitmap(New MemoryStream(bytes))
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
