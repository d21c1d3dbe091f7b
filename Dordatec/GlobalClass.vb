Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Imports PDF = iTextSharp.text
Imports PDFIO = iTextSharp.text.pdf
Imports System.Drawing
Imports iTextSharp.text.pdf.parser
Imports System.Drawing.Imaging
Imports System.Security

Public Class ExcelHelper
    ''' <summary>
    ''' 数据集转换为Excel流
    ''' </summary>
    ''' <param name="ds">数据集</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DataTableToExcelFile(ByVal ds As DataSet) As MemoryStream
        Dim book As HSSFWorkbook = New HSSFWorkbook()
        Dim sheetbs As Integer = 0
        'dt（原每张表）、sheet（NPOI每张表）、cell（NPOI每个单元格）
        'i（每列）、j（每行）
        For Each dt As DataTable In ds.Tables
            ' sheetbs counts every table, named or not, so a nameless third table becomes
            ' "Sheet3".
            sheetbs += 1
            Dim sheet As ISheet
            If dt.TableName <> String.Empty Then
                sheet = book.CreateSheet(dt.TableName)
            Else
                sheet = book.CreateSheet("Sheet" & sheetbs)
            End If
            sheet.CreateRow(0)
            For i As Integer = 0 To dt.Columns.Count - 1
                sheet.GetRow(0).CreateCell(i).SetCellValue(dt.Columns(i).ColumnName)
            Next
            For j As Integer = 0 To dt.Rows.Count - 1
                sheet.CreateRow(j + 1)
                For k As Integer = 0 To dt.Columns.Count - 1
                    ' Every value is stored as text through ToString, so numbers and dates lose
                    ' their cell type and DBNull becomes an empty string.
                    sheet.GetRow(j + 1).CreateCell(k).SetCellValue(dt.Rows(j)(k).ToString())
                Next
            Next
        Next
        Dim file As MemoryStream = New MemoryStream()
        book.Write(file)
        Return file
    End Function
End Class

Class PDF_ImgExtraction
    Implements IRenderListener
    ''' <summary>
    ''' ExtractImage sets these before parsing, and the RenderImage callback reads them to name and
    ''' collect files.
    ''' </summary>
    Private imgPath As String
    Private Results As List(Of String)
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Saves each image of the PDF larger than 50x50, page by page, as PNG in the temp folder
    ''' (named like TIF_ImgExtraction's frames) and returns their paths in page order.
    ''' </summary>
    Public Function ExtractImage(ByVal pdfFile As String) As List(Of String)
        imgPath = pdfFile
        Results = New List(Of String)
        Using parser As New PdfReaderContentParser(pdfFile)
            For i As Integer = 1 To parser.NumberOfPages
                ' Pages are 1-based, and the parser calls RenderImage on this listener for each
                ' image it meets on the page.
                parser.ProcessContent(i, Me)
            Next
        End Using
        Return Results
    End Function

    Private Sub RenderImage(ByVal renderInfo As ImageRenderInfo) Implements IRenderListener.RenderImage
        ' The number comes from Results.Count + 1, so only saved images use a number; for "a.pdf",
        ' the second image that is kept is "a.pdf.P2" even if smaller ones came before it.
        Dim imageName As String = System.IO.Path.GetTempPath() & "/" & New System.IO.FileInfo(imgPath).Name & ".P" & (Results.Count + 1)
        If RenderImage(renderInfo, imageName) Then Results.Add(imageName)
    End Sub

    Private Function RenderImage(renderInfo As ImageRenderInfo, filepath As String) As Boolean

        Dim result As Boolean = False
        Dim imgfromPdf As PDFIO.parser.PdfImageObject

        imgfromPdf = renderInfo.GetImage()
        Using pDimg As System.Drawing.Image = imgfromPdf.GetDrawingImage()

            If pDimg Is Nothing = False Then
                ' Both sides must exceed 50 pixels, so a 50x400 image is skipped and returns
                ' False.
                If pDimg.Width > 50 And pDimg.Height > 50 Then
                    Using img_i As New MemoryStream
                        pDimg.Save(img_i, ImageFormat.Png)
                        Using bitmapd As New Bitmap(pDimg)

                            bitmapd.Save(filepath)
                        End Using
                        result = True
                    End Using
                End If
            End If
        End Using

        Return result
    End Function
