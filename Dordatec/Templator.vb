' Hosts a Flash movie as the template editor for one page of a paper, passing it image and
' template paths through Flash variables and answering its FSCommand callbacks. The first callback
' after load only initialises: it pushes the page image and template paths and builds the shared
' Imgdata and ImgP. Every later callback is dispatched by command name to save the template,
' detect boxes, deskew, or change start-line settings. Detection results go back to the movie as a
' "boxroots" variable. ProcessImage and FindBox replace Imgdata and ImgP, and FindAllBox and
' FindBlock need them to exist, so those commands rely on initialisation having succeeded.
Imports System.Xml
Imports System.Windows.Forms


Imports System.Drawing.Imaging


Public Class templator
    Inherits System.Windows.Forms.UserControl
    Public CurrImgIsMine As Boolean
    Public MyPageID As Integer = 0
    ''' <summary>
    ''' Set by the SetDirection command; a value of 90 or 270 also clears StandardDirection.
    ''' </summary>
    Public PreRotate As Integer = 0
    Public StandardDirection As Boolean = True
    Public WithEvents pwebstr As AxShockwaveFlashObjects.AxShockwaveFlash
    ''' <summary>
    ''' Set by the first FSCommand, which is treated as the movie's ready signal whatever its
    ''' command text is.
    ''' </summary>
    Private HasInited As Boolean
    ''' <summary>
    ''' Pixel padding around boxes in FindAllBox and FindBox: 5 for solid line style, 8 otherwise,
    ''' chosen in Load.
    ''' </summary>
    Private BoxMargin As Integer
    Public CurPaperConfig As PaperConfig
    Public CurTemplateConfig As TemplateConfig
    Public img As Bitmap
    Private Imgdata As ImageArray
    Private ImgP As ImgProcese


    Public Event TemplateSaved(ByVal pageid As Integer)

    ''' <summary>
    ''' Imgdata is checked for Nothing because initialisation swallows its errors; pwebstr is
    ''' created in Load, so Load must have run before this is called.
    ''' </summary>
    Public Sub Close()
        ImgP = Nothing
        If Not Imgdata Is Nothing Then
            Imgdata.Dispose()
        End If
        Imgdata = Nothing
        pwebstr.Dispose()
    End Sub
    ''' <summary>
    ''' PageID is 1-based: with TotalTempate = 3, page 3 uses Template(2), while page 4 gets a new
    ''' empty TemplateConfig.
    ''' </summary>
    Public Sub New(ByVal PageID As Integer, ByVal paper As PaperConfig)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        MyPageID = PageID
        CurPaperConfig = paper
        If CurPaperConfig.TotalTempate >= MyPageID Then
            CurTemplateConfig = CurPaperConfig.Template(MyPageID - 1)
        Else
            CurTemplateConfig = New TemplateConfig
        End If
    End Sub
    Private Sub temp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Dock = DockStyle.Fill
        ' The movie file name carries the UI language as its numeric enum value ("d" format);
        ' MainForm.GetXMLGender is called when that file is missing.
        Dim gender As String = MainForm.MovieCacheFolder() & "/genxml" & MainForm.UILanguage.ToString("d") & ".dat"
        If Not IO.File.Exists(gender) Then
            MainForm.GetXMLGender()
        End If
        ' The player is created here rather than in the constructor, so pwebstr is Nothing until
        ' the control loads.
        pwebstr = New MyFLashPlayer
        pwebstr.Location = New System.Drawing.Point(0, 0)
        Me.Controls.Add(pwebstr)
        pwebstr.Movie = gender
        pwebstr.Dock = DockStyle.Fill
        If CurPaperConfig.CurLineStyle = ImageArray.LineStyle.Solid Then
            BoxMargin = 5
        Else
            BoxMargin = 8
        End If
    End Sub

    Private Sub pwebstr_fscommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles pwebstr.FSCommand
        If Not HasInited Then
            HasInited = True
            applypic(CurPaperConfig.PaperPath & "\image\" & "temp_p" & MyPageID & ".jpg")
            Dim templatepath As String = CurPaperConfig.PaperPath & "\" & "template_p" & MyPageID & ".tmp"
            loadxml(templatepath)
            Try
                ' Exceptions are swallowed; if the page image cannot be loaded, Imgdata and ImgP
                ' stay Nothing and later detection commands will throw.
                Imgdata = New ImageArray(New Bitmap(CurPaperConfig.PaperPath & "/image/" & "temp_p" & MyPageID & ".jpg"), True)
                ImgP = New ImgProcese(Imgdata)
                ImgP.CurLineStyle = CurPaperConfig.CurLineStyle
            Catch ex As Exception

            End Try

        Else
            Select Case e.command
                Case "Save"
                    ' A backup is made only when none exists yet, so _bk.tmp keeps the template as
                    ' it was before the first save made while no backup existed.
                    If Not IO.File.Exists(CurPaperConfig.PaperPath + "/" & "template_p" & MyPageID & "_bk.tmp") And IO.File.Exists(CurPaperConfig.PaperPath + "/" & "template_p" & MyPageID & ".tmp") Then
                        IO.File.Copy(CurPaperConfig.PaperPath + "/" & "template_p" & MyPageID & ".tmp", CurPaperConfig.PaperPath + "/" & "template_p" & MyPageID & "_bk.tmp", True)
                    End If
                    ' Delete followed by AppendAllText overwrites the template with the text the
                    ' movie sent in e.args.
                    IO.File.Delete(CurPaperConfig.PaperPath + "/" & "template_p" & MyPageID & ".tmp")
                    IO.File.AppendAllText(CurPaperConfig.PaperPath + "/" & "template_p" & MyPageID & ".tmp", e.args)
                    Try
                        ' Sample bitmaps are rebuilt from the new template; failures are ignored
                        ' so the rest of the save still runs.
                        GetSamples(CurPaperConfig.PaperPath & "/" & "template_p" & MyPageID & ".tmp", CurPaperConfig.PaperPath & "/image/" & "temp_p" & MyPageID & ".jpg")
                    Catch ex As Exception

                    End Try

                    TemplateForm.ReCountPage()
                    MainForm.EditInfoData("totalquestion", "")

                    ' With the unique check on, the confirmation is shown only if the questions
                    ' are unique; otherwise no message appears and the check is switched off for
                    ' later saves.
                    If TemplateForm.NeedUniqueCheck Then
                        If MainForm.QueAreUnique() Then
                            If (TemplateForm.ShowMsgBoxAfterSave) Then
                                MsgBox(String.Format(My.Resources.Templator1, MyPageID), MsgBoxStyle.Information)
                            End If

                        Else

                            TemplateForm.NeedUniqueCheck = False
                        End If
                    Else
                        If (TemplateForm.ShowMsgBoxAfterSave) Then
                            MsgBox(String.Format(My.Resources.Templator1, MyPageID), MsgBoxStyle.Information)
                        End If

                    End If

                    ' Raised after every save, whichever message branch was taken.
                    RaiseEvent TemplateSaved(MyPageID)
                Case "AutoDetect"
                    FindBlock(e.args)
                Case "AutoDetectWithSample"
                    FindAllBox(e.args)
                Case "AutoRotate"
                    FindSkewAngle(e.args)
                Case "SetDirection"
                    StandardDirection = True
                    ' CInt throws if the movie sends a non-numeric angle.
                    PreRotate = CInt(e.args)
                    If PreRotate = 90 Or PreRotate = 270 Then
                        StandardDirection = False
                    End If
                Case "SetMinDot"
                    SetMinDot(e.args)
                Case "SetBorder"
                    SetBorder(e.args)
                Case "ValueNode"
                    AddNodeValue(e.args)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returning Nothing from a Boolean function yields False; the same holds for the other setters
    ''' here.
    ''' </summary>
    Public Function AddNodeValue(ByVal str As String) As Boolean
        TemplateForm.AddValueNode(str)
        Return Nothing
    End Function
    ''' <summary>
    ''' Expects "x|y"; the parts are converted to Integer implicitly. The point becomes StartLine,
    ''' and ReFindLine reprocesses the page so the movie receives a new start point.
    ''' </summary>
    Public Function SetBorder(ByVal str As String) As Boolean
        Dim x As Integer = Split(str, "|")(0)
        Dim y As Integer = Split(str, "|")(1)
        CurTemplateConfig.StartLine = New Point(x, y)
        ReFindLine()
        Return Nothing
    End Function
    ''' <summary>
    ''' Same "x|y" format as SetBorder, but stored as StartLineMinDot.
    ''' </summary>
    Public Function SetMinDot(ByVal str As String) As Boolean
        Dim x As Integer = Split(str, "|")(0)
        Dim y As Integer = Split(str, "|")(1)
        CurTemplateConfig.StartLineMinDot = New Point(x, y)
        ReFindLine()
        Return Nothing
    End Function

    ''' <summary>
    ''' Errors raised by the Flash control are ignored, so a failed set is silent.
    ''' </summary>
    Public Function SetflashVar(ByVal var As String, ByVal value As String) As Boolean
        Try

            pwebstr.SetVariable(var, value)
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
    Public Function applypic(ByVal path As String) As Boolean

        ' Backslashes are turned into forward slashes before the path is handed to the movie.
        SetflashVar("pic_path", path.Replace("\", "/"))
        Return Nothing
    End Function
    Public Function loadxml(ByVal path As String) As Boolean
        SetflashVar("templatepath", path.Replace("\", "/"))
        Return Nothing
    End Function

    ''' <summary>
    ''' Does nothing without a page image; needsave is False, so the stored image is not rewritten.
    ''' </summary>
    Public Sub ReFindLine()
        If IO.File.Exists(CurPaperConfig.PaperPath & "/image/" & "temp_p" & MyPageID & ".jpg") Then
            ProcessImage(CurPaperConfig.PaperPath & "/image/" & "temp_p" & MyPageID & ".jpg", False)
        End If
    End Sub

    ''' <summary>
    ''' For each item in the template XML whose type is choice (the default when there is not
    ''' exactly one type node), each box is located in the page image, cleaned, made 1-bit and saved
    ''' as samples/{item}_{box}.bmp. For example, the second box of the third item becomes 2_1.bmp.
    ''' </summary>
    Public Sub GetSamples(ByVal template As String, ByVal img As String)

        Dim xmlDoc As XmlDocument = New XmlDocument
        Dim currentQue As Integer = 0
        If Not IO.File.Exists(img) Then
            Exit Sub
        End If
        Dim sampleData As New ImageArray(img, True)
        ' This local ImgP shadows the field, so the editor's shared processor is left untouched.
        Dim ImgP As New ImgProcese(sampleData)
        ImgP.CurLineStyle = CurPaperConfig.CurLineStyle
        xmlDoc.Load(template)
        If Not IO.Directory.Exists(CurPaperConfig.PaperPath & "\image\samples") Then
            IO.Directory.CreateDirectory(CurPaperConfig.PaperPath & "\image\samples")
        End If
        For Each itemNode As XmlNode In xmlDoc.SelectNodes("//itemlist/item")

            Dim currentItem As DataCell.DataType
            If itemNode.SelectNodes("type").Count = 1 Then
                currentItem = [Enum].Parse(GetType(DataCell.DataType), itemNode.SelectSingleNode("type").InnerText)
            Else
                currentItem = DataCell.DataType.choice
            End If

            If currentItem = DataCell.DataType.choice Then
                Dim choiceIndex As Integer = 0
                For Each boxnode As XmlNode In itemNode.SelectNodes("boxlist/box")


                    Dim area As Block
                    Dim justarea() As Integer = {CInt(boxnode.SelectSingleNode("tx").InnerText), CInt(boxnode.SelectSingleNode("ty").InnerText), CInt(boxnode.SelectSingleNode("bx").InnerText), CInt(boxnode.SelectSingleNode("by").InnerText)}
                    area = sampleData.FindBlockFromArea(justarea, CurPaperConfig.CurLineStyle)
                    ImgP.CleanNoise(CurPaperConfig.CriticalValue.NoiseReductionMaxLength, area)
                    sampleData.InAvoidToWhite(area)
                    sampleData.SmoothArea(area)
                    sampleData.ConverTo1Bit(area)
                    ' Boxes whose block has Tx of zero or less are not saved, but choiceIndex
                    ' still advances so later file names keep their positions.
                    If area.Tx > 0 Then
                        ImgP.CutTo1BitMap(area.Tx, area.Ty, area.Bx, area.By).Save(CurPaperConfig.PaperPath & "/image/samples/" & currentQue & "_" & choiceIndex & ".bmp")
                    End If

                    choiceIndex += 1
                Next
            End If
            ' Counts every item, including non-choice ones, so file numbers follow the item order
            ' in the XML.
            currentQue += 1
        Next

    End Sub
    Public Sub ProcessImage(ByVal path As String, ByVal needsave As Boolean)
        ProcessImage(New Bitmap(path), needsave)
    End Sub
    ''' <summary>
    ''' Records whether floodFiller has been built for the current Imgdata; ProcessImage resets it
    ''' because it replaces the image.
    ''' </summary>
    Dim pre As Boolean = False
    ''' <summary>
    ''' Reloads the image, resizes and rotates it, corrects it within RotationArea, finds the start
    ''' point, then tells the movie the line dots, the refreshed image path and the start
    ''' coordinates.
    ''' </summary>
    Public Sub ProcessImage(ByVal img As Bitmap, ByVal needsave As Boolean)
        pre = False
        Imgdata = New ImageArray(img, True)
        Imgdata.BWCriticalValue = MainForm.BWCriticalValue
        ' ReSize runs when either side exceeds 2880 pixels.
        If Imgdata.imgWidth > 2880 Or Imgdata.imgHeight > 2880 Then
            Imgdata.ReSize()
        End If
        ImgP = New ImgProcese(Imgdata)
        ImgP.CurLineStyle = CurPaperConfig.CurLineStyle
        If CurTemplateConfig.DefaultRotation > 0 Then
            ' Degrees become radians: a DefaultRotation of 90 gives π/2.
            ImgP.RotateImage(CurTemplateConfig.DefaultRotation / 180 * Math.PI)
        End If
        If CurTemplateConfig.RotationArea Is Nothing Then
            ' Defaults to the middle 80%: a 2000x1000 image gives Block(200, 100, 1800, 900).
            CurTemplateConfig.RotationArea = New Block(Imgdata.imgWidth / 10, Imgdata.imgHeight / 10, Imgdata.imgWidth * 9 / 10, Imgdata.imgHeight * 9 / 10)
        End If
        ' Keeps the area at least one pixel inside the image edges.
        CurTemplateConfig.RotationArea.BoundedTo(1, 1, Imgdata.imgWidth - 1, Imgdata.imgHeight - 1)
        ImgP.CorrectImg(CurTemplateConfig.RotationArea)
        Dim StartPoint As Point = New Point(ImgP.GetStartX(CurTemplateConfig.StartLineMinDot.X, CurTemplateConfig.StartLine.X), ImgP.GetStartY(CurTemplateConfig.StartLineMinDot.Y, CurTemplateConfig.StartLine.Y))

        SetflashVar("curxdot", ImgP.CurrentXlineDot.ToString())
        SetflashVar("curydot", ImgP.CurrentYlineDot.ToString())
        Try
            If MyPageID = 1 Then
                ' The thumbnail is 300 wide and keeps the aspect ratio: a 2000x1000 image gives
                ' 300x150. Only page 1 writes temp_sn.jpg.
                Dim thumb As Bitmap = New Bitmap(Imgdata.img.GetThumbnailImage(300, 300 * (Imgdata.imgHeight / Imgdata.imgWidth), Nothing, Nothing))
                thumb.Save(CurPaperConfig.PaperPath & "/image/" & "temp_sn.jpg")
                thumb.Dispose()
            End If
        Catch ex As Exception

        End Try
        If needsave Then
            Try
                ' The image array is unlocked before its bitmap is copied and saved over
                ' temp_p{page}.jpg, so later loads start from the corrected image.
                Imgdata.UnlockImg(True)
                Dim orgimgl As New Bitmap(Imgdata.img)
                orgimgl.Save(CurPaperConfig.PaperPath & "/image/" & "temp_p" & MyPageID & ".jpg", Imaging.ImageFormat.Jpeg)
                orgimgl.Dispose()

            Catch ex As Exception

            End Try
        End If
        ' The time and random suffix make the path differ on each call, so the movie sees a new
        ' image path after every reprocess.
        applypic(CurPaperConfig.PaperPath & "\image\" & "temp_p" & MyPageID & ".jpg?" & Now.ToString & Rnd())
        SetflashVar("xandystart", StartPoint.X & "," & StartPoint.Y)
    End Sub
    ''' <summary>
    ''' Expects "x1,y1,x2,y2". Areas under 100 wide or 20 high are ignored; for example
    ''' 50,50,120,300 is only 70 wide. Otherwise the area becomes RotationArea and the corrected
    ''' image is saved.
    ''' </summary>
    Public Function FindSkewAngle(ByVal roots As String) As Boolean
        Dim x1, x2, y1, y2 As Integer
        Dim list() As String = Split(roots, ",")
        x1 = list(0)
        y1 = list(1)
        x2 = list(2)
        y2 = list(3)
        If x2 - x1 < 100 Or (y2 - y1) < 20 Then



            Exit Function
        End If
        CurTemplateConfig.RotationArea = New Block(list(0), list(1), list(2), list(3))
        ProcessImage(CurPaperConfig.PaperPath & "/image/" & "temp_p" & MyPageID & ".jpg", True)


    End Function


    ''' <summary>
    ''' The sample is the "width,height" of a box drawn in the movie, including margins on both
    ''' sides. With the solid margin of 5, "40,30" is searched as 30x20, and each box found is then
    ''' padded again by BoxMargin.
    ''' </summary>
    Public Function FindAllBox(ByVal sample As String) As Boolean
        Dim tx As String = ""
        Dim ty As String = ""
        Dim bx As String = ""
        Dim by As String = ""
        ImgP.FindAllBox(CInt(Split(sample, ",")(0)) - 2 * BoxMargin, CInt(Split(sample, ",")(1)) - 2 * BoxMargin, CurPaperConfig.CurLineStyle)
        Dim p As LinkedListNode(Of Block) = ImgP.Boxlist.First
        Do While Not p Is Nothing
            tx &= p.Value.Tx - BoxMargin & ","
            ty &= p.Value.Ty - BoxMargin & ","
            bx &= p.Value.Bx + BoxMargin & ","
            by &= p.Value.By + BoxMargin & ","
            p = p.Next
        Loop
        ' Four comma lists joined by "|": two boxes give, for example,
        ' "10,50,|20,20,|30,70,|40,40,|".
        SetflashVar("boxroots", tx & "|" & ty & "|" & bx & "|" & by & "|")

    End Function

    ''' <summary>
    ''' Rebuilds the shared Imgdata from the saved page image and converts only the given region to
    ''' 1-bit. It returns False when the image is missing.
    ''' </summary>
    Public Function FindBox(ByVal roots As String) As Boolean
        If Not IO.File.Exists(CurPaperConfig.PaperPath & "\image\" & "temp_p" & MyPageID & ".jpg") Then
            Return False
        End If
        Dim list() As String = Split(roots, ",")
        Imgdata = New ImageArray(New Bitmap(CurPaperConfig.PaperPath & "\image\" & "temp_p" & MyPageID & ".jpg"), True)
        Imgdata.ConverTo1Bit(New Block(list(0), list(1), list(2), list(3)))
        ImgP = New ImgProcese(Imgdata)
        ImgP.CurLineStyle = CurPaperConfig.CurLineStyle
        Dim tx As String = ""
        Dim ty As String = ""
        Dim bx As String = ""
        Dim by As String = ""
        ' Cleared so that only boxes from this region are reported.
        ImgP.Boxlist.Clear()
        ImgP.FindBox(list(0), list(1), list(2), list(3), 0, 0, CurPaperConfig.CurLineStyle)
        Dim p As LinkedListNode(Of Block) = ImgP.Boxlist.First
        Do While Not p Is Nothing
            tx &= p.Value.Tx - BoxMargin & ","
            ty &= p.Value.Ty - BoxMargin & ","
            bx &= p.Value.Bx + BoxMargin & ","
            by &= p.Value.By + BoxMargin & ","
            p = p.Next
        Loop
        SetflashVar("boxroots", tx & "|" & ty & "|" & bx & "|" & by & "|")
    End Function
    ''' <summary>
    ''' Expects "x1,y1,x2,y2". For solid line style it tries flood fill first; when that finds
    ''' nothing, or for other styles, it falls back to ImgP.FindBox.
    ''' </summary>
    Public Sub FindBlock(ByVal roots As String)
        Dim list() As String = Split(roots, ",")
        Dim x1, y1, x2, y2 As Integer
        x1 = list(0)
        y1 = list(1)
        x2 = list(2)
        y2 = list(3)
        Dim avoidarea(4) As Integer
        avoidarea(0) = list(0)
        avoidarea(1) = list(1)
        avoidarea(2) = list(2)
        avoidarea(3) = list(3)

        ' The filler is built once per image and reused until ProcessImage resets pre. With a
        ' non-solid style it stays Nothing and t stays empty.
        If Not pre And CurPaperConfig.CurLineStyle = ImageArray.LineStyle.Solid Then
            floodFiller = New QueueLinearFloodFiller()
            floodFiller.pixelsChecked_Global = New Boolean(ImgP.CurImg.imgHeight * ImgP.CurImg.imgWidth) {}
            ' sets up the filler to fil the current image
            floodFiller.ImageData = ImgP.CurImg
            ' set fill tolerance
            floodFiller.Tolerance = New Byte() {25, 25, 25}
            pre = True
        End If
        Try
            Dim t As New LinkedList(Of Block)
            If CurPaperConfig.CurLineStyle = ImageArray.LineStyle.Solid Then
                floodFiller.SearchBoundary = New Block(x1, y1, x2, y2)
                t = ImgP.FindBoxByFloodfill(floodFiller.SearchBoundary, 0.8, floodFiller, True)
            End If
            Dim tx As String = ""
            Dim ty As String = ""
            Dim bx As String = ""
            Dim by As String = ""
            If t.Count = 0 Then
                t = ImgP.FindBox(x1, y1, x2, y2, 0, 0, Nothing, False)
            Else
                Dim p1 As LinkedListNode(Of Block) = t.First
                Do While Not p1 Is Nothing
                    ' Flood-fill boxes are grown by Buffersize here and again when written out: Tx
                    ' 100 becomes 97 and then 92, and Bx 200 becomes 203 and then 206. Fallback
                    ' boxes are padded only once, so Tx 100 becomes 95.
                    p1.Value.Tx -= Buffersize
                    p1.Value.Ty -= Buffersize
                    p1.Value.Bx += Buffersize
                    p1.Value.By += Buffersize
                    p1 = p1.Next
                Loop
            End If
            Dim n As LinkedListNode(Of Block) = t.First
            Do While Not n Is Nothing
                ' Boxes of 5 pixels or less in either dimension are dropped.
                If n.Value.By - n.Value.Ty > 5 And n.Value.Bx - n.Value.Tx > 5 Then
                    tx &= n.Value.Tx - Buffersize - 2 & ","
                    ty &= n.Value.Ty - Buffersize - 2 & ","
                    bx &= n.Value.Bx + Buffersize & ","
                    by &= n.Value.By + Buffersize & ","

                End If
                n = n.Next
            Loop
            SetflashVar("boxroots", tx & "|" & ty & "|" & bx & "|" & by & "|")

        Catch ex As Exception
            ' On error the message is shown and boxroots is left unchanged.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Padding in pixels used only by FindBlock.
    ''' </summary>
    Dim Buffersize As Integer = 3
    Dim floodFiller As QueueLinearFloodFiller
End Class
