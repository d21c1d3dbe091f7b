' Reads one scanned answer sheet against its XML template and fills the row's cells with the
' answers found. CaptData prepares the image, optionally straightens it, and works out the offset
' between the template origin and the origin found on the sheet. It then walks the template items
' in order, reading mark boxes through GetCurQueValue, and cropping images, scanning barcodes or
' running an external OCR program for the other item types. CaptData sets SharedRow, Imgdata,
' ImgP, CurrentShift and the flood filler, and GetCurQueValue and GetCurQueValueV2 read that
' state, so they must run inside or after a CaptData call. GetCurQueValueV2 is a second box reader
' that locates boxes by flood fill, matches them to the template with MatchBoxToXml, and decides
' each box by a weighted vote in QueOptionV2.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.Runtime.InteropServices
Imports DordaTec.CommonSub
Imports DordaTec.CDesktop.CommonFunc


Public Class DataCapture

    ''' <summary>
    ''' Row being captured. CaptData sets it first, and the box readers take Delta, Paper settings,
    ''' cell types and sample images from it.
    ''' </summary>
    Public SharedRow As DataStripe
    Dim Imgdata As ImageArray
    Dim ImgP As ImgProcese
    ''' <summary>
    ''' Running shift between template boxes and the rectangles traced on this sheet. CaptData
    ''' replaces it for each sheet, so a box whose rectangle cannot be traced reuses the shift
    ''' measured on earlier boxes of the same sheet.
    ''' </summary>
    Dim CurrentShift As Shiftinfo

    ''' <summary>
    ''' CaptData reinitialises its visited-pixel array and image for each sheet, and
    ''' GetCurQueValueV2 sets its start colour before each search.
    ''' </summary>
    Dim floodFiller As New QueueLinearFloodFiller

    ''' <summary>
    ''' Running mean of the box offset measured by GetCurQueValueV2. These three fields are not
    ''' reset in CaptData, so they carry over between questions and sheets. For example, a mean of 4
    ''' over 3 samples and a new average of 8 gives (4*3+8)/4 = 5.
    ''' </summary>
    Public SecondaryTiltingMeanX As Integer = 0
    Public SecondaryTiltingMeanY As Integer = 0
    Public TotalSecondaryTiltingCount As Integer = 0

    Sub New()

    End Sub

    ''' <summary>
    ''' Returns the same Datarow it was given, with its cells filled. When a worker is passed,
    ''' progress goes 20, 40, 55, then rises with each item, and ends at 100.
    ''' </summary>
    Function CaptData(ByVal Datarow As DataStripe, Optional ByVal worker As System.ComponentModel.BackgroundWorker = Nothing) As DataStripe

        ' Starts False and becomes True once the OCR executable has been seen, so the file check
        ' stops repeating during this call.
        Dim tessculeLoaded As Boolean

        SharedRow = Datarow
        Imgdata = New ImageArray(Datarow.ImgData, True)

        Imgdata.BWCriticalValue = Datarow.Paper.BWCriticalValue
        Imgdata.BarcodeBrightness = Datarow.BarcodeBrightness
        ' A single side over 2880 pixels is enough to trigger ReSize.
        If Imgdata.imgWidth > 2880 Or Imgdata.imgHeight > 2880 Then
            Imgdata.ReSize()
        End If

        ImgP = New ImgProcese(Imgdata)


        ImgP.CurLineStyle = Datarow.Paper.CurLineStyle

        If (worker IsNot Nothing) Then
            worker.ReportProgress(20)
        End If
        Dim doc As New System.Xml.XmlDocument
        ' The new document is discarded; all item lookups below, and the barcode subtype
        ' write-back, use the template's XML.
        doc = Datarow.MyTemplate.XML


        ' One flag per pixel for the flood filler to mark pixels it has visited. VB array bounds
        ' are inclusive, so there are Height*Width+1 entries.
        floodFiller.pixelsChecked_Global = New Boolean(Imgdata.imgHeight * Imgdata.imgWidth) {}
        floodFiller.ImageData = Imgdata
        floodFiller.Tolerance = New Byte() {30, 30, 30}

        CurrentShift = New Shiftinfo

        ' Degrees are converted to radians first, so a default rotation of 90 becomes 90/180*π =
        ' π/2. Any exception during rotation or correction is swallowed, and capture continues on
        ' the image as it is.
        If Datarow.Paper.AutoRotate Then
            Try
                If (Datarow.MyTemplate.DefaultRotation > 0) Then

                    ImgP.RotateImage(Datarow.MyTemplate.DefaultRotation / 180 * Math.PI)

                End If

                Datarow.RoateAngle = ImgP.CorrectImg(Datarow.MyTemplate.RotationArea)


            Catch ex As Exception
            End Try


        End If

        If (worker IsNot Nothing) Then
            worker.ReportProgress(40)
        End If

        ' Only new rows search for the origin. Rows being read again keep the OriginFound already
        ' stored, so their Delta stays stable.
        If (Datarow.Paper.AutoCorrect And Datarow.IsNewRow) Then
            Dim s As Point = New Point(ImgP.GetStartX(Datarow.MyTemplate.StartLineMinDot.X, Datarow.MyTemplate.StartLine.X), ImgP.GetStartY(Datarow.MyTemplate.StartLineMinDot.Y, Datarow.MyTemplate.StartLine.Y))

            Datarow._OriginFound = s
        ElseIf Datarow.IsNewRow Then
            Datarow._OriginFound = Datarow.MyTemplate.Origin
        End If
        ' Every box is read shifted by the origin's offset from the template's.
        Datarow.Delta = New Point(Datarow.OriginFound.X - Datarow.MyTemplate.Origin.X, Datarow.OriginFound.Y - Datarow.MyTemplate.Origin.Y)

        ' The extra angle applies only to rows read again, after Delta has been computed from the
        ' stored origin.
        If (Datarow.AddAngle <> 0 And Not Datarow.IsNewRow) Then

            ImgP.RotateImage(Datarow.AddAngle)
        End If

        ' From here on, every read goes through Imgdata and ImgP.
        Datarow.ImgData.Dispose()

        If (worker IsNot Nothing) Then
            worker.ReportProgress(55)
        End If

        ' Folder that receives the GIF crops of image-type items.
        If Not System.IO.Directory.Exists(Datarow.Paper.PaperPath & "/image/QueImg") Then
            System.IO.Directory.CreateDirectory(Datarow.Paper.PaperPath & "/image/QueImg")
        End If

        Dim HasTessoct As Boolean = False


        Dim Curque As String
        Dim Bw As Boolean
        Dim tempInt1 As Integer
        Dim tempInt2 As Integer
        Dim node1 As System.Xml.XmlNode
        ' Items are handled in document order. tempInt2 starts at 0 and rises once per item, so
        ' Cell(n) belongs to the n-th item and also indexes the template's sample images.
        For Each node1 In doc.SelectNodes("//itemlist/item")

            Dim NodeType As DataCell.DataType
            Dim s As String = ""

            Curque = ""
            HasTessoct = False

            ' The type element's text must be an exact DataType name, because Enum.Parse throws on
            ' an unknown name and nothing here catches it. An item with no type element is read as
            ' a choice.
            If node1.SelectNodes("type").Count = 1 Then
                NodeType = [Enum].Parse(GetType(DataCell.DataType), node1.SelectSingleNode("type").InnerText)
            Else
                NodeType = DataCell.DataType.choice
            End If

            ' Only the exact text "true" in ismulti turns a choice into multi. GetCurQueValue then
            ' accepts several marked boxes for the cell.
            If (NodeType = DataCell.DataType.choice) Then
                If node1.SelectNodes("ismulti").Count > 0 Then
                    If (node1.SelectSingleNode("ismulti").InnerText = "true") Then
                        NodeType = DataCell.DataType.multi
                    End If

                End If
            End If

            Datarow.Cell(tempInt2).Type = NodeType

            ' Data gets the answer and Tag gets the marked box numbers, such as "2#", or the
            ' answer itself when no box was marked.
            If NodeType = DataCell.DataType.choice Or NodeType = DataCell.DataType.multi Then
                Dim dv As DataCapture.DataValue

                dv = GetCurQueValue(node1, tempInt2)
                Curque = dv.Value

                If Curque <> Datarow.Paper.BlankString And Curque <> Datarow.Paper.DupString Then
                    tempInt1 = tempInt1 + 1
                End If

                If Curque = Datarow.Paper.BlankString Then
                    Datarow.Cell(tempInt2).IsBlank = True
                End If

                If Curque = Datarow.Paper.DupString Then
                    Datarow.Cell(tempInt2).IsDuplicate = True
                End If
                Datarow.Cell(tempInt2).Data = Curque
                Datarow.Cell(tempInt2).Tag = dv.Tag

            ElseIf (NodeType = DataCell.DataType.combine) Then
                Bw = False
                Dim node As System.Xml.XmlNode
                For Each node In node1.SelectNodes("grouplist/item")
                    Dim tempStr As String
                    Dim dv As DataCapture.DataValue
                    dv = GetCurQueValue(node, tempInt2)
                    tempStr = dv.Value

                    If tempStr = Datarow.Paper.DupString Or tempStr = Datarow.Paper.BlankString Then
                        Bw = True
                        Curque = tempStr

                    End If

                    If Bw = False Then
                        Curque = Curque & tempStr
                    End If


                    s = s & node.SelectSingleNode("id").InnerText & "*" & tempStr & "//"

                Next

                If Curque <> Datarow.Paper.DupString And Curque <> Datarow.Paper.BlankString Then
                    tempInt1 = tempInt1 + 1
                End If

                If Curque = Datarow.Paper.BlankString Then
                    Datarow.Cell(tempInt2).IsBlank = True
                End If

                If Curque = Datarow.Paper.DupString Then
                    Datarow.Cell(tempInt2).IsDuplicate = True
                End If
                Datarow.Cell(tempInt2).Data = Curque
                Datarow.Cell(tempInt2).Tag = s

            ElseIf (NodeType = DataCell.DataType.image) Then
                ' Saves the offset area as sheet_<RowID>_<Title>.gif. Data is not set here, so the
                ' Nothing check after the branches marks the cell blank unless it already held
                ' data.
                ImgP.CutToImg(CInt(node1.SelectSingleNode("tx").InnerText) + Datarow.Delta.X, CInt(node1.SelectSingleNode("ty").InnerText) + Datarow.Delta.Y, CInt(node1.SelectSingleNode("bx").InnerText) + Datarow.Delta.X, CInt(node1.SelectSingleNode("by").InnerText) + Datarow.Delta.Y, Datarow.Paper.PaperPath & "/image/QueImg/sheet_" & Datarow.RowID & "_" & Datarow.Cell(tempInt2).Title & ".gif", False)

            ElseIf (NodeType = DataCell.DataType.barcode) Then

                Dim tempArr As Integer() = {CInt(node1.SelectSingleNode("tx").InnerText) + Datarow.Delta.X, CInt(node1.SelectSingleNode("ty").InnerText) + Datarow.Delta.Y, CInt(node1.SelectSingleNode("bx").InnerText) + Datarow.Delta.X, CInt(node1.SelectSingleNode("by").InnerText) + Datarow.Delta.Y}

                Dim BarArear() As Integer = tempArr


                Dim BarReader As New MyBarCode(Imgdata)
                Dim barcodeKind As MyBarCode.BarcodeType
                Dim bcresult() As String
                Dim typename As String = "auto"

                ' Four empty strings, so a scan that is skipped or finds nothing falls through to
                ' the blank case below.
                bcresult = {"", "", "", ""}

                ' With no subtype element, SelectSingleNode returns Nothing and reading InnerText
                ' throws. The Catch leaves typename as "auto".
                Try
                    typename = node1.SelectSingleNode("subtype").InnerText
                Catch ex As Exception
                End Try

                ' Scans only when the offset area lies inside the image with a one-pixel margin on
                ' every side; otherwise the cell reads blank.
                If (BarArear(0) > 0 And BarArear(1) > 0 And BarArear(2) < Imgdata.imgWidth - 1 And BarArear(3) < Imgdata.imgHeight - 1) Then

                    Select Case typename
                        Case "code39"
                            barcodeKind = MyBarCode.BarcodeType.Code39
                        Case "code128"
                            barcodeKind = MyBarCode.BarcodeType.Code128
                        Case "code93"
                            barcodeKind = MyBarCode.BarcodeType.Code93
                        Case Else
                            barcodeKind = MyBarCode.BarcodeType.Auto

                    End Select

                    bcresult = BarReader.Scan(BarArear(0), BarArear(1), BarArear(2), BarArear(3), barcodeKind)
                End If

                ' On a successful read with no subtype in the template, the detected type from
                ' bcresult(1) is written into a new subtype element. The document is then saved as
                ' template_p<page>.tmp in the paper folder.
                If Trim(bcresult(0)) = "" Then
                    bcresult(0) = Datarow.Paper.BlankString
                Else
                    Try
                        typename = node1.SelectSingleNode("subtype").InnerText
                    Catch ex As Exception

                        Dim subtypeNode As System.Xml.XmlNode = node1.SelectSingleNode("subtype")
                        If subtypeNode Is Nothing Then
                            subtypeNode = node1.AppendChild(doc.CreateElement("subtype"))
                        End If
                        subtypeNode.InnerText = bcresult(1)

                        doc.Save(Datarow.Paper.PaperPath & "/template_p" & Datarow.BelongsToPage & ".tmp")
                    End Try
                End If

                If bcresult(0) <> Datarow.Paper.BlankString And bcresult(0) <> Datarow.Paper.DupString Then
                    tempInt1 = tempInt1 + 1
                End If

                Datarow.Cell(tempInt2).Data = bcresult(0)

                If bcresult(0) = Datarow.Paper.BlankString Then
                    Datarow.Cell(tempInt2).IsBlank = True
                End If

                If bcresult(0) = Datarow.Paper.DupString Then
                    Datarow.Cell(tempInt2).IsDuplicate = True
                End If
            ElseIf (NodeType = DataCell.DataType.ocr) Then
                ' The OCR executable is looked up under the working directory's Tesseract folder.
                ' Without it, OCR cells keep Nothing and end up blank.
                If Not tessculeLoaded Then
                    If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory & "\Tesseract\tesseract.exe") Then
                        tessculeLoaded = True
                    End If
                End If

                If tessculeLoaded Then
                    Dim ocrstring As String = ""
                    Dim BarArear() As Integer = {CInt(node1.SelectSingleNode("tx").InnerText) + Datarow.Delta.X, CInt(node1.SelectSingleNode("ty").InnerText) + Datarow.Delta.Y, CInt(node1.SelectSingleNode("bx").InnerText) + Datarow.Delta.X, CInt(node1.SelectSingleNode("by").InnerText) + Datarow.Delta.Y}

                    ' Same inside-the-image test as for barcodes. Outside it, ocrstring stays
                    ' empty and becomes the blank marker.
                    If (BarArear(0) > 0 And BarArear(1) > 0 And BarArear(2) < Imgdata.imgWidth - 1 And BarArear(3) < Imgdata.imgHeight - 1) Then
                        ' One pixel larger on each side than the read area, so conversion and
                        ' noise cleaning also cover its border.
                        Dim ocrblock As Block = New Block(BarArear(0) - 1, BarArear(1) - 1, BarArear(2) + 1, BarArear(3) + 1)

                        If (Datarow.NeedCovertToBlack) Then
                            Imgdata.ConverTo1Bit(ocrblock)
                        End If
                        ImgP.CleanNoise(4, ocrblock)

                        Dim bitmp2Read As Bitmap = ImgP.CutTo1BitMap(BarArear(0), BarArear(1), BarArear(2), BarArear(3))
                        ' A GUID names the bitmap and output files, keeping files from different
                        ' reads apart.
                        Dim guid As Guid = Guid.NewGuid
                        Dim tmpstr As String = guid.ToString
                        bitmp2Read.Save(System.IO.Directory.GetCurrentDirectory & "/Tesseract/" & tmpstr & ".bmp", ImageFormat.Bmp)

                        Dim p As New Process

                        p.StartInfo.WorkingDirectory = System.IO.Directory.GetCurrentDirectory & "\Tesseract"
                        p.StartInfo.FileName = System.IO.Directory.GetCurrentDirectory & "\Tesseract\tesseract.exe"
                        ' Arguments are the input bitmap and an output base name. The program
                        ' writes its text to that base name plus .txt, which is the file read
                        ' below.
                        p.StartInfo.Arguments = tmpstr & ".bmp out_" & tmpstr


                        p.Start()

                        ' Blocks with no timeout until the OCR process ends.
                        p.WaitForExit()

                        ocrstring = System.IO.File.ReadAllText(System.IO.Directory.GetCurrentDirectory & "\Tesseract\out_" & tmpstr & ".txt")
                    End If
                    ' Text that is empty once line breaks are removed and spaces trimmed counts as
                    ' blank. Single quotes are then stripped from whatever remains.
                    If Trim(Replace(ocrstring, vbCrLf, "")) = "" Then
                        ocrstring = Datarow.Paper.BlankString
                    End If

                    ocrstring = Replace(ocrstring, "'", "")

                    If ocrstring <> Datarow.Paper.BlankString And ocrstring <> Datarow.Paper.DupString Then
                        tempInt1 = tempInt1 + 1
                    End If

                    If ocrstring = Datarow.Paper.BlankString Then
                        Datarow.Cell(tempInt2).IsBlank = True
                    End If

                    If ocrstring = Datarow.Paper.DupString Then
                        Datarow.Cell(tempInt2).IsDuplicate = True
                    End If
                    Datarow.Cell(tempInt2).Data = ocrstring
                End If



            End If

            ' Any item that left Data as Nothing, such as an image crop or OCR without the
            ' executable, is stored as blank.
            If Datarow.Cell(tempInt2).Data Is Nothing Then
                Datarow.Cell(tempInt2).Data = Datarow.Paper.BlankString
                Datarow.Cell(tempInt2).IsBlank = True

            End If
            tempInt2 = tempInt2 + 1

            If (worker IsNot Nothing) Then
                ' Progress is 55 plus this item's share of 45. CInt is applied before the
                ' addition: item 10 of 20 gives 22.5, which rounds to the even 22, for 77.
                worker.ReportProgress(55 + CInt(tempInt2 / Datarow.MyTemplate.TotalQue * 45))
            End If

        Next

        Imgdata.UnlockImg(Datarow.SaveAsColor)

        ' The save runs on its own thread with a new Bitmap built from Imgdata.img, so Imgdata can
        ' be disposed below while the file is written. The Catch covers only creating and starting
        ' the thread, not the write itself.
        If Datarow.Savefile Then
            Try
                Dim imageSaver As New BitmapToFile
                imageSaver.img = New Bitmap(Imgdata.img)
                imageSaver.Path = Datarow.Paper.PaperPath & "/image/img_" & Datarow.RowID & "_p" & Datarow.BelongsToPage & ".jpg"

                Dim saveThread As New Threading.Thread(AddressOf imageSaver.save)
                saveThread.Start()

            Catch ex As Exception
                MsgBox(String.Format("Failed to save scanned image to:{0}", Datarow.ImgPath & "  , " & ex.Message))

            End Try

        End If

        ' Frees this sheet's image buffers and filler before the next sheet.
        ImgP = Nothing
        Imgdata.Dispose()
        Imgdata = Nothing
        floodFiller.Dispose()


        If (worker IsNot Nothing) Then
            worker.ReportProgress(100)
        End If

        Return Datarow

    End Function

    ''' <summary>
    ''' Per-box measurements for GetCurQueValue. Ratial is black pixels divided by box area, and
    ''' DifferValue is the result of subtracting the template sample.
    ''' </summary>
    Public Class QueOption

        Public BlackCount As Integer
        Public Ratial As Double

        Public DifferValue As Integer = 0

    End Class

    ''' <summary>
    ''' Value is the answer text or a blank/duplicate marker. Tag lists the marked box numbers as
    ''' "n#".
    ''' </summary>
    Public Class DataValue
        Public Value As String
        Public Tag As String
    End Class

    ''' <summary>
    ''' Reads the boxes of one choice, multi or combine-member item and returns its answer. i is the
    ''' cell index, used for the cell type and the sample image. Relies on SharedRow, Imgdata, ImgP
    ''' and CurrentShift set by CaptData.
    ''' </summary>
    Public Function GetCurQueValue(ByVal item As System.Xml.XmlNode, ByVal i As Integer) As DataCapture.DataValue
        Dim recValue As New DataCapture.DataValue
        Dim Curpos(3) As Integer

        Dim BoxCounter As Integer
        ' One entry per box element, filled in the same order as the loop below.
        Dim AreBlack(item.SelectNodes("boxlist/box").Count - 1) As DataCapture.QueOption


        Dim BlackCount As Integer
        Dim BoxCount As Integer


        Dim delimeter As String
        delimeter = ","

        Dim tag As String = ""
        Dim value As String = ""

        Dim LineFound As Boolean = False


        Dim tempblock2(3) As Integer

        If Imgdata.DebugMode Then
            System.IO.File.AppendAllText("D:/log.txt", vbCrLf & "Que:" & item.SelectSingleNode("title").InnerText)
        End If

        For Each node As System.Xml.XmlNode In item.SelectNodes("boxlist/box")
            AreBlack(BoxCounter) = New DataCapture.QueOption

            Dim currentRect As Block
            Dim currentBlockForCleanNoise As Block

            ' Template coordinates shifted by the sheet's Delta. Curpos then shares this array and
            ' may be moved by tracing.
            tempblock2 = {CInt(node.SelectSingleNode("tx").InnerText) + SharedRow.Delta.X, CInt(node.SelectSingleNode("ty").InnerText) + SharedRow.Delta.Y, CInt(node.SelectSingleNode("bx").InnerText) + SharedRow.Delta.X, CInt(node.SelectSingleNode("by").InnerText) + SharedRow.Delta.Y}
            Curpos = tempblock2

            ' A box not strictly inside the image gets a count of 0 and a Ratial of 0, so it can
            ' never read as marked.
            If Curpos(0) > 0 And Curpos(1) > 0 And Curpos(2) < Imgdata.imgWidth And Curpos(3) < Imgdata.imgHeight Then

                ' Conversion and noise cleaning cover a 10-pixel margin around the box, so strokes
                ' crossing its edge are treated the same way.
                currentBlockForCleanNoise = New Block(Curpos(0) - 10, Curpos(1) - 10, Curpos(2) + 10, Curpos(3) + 10)
                If (SharedRow.NeedCovertToBlack) Then
                    Imgdata.ConverTo1Bit(currentBlockForCleanNoise)
                End If

                If (SharedRow.Paper.CriticalValue.NoiseReductionMaxLength > 0) Then
                    ImgP.CleanNoise(SharedRow.Paper.CriticalValue.NoiseReductionMaxLength, currentBlockForCleanNoise)
                End If


                ' A traced rectangle counts only when all four edges are positive. It then
                ' replaces the box and feeds the running shift. Otherwise the box moves by the
                ' shift averaged so far on this sheet.
                If (SharedRow.Paper.AutoTrace) Then
                    currentRect = Imgdata.FindBlockFromArea(Curpos, SharedRow.Paper.CurLineStyle)
                    If currentRect.Tx > 0 And currentRect.Ty > 0 And currentRect.Bx > 0 And currentRect.By > 0 Then
                        CurrentShift.AppendInfo(New Block(Curpos(0), Curpos(1), Curpos(2), Curpos(3)), currentRect)
                        Curpos(0) = currentRect.Tx
                        Curpos(1) = currentRect.Ty
                        Curpos(2) = currentRect.Bx
                        Curpos(3) = currentRect.By
                    Else
                        'Rectangle not found, use last detected avarage shift
                        Curpos(0) += CurrentShift.LeftShift
                        Curpos(1) += CurrentShift.TopShift
                        Curpos(2) += CurrentShift.LeftShift
                        Curpos(3) += CurrentShift.TopShift
                    End If
                End If
                currentRect = New Block(Curpos(0), Curpos(1), Curpos(2), Curpos(3))

                ' Samples are loaded lazily. A failed load turns SubtractSample off on the Paper
                ' itself, so every later box and row using that Paper skips subtraction.
                If SharedRow.Paper.SubtractSample Then
                    If Not SharedRow.MyTemplate.SampleImages(i) Is Nothing Then
                        If Not SharedRow.MyTemplate.SampleImages(i).Loaded Then
                            If Not SharedRow.MyTemplate.SampleImages(i).Load Then
                                SharedRow.Paper.SubtractSample = False
                            End If
                        End If

                        If SharedRow.Paper.SubtractSample Then
                            AreBlack(BoxCounter).DifferValue = Imgdata.SubtractPixels(currentRect, SharedRow.MyTemplate.SampleImages(i).Image(BoxCounter))

                        End If
                    End If


                End If

                ' For solid-line boxes with CheckVariety, the area is smoothed and binarised
                ' first. A box found empty counts 0 black pixels no matter what stray pixels
                ' remain.
                If SharedRow.Paper.CheckVariety And SharedRow.Paper.CurLineStyle = ImageArray.LineStyle.Solid Then
                    Imgdata.SmoothArea(currentRect)

                    Imgdata.ConverTo1Bit(currentRect)
                    If Imgdata.CheckIsEmpty({currentRect.Tx, currentRect.Ty, currentRect.Bx, currentRect.By}) Then
                        AreBlack(BoxCounter).BlackCount = 0
                    Else
                        AreBlack(BoxCounter).BlackCount = Imgdata.CountBlackPix(Curpos(0), Curpos(1), Curpos(2), Curpos(3))
                    End If
                Else
                    AreBlack(BoxCounter).BlackCount = Imgdata.CountBlackPix(Curpos(0), Curpos(1), Curpos(2), Curpos(3))

                End If

                ' Marks the area after its pixels have been counted.
                Imgdata.MarkArea(Curpos(0), Curpos(1), Curpos(2), Curpos(3))

                ' For example, 120 black pixels in a box 20 wide and 30 high give 120/600 = 0.2.
                AreBlack(BoxCounter).Ratial = AreBlack(BoxCounter).BlackCount / ((currentRect.Bx - currentRect.Tx) * (currentRect.By - currentRect.Ty))

            Else
                AreBlack(BoxCounter).BlackCount = 0
            End If
            BlackCount = BlackCount + AreBlack(BoxCounter).BlackCount

            BoxCounter = BoxCounter + 1
        Next

        BoxCount = BoxCounter

        Dim countMean As Integer

        ' With CheckVariety the mean is fixed at 1, so the threshold is TimesOfMean itself.
        ' Otherwise the average is rounded to an Integer: counts 300, 20, 10, 10 give 85, and with
        ' TimesOfMean 2 only a box with more than 170 qualifies.
        If SharedRow.Paper.CheckVariety Then
            countMean = 1
        Else
            countMean = BlackCount / BoxCounter
        End If


        For BoxCounter = 0 To BoxCount - 1

            ' Multi treats MinimunPercent as a percentage of box area: 15 means a Ratial above
            ' 0.15. Every box that passes adds its value, so boxes 1 and 3 give "A,C" and tag
            ' "1#3#".
            If SharedRow.Cell(i).Type = DataCell.DataType.multi Then
                If AreBlack(BoxCounter).Ratial > SharedRow.Paper.CriticalValue.MinimunPercent / 100 Then
                    If LineFound Then
                        value = value & delimeter
                    End If

                    tag = tag & (BoxCounter + 1) & "#"
                    value = value & item.SelectNodes("boxlist/box").Item(BoxCounter).SelectSingleNode("value").InnerText
                    LineFound = True
                End If
            Else
                ' Single choice treats MinimunPercent as a raw pixel count and also needs the
                ' mean-based threshold. The first marked box supplies the value, and any further
                ' mark turns it into DupString, while the tag still lists every marked box.
                If AreBlack(BoxCounter).BlackCount > countMean * SharedRow.Paper.CriticalValue.TimesOfMean And AreBlack(BoxCounter).BlackCount > SharedRow.Paper.CriticalValue.MinimunPercent Then
                    tag = tag & (BoxCounter + 1) & "#"
                    If LineFound = False Then
                        value = item.SelectNodes("boxlist/box").Item(BoxCounter).SelectSingleNode("value").InnerText
                    Else
                        value = SharedRow.Paper.DupString
                    End If
                    LineFound = True
                End If
            End If


        Next

        ' With no box marked, the answer is BlankString, and the tag falls back to that same text.
        If LineFound = False Then
            value = SharedRow.Paper.BlankString
        End If

        recValue.Value = value

        If tag = "" Then
            tag = value
        End If
        recValue.Tag = tag


        Return recValue
    End Function


    ''' <summary>
    ''' Decides each box by combining up to three votes. The position used is corrected by the
    ''' measured offset of the boxes found on the sheet, or by the running mean when that
    ''' measurement is unreliable. TemplateBoxOffset is subtracted from each found box before it is
    ''' compared with its template box.
    ''' </summary>
    Public Function GetCurQueValueV2(ByVal item As System.Xml.XmlNode, ByVal deltax As Integer, ByVal deltay As Integer, ByVal TemplateBoxOffset As Integer, ByRef imgp As ImgProcese) As DataCapture.DataValue
        Dim recValue As New DataCapture.DataValue


        Dim delimeter As String
        delimeter = ","

        Dim LineFound As Boolean = False


        Dim Options() As DataCapture.QueOptionV2


        Dim boxlist As System.Xml.XmlNodeList = item.SelectNodes("boxlist/box")

        Dim boxcount As Integer = boxlist.Count

        Dim Opsize As Integer


        ReDim Options(boxcount - 1)

        Dim TiltTolerance As Integer = 10

        ' Search area covering every box of the item, widened by 10 pixels on each side to allow
        ' for tilt.
        Dim QueArea As Block = GetQuestionArea(boxlist, deltax, deltay, TiltTolerance)
        Dim AvarageDeltaX As Integer = 0
        Dim AvarageDeltaY As Integer = 0
        Dim ItemMatched As New Hashtable
        Dim ItemNoMatched As New Hashtable


        Dim dev As Double = Double.MaxValue


        floodFiller.StartColor = New Byte() {255, 255, 255}

        ' Flood fill from white regions inside the area. Each region returned is taken as an empty
        ' box drawn on the sheet.
        Dim RedefinedBoxes As LinkedList(Of Block) = imgp.FindBoxByFloodfill(QueArea, 0.8, floodFiller, True)

        If RedefinedBoxes.Count > 0 Then

            Dim boxMatchedList As LinkedList(Of DataCapture.BoxMatch) = MatchBoxToXml(boxlist, RedefinedBoxes, deltax, deltay)


            Dim count As LinkedListNode(Of DataCapture.BoxMatch) = boxMatchedList.First
            Dim deltxs(boxMatchedList.Count) As Integer
            Dim counter1 As Integer = 0

            ' For matched boxes, the nearest-match distance goes into deltxs, and the
            ' found-minus-template corner offsets are summed for averaging.
            While count IsNot Nothing
                If count.Value.IsMatched Then
                    ItemMatched.Add(count.Value.BoxPosIndex, count.Value)

                    deltxs(counter1) = (count.Value.Difference)

                    AvarageDeltaX += (count.Value.BoxFound.Tx - TemplateBoxOffset - count.Value.BoxDef.Tx)
                    AvarageDeltaY += (count.Value.BoxFound.Ty - TemplateBoxOffset - count.Value.BoxDef.Ty)
                    counter1 += 1
                Else
                    ItemNoMatched.Add(count.Value.BoxPosIndex, count.Value)

                End If
                count = count.Next
            End While

            ' Trims deltxs to the matched count. With no matches it becomes empty,
            ' StandardDeviation returns NaN, and the test below picks the running mean.
            ReDim Preserve deltxs(counter1 - 1)

            dev = StandardDeviation(deltxs)
            ' The averages are rounded to Integer. The running mean takes them only when they lie
            ' within half the first box's width and height of it. At the start the mean is 0, so a
            ' 40-wide box accepts an X offset of 15 but not 25.
            If (counter1 > 0) Then
                AvarageDeltaX = AvarageDeltaX / counter1
                AvarageDeltaY = AvarageDeltaY / counter1

                Dim boxwidth As Integer = CInt(boxlist.Item(0).SelectSingleNode("bx").InnerText) - CInt(boxlist.Item(0).SelectSingleNode("tx").InnerText)
                Dim boxheight As Integer = CInt(boxlist.Item(0).SelectSingleNode("by").InnerText) - CInt(boxlist.Item(0).SelectSingleNode("ty").InnerText)
                If (Math.Abs(SecondaryTiltingMeanX - AvarageDeltaX) < 0.5 * boxwidth) And (Math.Abs(SecondaryTiltingMeanY - AvarageDeltaY) < 0.5 * boxheight) Then
                    SecondaryTiltingMeanX = (SecondaryTiltingMeanX * TotalSecondaryTiltingCount + AvarageDeltaX) / (TotalSecondaryTiltingCount + 1)
                    SecondaryTiltingMeanY = (SecondaryTiltingMeanY * TotalSecondaryTiltingCount + AvarageDeltaY) / (TotalSecondaryTiltingCount + 1)
                    TotalSecondaryTiltingCount += 1
                End If
            End If

        End If

        Dim DeltaNotUsed As Boolean = False


        ' The measured offset is used only when matched distances vary by less than 5 and flood
        ' fill found more than half as many boxes as the template lists, such as 3 of 5 (60).
        ' Otherwise the running mean is used; dev stays at Double.MaxValue when no box was found.
        If dev < 5 And ((RedefinedBoxes.Count * 100 / boxlist.Count) > 50) Then
            deltax = deltax + AvarageDeltaX
            deltay = deltay + AvarageDeltaY
        Else
            DeltaNotUsed = True
            deltax = deltax + SecondaryTiltingMeanX
            deltay = deltay + SecondaryTiltingMeanY

        End If

        Dim boxcp As Integer = 0

        ' Each template box, shifted by the chosen offset, is cleaned with a 2-pixel margin and
        ' then gets its votes.
        For Each node As System.Xml.XmlNode In boxlist
            Options(boxcp) = New DataCapture.QueOptionV2
            Dim currentblock As New Block(CInt(node.SelectSingleNode("tx").InnerText) + deltax, CInt(node.SelectSingleNode("ty").InnerText) + deltay, CInt(node.SelectSingleNode("bx").InnerText) + deltax, CInt(node.SelectSingleNode("by").InnerText) + deltay)

            imgp.CleanNoise(SharedRow.Paper.CriticalValue.NoiseReductionMaxLength, New Block(currentblock.Tx - 2, currentblock.Ty - 2, currentblock.Bx + 2, currentblock.By + 2), floodFiller, True)


            If SharedRow.Paper.CheckVariety And SharedRow.Paper.CurLineStyle = ImageArray.LineStyle.Solid Then

                Dim verticalChange = imgp.GetVerticalChange(currentblock, 4)

                Dim horzChange = imgp.GetHorizontalChange(currentblock, 4)
                Dim changeResult As New DataCapture.QueOptionV2.Result

                changeResult.Weight = 0.4
                changeResult.FromAlgo = DataCapture.QueOptionV2.Algos.ChangeCount

                ' Change-count vote: checked when the vertical changes exceed the set percentage
                ' of the width, or the horizontal changes exceed it of the height. At 30%, a
                ' 40-wide box needs more than 12.
                changeResult.IsChecked = verticalChange > SharedRow.Paper.CriticalValue.AlgoChangeCountMinChangePercentage / 100 * currentblock.Width Or horzChange > (SharedRow.Paper.CriticalValue.AlgoChangeCountMinChangePercentage / 100 * currentblock.Height)
                changeResult.Confidence = 1
                Options(boxcp).Results.Add(changeResult)
            End If


            Dim blackFillPercentage As Integer
            Dim fillPEResult As New DataCapture.QueOptionV2.Result

            fillPEResult.Weight = 0.4
            fillPEResult.FromAlgo = DataCapture.QueOptionV2.Algos.FillPercentage

            ' Fill vote: black pixels as an Integer percent of the area. 150 black pixels in 20 by
            ' 25 give 30, which is checked when MinimunPercent is at most 30.
            blackFillPercentage = imgp.CountBlackPix(currentblock, True) * 100 / (currentblock.Width * currentblock.Height)
            fillPEResult.IsChecked = blackFillPercentage >= SharedRow.Paper.CriticalValue.MinimunPercent
            fillPEResult.Confidence = 1

            Options(boxcp).Results.Add(fillPEResult)

            ' Tracing vote: a template box matched to an empty region found by flood fill votes
            ' unchecked, and an unmatched one votes checked. When flood fill found nothing,
            ' neither table holds the box, so the vote stays unchecked with confidence 0. It adds
            ' no weight but still counts as a false vote.
            If SharedRow.Paper.AutoTrace Then
                Dim boxTraceResult As New DataCapture.QueOptionV2.Result
                boxTraceResult.Weight = 0.2
                boxTraceResult.FromAlgo = DataCapture.QueOptionV2.Algos.BoxTracing
                If ItemMatched.ContainsKey(boxcp) Then
                    boxTraceResult.Confidence = 1
                    boxTraceResult.IsChecked = False
                ElseIf ItemNoMatched.ContainsKey(boxcp) Then
                    boxTraceResult.IsChecked = True
                    boxTraceResult.Confidence = 1

                End If
                Options(boxcp).Results.Add(boxTraceResult)

            End If

            Opsize += Options(boxcp).Percentage
            boxcp += 1
        Next

        Dim tag As String = ""
        Dim result As String = ""

        ' Same first-mark and duplicate rule as the single-choice path of GetCurQueValue.
        For boxcp = 0 To boxcount - 1


            If Options(boxcp).IsChecked Then

                tag = tag & (boxcp + 1) & "#"
                If LineFound = False Then
                    result = item.SelectNodes("boxlist/box").Item(boxcp).SelectSingleNode("value").InnerText
                Else
                    result = SharedRow.Paper.DupString
                End If
                LineFound = True

            End If

        Next

        If LineFound = False Then
            result = SharedRow.Paper.BlankString
        End If

        recValue.Value = result

        If tag = "" Then
            tag = result
        End If
        recValue.Tag = tag


        Return recValue
    End Function

    ''' <summary>
    ''' Smallest rectangle holding all offset boxes, grown by TiltTolerance. Boxes (100,200,120,215)
    ''' and (150,200,170,215) with tolerance 10 give (90,190,180,225). An empty list leaves Retbk as
    ''' Nothing, and the widening step then throws.
    ''' </summary>
    Public Function GetQuestionArea(ByVal boxlist As System.Xml.XmlNodeList, ByVal deltax As Integer, ByVal deltay As Integer, Optional ByVal TiltTolerance As Integer = 0) As Block
        Dim Retbk As Block = Nothing
        Dim Line As Integer()

        For Each node As System.Xml.XmlNode In boxlist
            Dim currentBox(3) As Integer
            currentBox = {CInt(node.SelectSingleNode("tx").InnerText) + deltax, CInt(node.SelectSingleNode("ty").InnerText) + deltay, CInt(node.SelectSingleNode("bx").InnerText) + deltax, CInt(node.SelectSingleNode("by").InnerText) + deltay}

            Line = currentBox

            If (Retbk Is Nothing) Then
                Retbk = New Block(Line(0), Line(1), Line(2), Line(3))

            Else
                If Line(0) < Retbk.Tx Then
                    Retbk.Tx = (Line(0))
                End If

                If Line(1) < Retbk.Ty Then
                    Retbk.Ty = (Line(1))
                End If

                If Line(2) > Retbk.Bx Then
                    Retbk.Bx = (Line(2))
                End If

                If Line(3) > Retbk.By Then
                    Retbk.By = (Line(3))
                End If

            End If

        Next

        Retbk.Tx -= TiltTolerance
        Retbk.Ty -= TiltTolerance
        Retbk.Bx += TiltTolerance
        Retbk.By += TiltTolerance

        Return Retbk

    End Function

    ''' <summary>
    ''' Population standard deviation, dividing by the count. {3,5,7} has mean 5 and squared
    ''' deviations summing to 8, so the result is √(8/3) ≈ 1.63. An empty array gives 0/0, so the
    ''' result is NaN.
    ''' </summary>
    Public Function StandardDeviation(item As Integer()) As Double
        Dim avarage As Double
        Dim total As Integer = 0

        Dim i As Integer


        For i = 0 To item.Length - 1
            total = total + item(i)
        Next

        avarage = total / item.Length
        total = 0
        For i = 0 To item.Length - 1
            total = total + (item(i) - avarage) * (item(i) - avarage)
        Next
        avarage = total / item.Length

        Return Math.Sqrt(avarage)

    End Function

    ''' <summary>
    ''' Population standard deviations of DeltaX (element 0) and DeltaY (element 1) over the
    ''' options. Returns Nothing for an empty array.
    ''' </summary>
    Public Function StandardDeviationOfQueOption(ByVal opt As DataCapture.QueOptionV2()) As Single()
        If opt.Length = 0 Then
            Return Nothing
        Else
            Dim mean As Single
            Dim ret(1) As Single

            ' Determine the mean of the array.
            mean = 0
            Dim Xsum As Single = 0

            For index As Integer = 0 To opt.Length - 1
                Xsum += opt(index).DeltaX
            Next

            mean = Xsum / opt.Length
            Xsum = 0
            For index As Integer = 0 To opt.Length - 1
                Xsum += (opt(index).DeltaX - mean) ^ 2
            Next
            ret(0) = CSng(Math.Sqrt(Xsum / opt.Length))

            mean = 0
            Xsum = 0


            For index As Integer = 0 To opt.Length - 1
                Xsum += opt(index).DeltaY
            Next

            mean = Xsum / opt.Length
            Xsum = 0
            For index As Integer = 0 To opt.Length - 1
                Xsum += (opt(index).DeltaY - mean) ^ 2
            Next
            ret(1) = CSng(Math.Sqrt(Xsum / opt.Length))

            Return ret
        End If

    End Function


    ''' <summary>
    ''' Pairs one found box with its nearest template box. Difference starts at Integer.MaxValue so
    ''' the first template box always becomes the first candidate. It holds the squared corner
    ''' distance until MatchBoxToXml replaces it with its square root.
    ''' </summary>
    Class BoxMatch
        Public IsMatched As Boolean = True
        Public BoxPosIndex As Integer
        Public BoxDef As Block
        Public BoxFound As Block
        Public Difference As Integer = Integer.MaxValue
    End Class

    ''' <summary>
    ''' Each found box is paired with the template box whose top-left corner is nearest, keeping the
    ''' earlier box on a tie. When several found boxes pick the same template box, the nearest one
    ''' wins: squared distances 9 and 16 keep the first, reported as 3. The result has one entry per
    ''' template box in template order, with IsMatched False where nothing was paired.
    ''' </summary>
    Public Function MatchBoxToXml(ByVal BoxDefList As System.Xml.XmlNodeList, ByVal boxfoundlist As LinkedList(Of Block), ByVal deltax As Integer, ByVal deltay As Integer) As LinkedList(Of BoxMatch)
        Dim ReturnList As New LinkedList(Of BoxMatch)
        Dim BoxListNode As LinkedListNode(Of Block) = boxfoundlist.First
        Dim ItemMatchedBoxList As New Hashtable

        While BoxListNode IsNot Nothing

            Dim BoxFound As New BoxMatch
            BoxFound.BoxFound = BoxListNode.Value

            Dim BoxPosIndex As Integer = 0

            For Each node As System.Xml.XmlNode In BoxDefList
                Dim BoxXml As New Block(CInt(node.SelectSingleNode("tx").InnerText) + deltax, CInt(node.SelectSingleNode("ty").InnerText) + deltay, CInt(node.SelectSingleNode("bx").InnerText) + deltax, CInt(node.SelectSingleNode("by").InnerText) + deltay)

                Dim itemdifference As Integer = (BoxFound.BoxFound.Tx - BoxXml.Tx) * (BoxFound.BoxFound.Tx - BoxXml.Tx) + _
                                                (BoxFound.BoxFound.Ty - BoxXml.Ty) * (BoxFound.BoxFound.Ty - BoxXml.Ty)

                If itemdifference < BoxFound.Difference Then
                    BoxFound.BoxDef = BoxXml
                    BoxFound.Difference = itemdifference
                    BoxFound.BoxFound = BoxListNode.Value
                    BoxFound.BoxPosIndex = BoxPosIndex
                End If

                BoxPosIndex += 1
            Next

            If ItemMatchedBoxList.ContainsKey(BoxFound.BoxPosIndex) Then
                Dim BoxExisted As BoxMatch = ItemMatchedBoxList.Item(BoxFound.BoxPosIndex)
                If BoxFound.Difference < BoxExisted.Difference Then
                    ItemMatchedBoxList.Item(BoxFound.BoxPosIndex) = BoxFound
                End If
            Else
                ItemMatchedBoxList.Add(BoxFound.BoxPosIndex, BoxFound)
            End If


            BoxListNode = BoxListNode.Next

        End While

        For Index = 0 To BoxDefList.Count - 1
            If ItemMatchedBoxList.ContainsKey(Index) Then
                ReturnList.AddLast(CType(ItemMatchedBoxList.Item(Index), BoxMatch))
                ReturnList.Last.Value.Difference = CInt(Math.Sqrt(ReturnList.Last.Value.Difference))
            Else
                Dim BoxFound As New BoxMatch
                BoxFound.BoxPosIndex = Index
                BoxFound.IsMatched = False
                ReturnList.AddLast(BoxFound)

            End If
        Next

        Return ReturnList
    End Function

    ''' <summary>
    ''' Collects the votes for one box. IsChecked weighs them and, on every read, also overwrites
    ''' Confidence.
    ''' </summary>
    Class QueOptionV2

        ''' <summary>
        ''' One algorithm's vote. Its effect on the decision is Confidence times Weight.
        ''' </summary>
        Class Result
            Public Confidence As Double
            Public IsChecked As Boolean
            Public Weight As Double
            Public FromAlgo As DataCapture.QueOptionV2.Algos ' one of boxtracing, changeCount,fillPercentage
        End Class
        Public Percentage As Integer = 0
        Public DeltaX As Integer = 0
        Public DeltaY As Integer = 0
        Public Results As New ArrayList
        Public HasError As Boolean = False
        Public Confidence As Double = 1

        Public ReadOnly Property IsChecked() As Boolean
            Get
                Dim ChekedScore As Double = 0
                Dim r As Result
                Dim truecount As Integer
                Dim TruePercent As Double = 0

                Dim falsecount As Integer
                Dim FalsePercent As Double = 0

                For Index = 0 To Me.Results.Count - 1
                    r = Me.Results(Index)
                    If (r.IsChecked) Then
                        truecount += 1
                        TruePercent += r.Confidence * r.Weight
                    Else
                        falsecount += 1
                        FalsePercent += r.Confidence * r.Weight

                    End If
                Next

                ' Ties go to unchecked. Confidence is raised by half, capped at 1, only when more
                ' than three quarters of the votes agree; otherwise it is 0.5. Votes of 0.4
                ' checked, 0.4 checked and 0.2 unchecked give True, but 2 is not above 2.25, so
                ' confidence is 0.5.
                If TruePercent > FalsePercent Then
                    Confidence = TruePercent
                    If truecount > 0.75 * Results.Count Then
                        Confidence = Math.Min(Confidence * 1.5, 1)
                    Else
                        Confidence = 0.5
                    End If
                    Return True
                Else
                    Confidence = FalsePercent
                    If (falsecount > 0.75 * Results.Count) Then
                        Confidence = Math.Min(Confidence * 1.5, 1)
                    Else
                        Confidence = 0.5
                    End If

                    Return False
                End If

            End Get
        End Property

        ''' <summary>
        ''' Tags each Result with the check that produced it.
        ''' </summary>
        Public Enum Algos
            BoxTracing
            ChangeCount
            FillPercentage
        End Enum

    End Class

End Class
