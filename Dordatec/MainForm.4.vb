Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Dordatec.TwainLib


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter


    ''' <summary>
    ''' Logs in to the online licence service with the user name and password from info.ini plus a
    ''' code derived from this machine's network adapters. A reply is accepted only when its Code
    ''' equals the MD5 of a string built from a fixed prefix, today's year, month and day, and the
    ''' same adapter code, so an accepted reply is tied to both the day and the machine. The method
    ''' returns the resulting Reged.
    ''' </summary>
    Public Function CheckRegONLINE() As Boolean
        Dim postString As String

        Dim tocodestring As String

        Reged = False

        Dim elaregister As New Register("")


        Dim tstr As String

        Dim loginxml As New Xml.XmlDocument
        Dim LoginClient As Net.WebClient
        Dim result As String
        Dim strError As String
        Dim datestr As String
        Dim nowdate As Date
        Dim expdate As Date
        Dim totaldays As Integer
        Dim curlineCnt As Integer


        ' The login dialog is shown only when info.ini is absent, and cancelling it disposes the
        ' form and returns False. The file is read right after, so it must exist once the dialog
        ' returns OK.
        If System.IO.File.Exists(Application.StartupPath + "/info.ini") = False Then
            With LoginAPI
                .TopMost = True
                .StartPosition = FormStartPosition.CenterScreen
                If .ShowDialog() <> DialogResult.OK Then
                    Me.Dispose()
                    Return False
                End If
            End With
        End If
        tstr = System.IO.File.ReadAllText(Application.StartupPath + "/info.ini")
        ' curlineCnt is the number of CRLF-separated lines, e.g. "user" CRLF "pass" gives 2. It
        ' decides below whether the code and company still have to be appended.
        curlineCnt = Microsoft.VisualBasic.Split(tstr, vbCrLf).Length

        ' User and password are taken from the first two lines only when the text holds at least
        ' one CRLF. Otherwise TestUser and TestPassword keep whatever values they already had.
        If InStr(tstr, vbCrLf) > 0 Then
            TestUser = Microsoft.VisualBasic.Split(tstr, vbCrLf)(0)
            TestPassword = Microsoft.VisualBasic.Split(tstr, vbCrLf)(1)
        End If

        ' The adapter enumeration is hashed and uppercased, so one machine always yields the same
        ' code. The same code goes into the request and into the date string the reply is checked
        ' against.
        tocodestring = MD5Encode(elaregister.EnumNetworkAdapters()).ToUpper
        postString = "<?xml version=""1.0"" encoding=""UTF-8""?>" + vbCrLf + "<Requests>" + vbCrLf + "<Method>smartshoot.userlogin</Method>" + vbCrLf + "<Version></Version>" + vbCrLf + "<Username>" + TestUser + "</Username>" + vbCrLf + "<Password>" + TestPassword + "</Password>" + vbCrLf + "<UniqueCode>" + tocodestring + "</UniqueCode>" + vbCrLf + "</Requests>"

        LoginClient = New Net.WebClient

        ' Month and day are not zero padded, so a single-digit month or day appears as one digit.
        ' The server's code must be built the same way for the comparison to match.
        datestr = "SALT_PLACEHOLDER" + CStr(Now.Year) + "-" + CStr(Now.Month) + "-" + CStr(Now.Day) + tocodestring
        nowdate = Now().Date

        ' UTF-8 encoding and the text/xml content type agree with the XML declaration at the head
        ' of the request body.
        LoginClient.Encoding = System.Text.Encoding.UTF8
        LoginClient.Headers(System.Net.HttpRequestHeader.ContentType) = "text/xml"
        Try
            ' The current time is appended to the query string, so each request URL differs from
            ' the last.
            result = LoginClient.UploadString(New System.Uri("http://www.license-server.example/api.asp?" + Now.ToString()), postString)

            loginxml.LoadXml(result)

            If loginxml.SelectSingleNode("//Responses/Code").InnerText.ToString = MD5Encode(datestr) Then

                ' The ExpireDate text is converted to Date implicitly. totaldays is the whole days
                ' left from today, e.g. 10 for an expiry ten days ahead, and it replaces the "[d]"
                ' marker in PorductTitle.
                expdate = loginxml.SelectSingleNode("//Responses/ExpireDate").InnerText
                totaldays = expdate.Subtract(Now().Date).TotalDays
                PorductTitle = Replace(PorductTitle, "[d]", totaldays.ToString())
                TestCompany = loginxml.SelectSingleNode("//Responses/Company").InnerText

                ' A file holding only user and password has 2 lines, and this append grows it to
                ' 4, with the adapter code and the company on lines three and four. On later runs
                ' the count is 4, so nothing is appended again.
                If curlineCnt < 4 Then
                    System.IO.File.AppendAllText(Application.StartupPath + "/info.ini", vbCrLf + tocodestring + vbCrLf + TestCompany)
                End If
                Reged = True

            Else
                ' When the reply is rejected, info.ini is deleted, so the next start shows the
                ' login dialog again. The server's Msg is shown if it has text, otherwise a
                ' generic message.
                If System.IO.File.Exists(Application.StartupPath + "/info.ini") Then
                    System.IO.File.Delete(Application.StartupPath + "/info.ini")
                End If


                strError = loginxml.SelectSingleNode("//Responses/Msg").InnerText

                If strError <> "" Then
                    MsgBox(strError, MsgBoxStyle.Exclamation)
                Else
                    MsgBox("Registor error:", MsgBoxStyle.Exclamation)
                End If
                Me.Dispose()
            End If

            LoginClient.Dispose()
        Catch ex As Exception

            ' Network failures, a reply that is not XML, a missing response node or a date that
            ' cannot be converted all end here with the same connection message.
            MsgBox(Error_connection_Message, MsgBoxStyle.Exclamation)
            Me.Dispose()
            Reged = False
        End Try
        If Reged = False Then
            Me.Dispose()
        End If
        IsTrialAccount = True

        regtimer.Start()

        Return Reged
    End Function

    ''' <summary>
    ''' For a trial account the online login is run directly. Otherwise the user is asked whether to
    ''' activate: Yes opens the Activation dialog and, on OK, runs CheckReg again, which rereads
    ''' SS_Register. No goes to the online login. CheckReg calls back into this method when its key
    ''' check fails, so the two keep alternating until a key passes or the dialog is cancelled.
    ''' </summary>
    Public Function AskForReg() As Boolean
        Me.TopMost = True

        If IsTrialAccount Then
            Return CheckRegONLINE()
        Else
            If MsgBox(My.Resources.NeedTrial, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim ac As Activation = New Activation()
                ac.StartPosition = FormStartPosition.CenterScreen
                If ac.ShowDialog() = DialogResult.OK Then
                    Return CheckReg()
                Else
                    Me.Enabled = False
                    Me.Dispose()
                End If
            Else
                Return CheckRegONLINE()
            End If
            Me.TopMost = False
            Return False
        End If
    End Function


    ''' <summary>
    ''' Scanning needs an opened paper; otherwise the user is asked to open one. The form is added
    ''' as a message filter only once, guarded by IsMsgfilterOn, because TWAIN reports back through
    ''' window messages that PreFilterMessage picks up. A fresh cache is created for each scan, and
    ''' its completion event triggers OnAllScannedImageProcessed.
    ''' </summary>
    Public Sub doscan()
        If IsFileOpened Then

            MainTabControl.SelectTab(1)
            tw.Init(Me.Handle)

            If Not IsMsgfilterOn Then
                IsMsgfilterOn = True
                Application.AddMessageFilter(Me)
            End If

            If SplitContainer9.Panel1Collapsed Then
                ShowScanningProgress()
            End If

            readresult.Text = My.Resources.Text8
            readresult.Visible = True

            CurrentCache = New CacheController(MaxTempImgAllow, False)
            AddHandler CurrentCache.OnTaskCompleted, AddressOf OnAllScannedImageProcessed
            waitingquireCallback = True


            tw.Acquire(TwSS.TwSS_A4, 1)

        Else
            AskToOpenFile()
        End If
    End Sub

    ''' <summary>
    ''' Message &amp;H114 goes straight to WizardHandler and is consumed. Every other message is
    ''' offered to the TWAIN source, and TwainCommand.Not means it belongs to normal window
    ''' dispatch.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        If m.Msg = &H114 Then
            Dim wParam As IntPtr = m.WParam
            Dim lParam As IntPtr = m.LParam
            WizardHandler.HandleCmd(wParam.ToInt32(), lParam.ToInt32())
            Return True
        End If

        Dim cmd As TwainCommand = tw.PassMessage(m)

        If cmd = TwainCommand.Not Then
            Return False
        End If

        ' TWAIN commands are acted on only while the filter flag is set. CloseOk, CloseCancel and
        ' XferDone close the source and end the scan. TransferReady starts pulling images through
        ' ImageFromScanner and ends the scan only if that start fails. Failure is consumed, and
        ' DeviceEvent falls through to return False.
        If IsMsgfilterOn Then
            Select Case cmd
                Case TwainCommand.Failure
                    Return True
                Case TwainCommand.CloseOk
                    tw.CloseSrc()
                    EndingScan()
                    Return True
                Case TwainCommand.CloseCancel
                    tw.CloseSrc()
                    EndingScan()
                    Return True
                Case TwainCommand.DeviceEvent
                Case TwainCommand.TransferReady
                    Debug.WriteLine("TransferReady")

                    If (Not tw.TransferPictures(AddressOf ImageFromScanner)) Then
                        tw.CloseSrc()
                        EndingScan()
                    End If
                    Return True
                Case TwainCommand.XferDone
                    tw.CloseSrc()
                    EndingScan()
                    Return True

            End Select
        End If

        Return False

    End Function

    ''' <summary>
    ''' Undoes what doscan set up: it re-enables the form, closes the source, tells the cache that
    ''' no more images will come, and removes the message filter.
    ''' </summary>
    Private Sub EndingScan()
        Me.Enabled = True
        tw.CloseSrc()
        CurrentCache.IsScanningEnd = True
        IsMsgfilterOn = False
        Application.RemoveMessageFilter(Me)
    End Sub

    ''' <summary>
    ''' Each scanned page is pushed into the cache. While more pages follow, PushCallback is handed
    ''' over so the next transfer starts only after the cache has handled this image. For the last
    ''' page the transfer is ended and the source closed before the push, and no callback is given.
    ''' </summary>
    Public Sub ImageFromScanner(ByRef image As Bitmap, ByVal hasNext As Boolean)
        Dim cb As DataStripe.ActionDoneDelegate = Nothing
        If hasNext Then
            cb = AddressOf PushCallback
        Else
            tw.TransferPicturesEnd()
            tw.CloseSrc()
        End If
        CurrentCache.Push(image, 0, cb)

    End Sub

    Public Sub PushCallback(ByVal par As Integer)
        tw.TransferPictures(AddressOf ImageFromScanner)
    End Sub

    ''' <summary>
    ''' Called once the cache finishes all queued images: the error counts are rebuilt and the page
    ''' strip is reset to page 1.
    ''' </summary>
    Public Sub OnAllScannedImageProcessed(ByVal par As Integer)
        ReCountErrors()
        PrepareForPage(1)
    End Sub

    ''' <summary>
    ''' Builds a strip of 60-pixel slots in Panel7, numbered 0 to TotalTempate+1. Slot 0 shows the
    ''' current row ID, the middle slots show the template pages, and the last slot shows the next
    ''' ID. With 2 templates there are 4 slots at x 3, 63, 123 and 183, with an arrow after each
    ''' slot except the last.
    ''' </summary>
    Public Sub SetScanIconReady()
        Debug.Assert(mydatagrid.RowCount > 0)
        Panel7.Controls.Clear()
        Dim idicon As PictureBox
        Dim nexticon As PictureBox

        Dim curID As Integer
        ' With only the new-row placeholder present, the ID is 0. Otherwise the ID comes from the
        ' row just above the placeholder, and its cell text is converted to Integer.
        If mydatagrid.RowCount = 1 Then
            curID = 0
        Else
            curID = mydatagrid.Rows(mydatagrid.RowCount - 2).Cells(0).Value.ToString
        End If

        Dim i As Integer = 0
        For i = 0 To CurPaperConfig.TotalTempate + 1
            Dim pagetitle As Label = New Label
            pagetitle.Name = "page_tit_" + i.ToString
            pagetitle.Location = New Point(60 * i + 3, 5)
            pagetitle.Size = New Size(60, 20)

            idicon = New System.Windows.Forms.PictureBox
            idicon.Name = "page_icon_" + i.ToString
            idicon.Size = New System.Drawing.Size(24, 24)
            idicon.Location = New Point(60 * i + 10, 20)

            nexticon = New System.Windows.Forms.PictureBox
            nexticon.Size = New System.Drawing.Size(15, 19)
            ' Each arrow sits 10 pixels before the next slot begins, e.g. x 50 for slot 0.
            nexticon.Location = New Point(60 * (i + 1) - 10, 25)
            nexticon.Image = My.Resources.scanfornextpage

            If i = 0 Then
                pagetitle.Text = "ID " + curID.ToString
                idicon.Image = My.Resources.scanidicon
            ElseIf i = CurPaperConfig.TotalTempate + 1 Then
                pagetitle.Text = "ID " + (curID + 1).ToString()
                idicon.Image = My.Resources.scaniconnewrow
            Else
                pagetitle.Text = String.Format(My.Resources.Template5, i)
                idicon.Cursor = Windows.Forms.Cursors.Hand
                idicon.Image = My.Resources.waitforscan
            End If
            Panel7.Controls.Add(idicon)
            Panel7.Controls.Add(pagetitle)
            If i < CurPaperConfig.TotalTempate + 1 Then Panel7.Controls.Add(nexticon)
        Next
        ' curID, a row ID, is passed where PrepareForPage expects a page number, so the icons
        ' reflect how that ID compares with pages 1 to TotalTempate.
        PrepareForPage(curID)
        ScanIconReady = True
    End Sub

    ''' <summary>
    ''' Marks page PageID's scan icon as the page being scanned, the pages before it as done and
    ''' the pages after it as waiting.
    ''' </summary>
    Public Sub PrepareForPage(ByVal PageID As Integer)
        ' Pages whose icon or title is not found in Panel7 are skipped, which happens when the
        ' strip has not been built yet. A PageID of 0 leaves every page waiting, and a PageID
        ' above TotalTempate marks every page done.
        For i As Integer = 1 To CurPaperConfig.TotalTempate
            Dim icons() As Control = Panel7.Controls.Find("page_icon_" & i, False)
            Dim titles() As Control = Panel7.Controls.Find("page_tit_" & i, False)
            If icons.Length = 0 Or titles.Length = 0 Then Continue For
            If i < PageID Then
                CType(icons(0), PictureBox).Image = My.Resources.ok1
            ElseIf i = PageID Then
                CType(icons(0), PictureBox).Image = My.Resources.scanning
            Else
                CType(icons(0), PictureBox).Image = My.Resources.waitforscan
            End If
            titles(0).ForeColor = If(i = PageID, Color.Red, Color.Black)
        Next
    End Sub

    Public Sub ShowScanningProgress()
        SplitContainer9.Panel1Collapsed = False
        SetScanIconReady()
        ' ScanningPageID is kept at least 1, e.g. a CurrentPageID of 0 gives 1. The icons are then
        ' set again with CurrentPageID, after SetScanIconReady has already set them once.
        ScanningPageID = Math.Max(CurrentPageID, 1)
        PrepareForPage(CurrentPageID)
    End Sub


    ''' <summary>
    ''' Prepares a DataStripe for page ScanningPageID and picks its grid row. It then advances the
    ''' page counter and runs recognition on a BackgroundWorker. The result returns through
    ''' OMRWorker_RunWorkerCompleted to AfterDataCap.
    ''' </summary>
    Public Sub CaptureData(ByRef ImgData As Bitmap, ByVal savefile As Boolean, ByVal RowIndex As Integer, Optional ShareRamPosID As Integer = -1, Optional ByVal callback As DataStripe.ActionDoneDelegate = Nothing)

        SyncLock "TotalPut"
            ' TotalPut counts sheets handed to recognition; TotalRead in AfterDataCap counts the
            ' ones finished.
            TotalPut += 1
        End SyncLock


        ShowErr("")

        ' Page numbers start at 1 while Template is zero based, so page 1 uses Template(0). The
        ' stripe gets one cell per question on that page.
        Dim CurrentDataStripe = New DataStripe(CurPaperConfig.Template(ScanningPageID - 1).TotalQue)

        CurrentDataStripe.ImgData = ImgData
        CurrentDataStripe.Savefile = savefile
        CurrentDataStripe.TimeStart = Now()
        CurrentDataStripe.Paper = CurPaperConfig
        CurrentDataStripe.BelongsToPage = ScanningPageID
        CurrentDataStripe.ShareRamPosID = ShareRamPosID
        CurrentDataStripe.AfterCaptureing = callback
        CurrentDataStripe.NeedCovertToBlack = NeedCovertToBlack
        CurrentDataStripe.SaveAsColor = SaveAsColor
        CurrentDataStripe.BarcodeBrightness = BarcodeBrightness

        Dim cellstartID As Integer = GetAbsStartIndex(ScanningPageID)
        ' Cell titles are grid column names starting at the page's first column, e.g. start 4 with
        ' 3 questions titles the cells from columns 4 to 6.
        For i As Integer = cellstartID To CurrentDataStripe.Cell.Length + cellstartID - 1
            CurrentDataStripe.Cell(i - cellstartID).Title = Me.mydatagrid.Columns(i).Name

        Next

        If RowIndex >= 0 Then

            CurrentDataStripe.RowID = mydatagrid.Rows(RowIndex).Cells(0).Value.ToString()

            ' start_x and start_y hold comma-separated origins, one per page, and page N takes
            ' element N-1, e.g. "120,118" gives 118 for page 2. Numeric text in dx, dy and rt adds
            ' to the offsets and the angle.
            Dim start As Point = New Point(Split(mydatagrid.Rows(RowIndex).Cells(1).Value.ToString(), ",")(ScanningPageID - 1), Split(mydatagrid.Rows(RowIndex).Cells(2).Value.ToString(), ",")(ScanningPageID - 1))
            If IsNumeric(Me.dx.Text) Then start.X += CInt(Me.dx.Text)
            If IsNumeric(Me.dy.Text) Then start.Y += CInt(Me.dy.Text)

            CurrentDataStripe.IsNewRow = False
            CurrentDataStripe._OriginFound = start
            CurrentDataStripe.RowIndexInDataGrid = RowIndex
            If IsNumeric(Me.rt.Text) Then CurrentDataStripe.AddAngle = Double.Parse(Me.rt.Text)

            mydatagrid.Rows(RowIndex).ReadOnly = False
        Else
            ' A stripe is new here, so its index is -1. Only page 1 adds a grid row and raises the
            ' max ID. Later pages write to RowCount-2, the last real row above the new-row
            ' placeholder.
            If CurrentDataStripe.RowIndexInDataGrid = -1 Then
                If ScanningPageID = 1 Then
                    mydatagrid.Rows.Add()
                    CurDataGridMaxID = CurDataGridMaxID + 1
                End If

            End If

            CurrentDataStripe.RowIndexInDataGrid = mydatagrid.RowCount - 2
            CurrentDataStripe.RowID = CurDataGridMaxID
            mydatagrid.Rows(CurrentDataStripe.RowIndexInDataGrid).Cells(0).Value = CurDataGridMaxID.ToString
        End If

        ScanningPageID += 1

        ' The page counter wraps, e.g. with 3 templates page 3 is followed by page 1.
        If ScanningPageID > CurPaperConfig.TotalTempate Then ScanningPageID = 1

        Dim task As BackgroundWorker = New BackgroundWorker
        task.WorkerReportsProgress = True

        ' Each worker stays in WorkerList until its completion handler removes it.
        WorkerList.AddLast(task)

        AddHandler task.ProgressChanged, AddressOf OMRWorker_ProgressChanged
        AddHandler task.DoWork, AddressOf OMRWorker_DoWork
        AddHandler task.RunWorkerCompleted, AddressOf OMRWorker_RunWorkerCompleted
        omrprogressbar.Visible = True
        task.RunWorkerAsync(CurrentDataStripe)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once recognition finishes. For a new row it scrolls to the bottom and,
    ''' past page 1, to the page's columns. It then applies the stop conditions, writes the values
    ''' and tags, stores the origin, and invokes the stripe's callback.
    ''' </summary>
    Public Sub AfterDataCap(ByRef datarow As DataStripe)

        Dim colstartindex As Integer = GetAbsStartIndex(datarow.BelongsToPage)
        If datarow.IsNewRow Then
            mydatagrid.FirstDisplayedScrollingRowIndex = mydatagrid.Rows.Count - 1
            If datarow.BelongsToPage > 1 Then mydatagrid.FirstDisplayedScrollingColumnIndex = colstartindex - 1
            PrepareForPage(datarow.BelongsToPage)

        End If

        datarow.TimeEnd = Now()

        ' The rotation is shown negated, and both values are rounded to four decimal places.
        readresult.Text = String.Format(My.Resources.Text5, Math.Round(-datarow.RoateAngle, 4), Math.Round(datarow.ShiftPercent, 4))


        readresult.Visible = True
        ' The stop conditions are checked on each sheet read; one whose event is a pause asks
        ' whether to go on.
        If EventTable IsNot Nothing Then
            For Each dc As DataCell In datarow.Cell
                ' The value is mapped to the same blank and duplicate strings the grid shows, so
                ' conditions written against them match. Only action code 1 pauses; code 2 is not
                ' acted on here.
                If DoEventFiltering(mydatagrid.Columns(dc.Title).HeaderText, If(dc.IsBlank, blankString, If(dc.IsDuplicate, dupString, dc.Data)), 0) = 1 Then datarow.HasPaused = True
            Next
        End If
        If datarow.HasPaused Then
            If MsgBox(My.Resources.Msg2, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                datarow.HasPaused = False
            Else
                ' Answering No clears IsScanning while the stripe stays marked as paused.
                IsScanning = False
            End If
        End If

        Dim curIndex As Integer = 0
        ' Cells are written from the page's start column in order, e.g. start 7 puts the third
        ' cell in column 9. Image cells get the placeholder image instead of data.
        For Each dc As DataCell In datarow.Cell

            If dc.Type <> DataCell.DataType.image Then
                If dc.IsBlank Then
                    mydatagrid.Rows(datarow.RowIndexInDataGrid).Cells(colstartindex + curIndex).Value = blankString
                ElseIf dc.IsDuplicate Then
                    mydatagrid.Rows(datarow.RowIndexInDataGrid).Cells(colstartindex + curIndex).Value = dupString
                Else
                    mydatagrid.Rows(datarow.RowIndexInDataGrid).Cells(colstartindex + curIndex).Value = dc.Data
                End If


            Else
                mydatagrid.Rows(datarow.RowIndexInDataGrid).Cells(colstartindex + curIndex).Value = My.Resources.image

            End If

            If Not dc.Tag Is Nothing Then
                mydatagrid.Rows(datarow.RowIndexInDataGrid).Cells(colstartindex + curIndex).Tag = dc.Tag
            End If
            curIndex += 1
        Next
        mydatagrid.Rows(datarow.RowIndexInDataGrid).ReadOnly = False
        ' The origin found on this page is stored for the row, so a rescan can start from it.
        SetDeltaValue(datarow.RowIndexInDataGrid, datarow.BelongsToPage, datarow.OriginFound.X, datarow.OriginFound.Y)

        SyncLock "TotalRead"
            TotalRead += 1
        End SyncLock
        ' The callback gets ShareRamPosID; in the scanner path this is PushCallback, which starts
        ' the next transfer.
        If Not datarow.AfterCaptureing Is Nothing Then datarow.AfterCaptureing.Invoke(datarow.ShareRamPosID)

    End Sub

    ''' <summary>
    ''' Runs on a pool thread with the stripe as argument. The worker is passed along so CaptData
    ''' can report progress, and its return value becomes e.Result.
    ''' </summary>
    Private Sub OMRWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim dc As DataCapture = New DataCapture
        e.Result = dc.CaptData(e.Argument, sender)

    End Sub

    Private Sub OMRWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        omrprogressbar.Value = e.ProgressPercentage
    End Sub


    ''' <summary>
    ''' On error AfterDataCap is skipped, so the stripe's callback is not invoked for that sheet.
    ''' </summary>
    Private Sub OMRWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If e.Error Is Nothing Then
            AfterDataCap(e.Result)
        Else
            ShowErr(e.Error.Message)
        End If
        omrprogressbar.Visible = False
        WorkerList.Remove(CType(sender, BackgroundWorker))

    End Sub

    ''' <summary>
    ''' Each EventTable entry holds the question title at 1, the operator at 2, the operand at 3 and
    ''' the action at 4. The first entry that matches returns its action code; 0 means no entry
    ''' matched.
    ''' </summary>
    Public Function DoEventFiltering(ByVal QueName As String, ByVal QueValue As String, ByVal CurErrorNo As Integer) As Integer
        For i As Integer = 0 To EventTable.Length - 1
            If EventTable(i).Length > 1 Then
                If EventTable(i)(1) = QueName Then


                    ' Greater-than and less-than rules compare as numbers, e.g. operand 3 with
                    ' value 5 fires the greater-than rule. A value that is not numeric returns 0
                    ' at once, so no later entry is checked.
                    If EventTable(i)(2) = My.Resources.Spe5 Or EventTable(i)(2) = My.Resources.Spe6 Then
                        If Not IsNumeric(QueValue) Then Return 0
                        If EventTable(i)(2) = My.Resources.Spe5 Then
                            If CDbl(QueValue) > CDbl(EventTable(i)(3)) Then
                                Return GetAction(EventTable(i)(4))
                            End If
                        ElseIf EventTable(i)(2) = My.Resources.Spe6 Then
                            If CDbl(QueValue) < CDbl(EventTable(i)(3)) Then
                                Return GetAction(EventTable(i)(4))
                            End If
                        End If



                    ElseIf EventTable(i)(2) = My.Resources.Spe7 Then
                        ' When the operand is one of the type keywords, the equals and not-equals
                        ' operators test whether the whole value is of that character type.
                        ' Otherwise they compare the strings exactly.
                        If InStr(My.Resources.Spe11 + "," + My.Resources.Spe12 + "," + My.Resources.Spe13, EventTable(i)(3)) > 0 Then
                            If GetTypeValid(QueValue, EventTable(i)(3)) = True Then
                                Return GetAction(EventTable(i)(4))
                            End If
                        ElseIf EventTable(i)(3) = QueValue Then
                            Return GetAction(EventTable(i)(4))

                        End If
                    ElseIf EventTable(i)(2) = My.Resources.Spe8 Then
                        If InStr(My.Resources.Spe11 + "," + My.Resources.Spe12 + "," + My.Resources.Spe13, EventTable(i)(3)) > 0 Then
                            If GetTypeValid(QueValue, EventTable(i)(3)) = False Then
                                Return GetAction(EventTable(i)(4))
                            End If
                        ElseIf EventTable(i)(3) <> QueValue Then
                            Return GetAction(EventTable(i)(4))
                        End If
                    ElseIf EventTable(i)(2) = My.Resources.Spe9 Then
                        ' The contains and does-not-contain operators test a type keyword with
                        ' CheckIncludeType, any character of that class. Other operands are tested
                        ' as substrings with InStr.
                        If InStr(My.Resources.Spe11 + "," + My.Resources.Spe12 + "," + My.Resources.Spe13, EventTable(i)(3)) > 0 Then
                            If CheckIncludeType(QueValue, EventTable(i)(3)) = True Then
                                Return GetAction(EventTable(i)(4))
                            End If
                        ElseIf InStr(QueValue, EventTable(i)(3)) > 0 Then
                            Return GetAction(EventTable(i)(4))
                        End If
                    ElseIf EventTable(i)(2) = My.Resources.Spe10 Then
                        If InStr(My.Resources.Spe11 + "," + My.Resources.Spe12 + "," + My.Resources.Spe13, EventTable(i)(3)) > 0 Then
                            If CheckIncludeType(QueValue, EventTable(i)(3)) = False Then
                                Return GetAction(EventTable(i)(4))
                            End If
                        ElseIf InStr(QueValue, EventTable(i)(3)) <= 0 Then
                            Return GetAction(EventTable(i)(4))
                        End If

                    End If

                End If
            End If


        Next
        Return 0
    End Function

    ''' <summary>
    ''' Spe14 maps to 1, which AfterDataCap treats as a pause, Spe15 maps to 2, and any other text
    ''' maps to 0.
    ''' </summary>
    Public Function GetAction(ByVal Action As String) As Integer
        If Action = My.Resources.Spe14 Then
            Return 1
        ElseIf Action = My.Resources.Spe15 Then
            Return 2
        End If
        Return 0
    End Function

    ''' <summary>
    ''' True when the value has at least one digit, one letter a to z in either case, or one of
    ''' either. For example "ab3" has a digit. An empty value gives False.
    ''' </summary>
    Public Function CheckIncludeType(ByVal QueValue As String, ByVal Type As String) As Boolean
        Select Case Type
            Case My.Resources.Spe11
                If Regex.Match(QueValue, "[0-9]", RegexOptions.IgnoreCase).Success Then Return True
            Case My.Resources.Spe12
                If Regex.Match(QueValue, "[a-z]", RegexOptions.IgnoreCase).Success Then Return True
            Case My.Resources.Spe13
                If Regex.Match(QueValue, "[0-9a-z]", RegexOptions.IgnoreCase).Success Then Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' True when the whole value fits the class: numeric by IsNumeric, letters only, or word
    ''' characters only, where \w also admits underscore and non-Latin letters. An unknown type
    ''' gives True. An empty value passes the letter and word checks but fails the numeric one.
    ''' </summary>
    Public Function GetTypeValid(ByVal QueValue As String, ByVal Type As String) As Boolean
        Select Case Type
            Case My.Resources.Spe11
                If Not IsNumeric(QueValue) Then Return False
            Case My.Resources.Spe12
                If Regex.Match(QueValue, "([^a-z])", RegexOptions.IgnoreCase).Success Then Return False
            Case My.Resources.Spe13
                If Regex.Match(QueValue, "([^\w])", RegexOptions.IgnoreCase).Success Then Return False
        End Select
        Return True
    End Function


End Class