End Class

Public Class TIF_ImgExtraction
    ''' <summary>
    ''' 获取TIFF的所有帧
    ''' </summary>
    ''' <param name="tifFile">文件路径</param>
    ''' <returns>返回所有帧的集合</returns>
    Public Function ExtractImage(ByVal tifFile As String) As List(Of String)
        Dim Results As New List(Of String)
        Dim bmp As System.Drawing.Image
        ' GDI+ needs the source stream open while the Image is used, so every frame is saved
        ' inside this Using block.
        Using tif_file As System.IO.FileStream = System.IO.File.OpenRead(tifFile)
            bmp = System.Drawing.Image.FromStream(tif_file)
            ' [获取]Tiff文件帧数 
            Dim frameNum As Integer = bmp.GetFrameCount(System.Drawing.Imaging.FrameDimension.Page)
            ' A single-frame TIFF is not converted; the caller gets the original path in its
            ' original format.
            If frameNum > 1 Then
                ' [循环]遍历每个Tiff帧
                For i As Integer = 0 To frameNum - 1
                    bmp.SelectActiveFrame(System.Drawing.Imaging.FrameDimension.Page, i)
                    Dim imageName As String = System.IO.Path.GetTempPath() & "/" & New System.IO.FileInfo(tifFile).Name & ".P" & (i + 1)
                    ' [判断]帧是否存在
                    If System.IO.File.Exists(imageName) Then
                        System.IO.File.Delete(imageName)
                    End If
                    ' [保存]图片 
                    bmp.Save(imageName, System.Drawing.Imaging.ImageFormat.Png)
                    Results.Add(imageName)
                Next
            Else
                Results.Add(tifFile)
            End If
            bmp.Dispose()
            tif_file.Close()
        End Using
        Return Results
    End Function
End Class

''' <summary>
''' Votes lines through edge pixels into an accumulator over 100 angles from -5.0 to 4.9 degrees and
''' turns the strongest cells into a skew estimate.
''' </summary>
Public Class HoughTransform
#Region "私有成员"
    Private Img As ImageArray
    Private cAlphaStart As Single = -5 '起始值 
    Private cAlphaStep As Single = 0.1 '变换步长 
    Private cSteps As Integer = 100 '变换计算步数 
    Private cSinA() As Single '正弦数组 
    Private cCosA() As Single '余弦数组 
    Private cDMin As Single '最小 d 值 
    Private cDStep As Single = 1 'd 步长 
    Private cDCount As Integer 'd 取值范围内单元的个数 
    Private cHMatrix() As Integer '变换矩阵 
    ''' <summary>
    ''' Region corners in the order left x, top y, right x, bottom y; Calc overwrites them unless
    ''' IsPartition is True.
    ''' </summary>
    Private Root() As Integer = New Integer(3) {0, 0, 0, 0}
    Private IsPartition As Boolean = False
    ''' <summary>
    ''' When False, Calc reads pixels with the x and y arguments swapped, so the region loops run
    ''' over the transposed image.
    ''' </summary>
    Private IsStandard As Boolean = True
    Private PreRotate As Integer = 0
    Private imgwidth As Integer
    Private imgheight As Integer
#End Region

    '公有属性
#Region "公有属性"

    Public Sub New(ByRef imgarr As ImageArray, imgw As Integer, imgh As Integer)
        Img = imgarr
        imgwidth = imgw
        imgheight = imgh
    End Sub
    Public Property ImageWidth() As Integer
        Get
            Return imgwidth
        End Get

        Set(ByVal value As Integer)
            imgwidth = value
        End Set
    End Property
    Public Property ImageHeight() As Integer
        Get
            Return imgheight
        End Get

        Set(ByVal value As Integer)
            imgheight = value
        End Set
    End Property


    '取旋转角度
    Public Function GetSkewAngle(ByVal IsPart As Boolean) As Single
        Dim i As Integer
        Dim Tops As HougLine()
        Dim Avrage As Single
        Dim No As Integer
        IsPartition = IsPart
        Calc()
        ' The angles of the 20 cells with the most votes are averaged without weighting by their
        ' counts.
        Tops = Me.GetTop(20)
        For i = 0 To 19
            Avrage += Tops(i).Alpha
            No += 1

        Next
        ' An average of exactly -5 happens when every entry kept Index 0 (angle index 0), for
        ' example when no cell got a vote; this is reported as no skew.
        If Avrage / No = -5 Then
            Return 0
        Else
            Return Avrage / No
        End If

    End Function

    '设置经检测旋转对水平直线的位置参数 正值为顺时针转度数 负值为逆时针旋转度数，依据为文本行与直线的夹角
    Public Function SetDirection(ByVal rt As Integer, ByVal std As Boolean) As Boolean
        IsStandard = std
        PreRotate = rt
    End Function
    '设置所检测区域的坐标 - 当IsPartition为真时必须用该函数设置检测区域坐标
    Public Function SetRoot(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer) As Boolean
        Root(0) = tx
        Root(1) = ty
        Root(2) = bx
        Root(3) = by
    End Function

#End Region
    '直线数结构
    Private Function GetTop(ByVal Count As Integer) As HougLine()
        Dim di As Integer
        Dim ai As Integer
        Dim Tops() As HougLine
        Dim I As Integer
        Dim j As Integer
        Dim t As HougLine

        ReDim Tops(Count)
        For I = 0 To Count - 1
            Tops(I) = New HougLine
        Next

        For I = 0 To cHMatrix.Length - 1
            ' Keeps Tops sorted in descending order: a cell beating the weakest entry replaces it
            ' and bubbles up. Ties never displace an entry, and cells with zero votes never enter.
            If cHMatrix(I) > Tops(Count - 1).Count Then
                Tops(Count - 1).Count = cHMatrix(I)
                Tops(Count - 1).Index = I
                For j = Count - 1 To 1 Step -1
                    If Tops(j).Count > Tops(j - 1).Count Then
                        t = Tops(j)
                        Tops(j) = Tops(j - 1)
                        Tops(j - 1) = t
                    Else
                        Exit For
                    End If
                Next
            End If
        Next

        For I = 0 To Count - 1
            ' Index is di * cSteps + ai; for example, 12345 gives di = 123 and ai = 45, so Alpha =
            ' -5 + 4.5 = -0.5 and d = 123 + cDMin.
            di = Tops(I).Index \ cSteps
            ai = Tops(I).Index - di * cSteps
            Tops(I).Alpha = GetAlpha(ai)
            Tops(I).d = di + cDMin
        Next
        Return Tops
    End Function
    '检测计算
    Private Sub Calc()
        Dim x As Integer, y As Integer
        If IsPartition = False Then
            ' The default region is the middle half of the width and the second eighth to third
            ' eighth of the height; for 800x1600 it is (200,200)-(600,600).
            Root(0) = imgwidth / 4
            Root(1) = 1 * imgheight / 8
            Root(2) = 3 * imgwidth / 4
            Root(3) = 3 * imgheight / 8
        End If
        Init()
        If IsStandard Then
            For y = Root(1) To Root(3)
                For x = Root(0) To Root(2)
                    If Img.IsBlack32(x, y) Then
                        ' Only black pixels whose next two pixels below are not black vote, which
                        ' keeps the lower edges of strokes.
                        If Not (Img.IsBlack32(x, y + 1) Or Img.IsBlack32(x, y + 2)) Then
                            Calc(x, y)
                        End If
                    Else
                    End If
                Next
            Next
        Else
            For y = Root(1) To Root(3)
                For x = Root(0) To Root(2)
                    If Img.IsBlack32(y, x) Then
                        If Not (Img.IsBlack32(y + 1, x) Or Img.IsBlack32(y + 2, x)) Then
                            Calc(y, x)
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    Public Function RotatePoint(Pt As System.Drawing.Point, Center As System.Drawing.Point, rad As Double) As System.Drawing.Point
        ' Example: a point 10 px right of Center with rad = π/2 becomes Center + (0, -10); CInt
        ' rounds each coordinate.
        Pt.X = Pt.X - Center.X
        Pt.Y = Pt.Y - Center.Y
        Dim tempPt As System.Drawing.Point

        '公式: 
        '旋转后新的坐标x = 圆心坐标x + (源坐标x * Cos(角度) + 源坐标y * Sin(角度))
        '旋转后新的坐标y = 圆心坐标y + (源坐标y * Cos(角度) - 源坐标x * Sin(角度))
        tempPt.X = Center.X + CInt((Pt.X * Math.Cos(rad) + Pt.Y * Math.Sin(rad)))
        tempPt.Y = Center.Y + CInt((-Pt.X * Math.Sin(rad) + Pt.Y * Math.Cos(rad)))

        Return tempPt
    End Function

    '变换计算
    Private Sub Calc(ByVal x As Integer, ByVal y As Integer)
        Dim Alpha As Integer
        Dim d As Double
        Dim di As Integer
        Dim ai As Integer
        For Alpha = 0 To cSteps - 1
            ' Example at angle index 50 (0°): x = 300 and y = 400 give d = 400. With an 800-wide
            ' image, di = 400 + 800 = 1200 and ai = 120050.
            d = y * cCosA(Alpha) - x * cSinA(Alpha)
            di = CalcDIndex(d)
            ai = di * cSteps + Alpha
            Try
                ' Votes whose index falls outside cHMatrix throw, and the catch drops them
                ' silently.
                cHMatrix(ai) += 1
            Catch ex As Exception
            End Try

        Next
    End Sub
    '计算 d 矩阵索引
    Private Function CalcDIndex(ByVal d As Double) As Single
        ' Convert.ToInt32 rounds half to even, so d - cDMin = 2.5 maps to cell 2.
        Return Convert.ToInt32((d - cDMin))
    End Function
    '初始化
    Private Sub Init()
        Dim Alpha As Integer
        Dim Arc As Single
        Dim i As Integer

        ReDim cSinA(cSteps - 1)
        ReDim cCosA(cSteps - 1)

        For i = 0 To cSteps - 1
            Arc = GetAlpha(i) * Math.PI / 180
            cSinA(i) = Math.Sin(Arc)
            cCosA(i) = Math.Cos(Arc)
        Next

        cDMin = -imgwidth
        ' For 800x1600 with cDStep 1, cDCount is 4800 and cHMatrix has 480001 cells.
        cDCount = CInt(2 * (imgwidth + imgheight) / cDStep)
        ReDim cHMatrix(cDCount * cSteps)

    End Sub
    Public Function GetAlpha(ByVal Index As Integer) As Single
        ' Index 0 gives -5.0°, 50 gives 0° and 99 gives 4.9°.
        Return cAlphaStart + Index * cAlphaStep
    End Function
    '直线结构
    Public Class HougLine
        '/// <Summary>累积值</Summary>
        Public Count As Integer
        '/// <Summary>索引</Summary>
        Public Index As Integer
        '/// <Summary>角度</Summary>
        Public Alpha As Single
        ''' <summary>
        ''' Line offset: the d-cell index plus cDMin, which shifts it back to the signed distance
        ''' used in Calc.
        ''' </summary>
        Public d As Single
    End Class

End Class
