' Handles setting answers in the grid, switching between whole-paper and error-only viewing,
' building the error list, and toggling the layout. SetValue finds a grid row either by its index
' or by the ID in column 0. It normalises the answer string according to the question's configured
' type, writes it to the cell, and stores ConvertToBin's ordinal codes in the cell Tag.
' CallErrorMode either reuses an existing list.xml or starts a BackgroundWorker whose DoWork runs
' CreateErrorList, while the modal GlobalProgress dialog shows its progress. The completion
' handler then switches to error mode, closes the dialog and re-enables the form. The cancel
' handler, the worker and the completion handler all share the ErrorWorkCancelled flag.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports ReportPluginAPI
Imports System.Xml
Imports OleDb
Imports Microsoft.VisualBasic.FileIO
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter '添加键盘鼠标过滤接口实现

#Region "Provides Interfaces"
    ''' <summary>
    ''' Returns True only when a target row is found and the write finishes without an exception.
    ''' With IsIndex, RowID is taken directly as a grid row index; otherwise it is the ID stored in
    ''' column 0 and is searched for. The last grid row (RowCount - 1) is never searched.
    ''' </summary>
    Public Function SetValue(ByVal IsIndex As Boolean, ByVal RowID As Integer, ByVal QueIndex As Integer, ByVal value As String, Optional ByVal FocusedOnIt As Boolean = False) As Boolean
        SetValue = False
        ' RowID doubles as a guess for the row position, clamped to RowCount - 2 so the search
        ' starts inside the data rows.
        Dim lastrowid As Integer = RowID
        Dim targetRow As Integer = -1
        If IsIndex Then
            targetRow = RowID
        End If
        ' Turns the page-relative question index into an absolute one. After this, QueIndex - 1
        ' indexes StructureRow.Cell and QueIndex + 3 is the grid column. For example, if
        ' GetAbsStartIndex returns 10 and QueIndex is 2, it becomes 8, so config cell 7 and grid
        ' column 11 are used.
        QueIndex = GetAbsStartIndex(CurrentPageID) - 4 + QueIndex
        If IsIndex = False Then
            If RowID > mydatagrid.RowCount - 2 Then
                lastrowid = mydatagrid.RowCount - 2
            End If
            ' Relies on the IDs in column 0 ascending. If the ID at the start row is larger than
            ' RowID, the walk goes backward and stops as soon as an ID drops below RowID;
            ' otherwise it goes forward and stops once an ID exceeds RowID.
            If CInt(mydatagrid.Rows(lastrowid).Cells(0).Value.ToString) > RowID Then
                For i = lastrowid To 0 Step -1
                    If CInt(mydatagrid.Rows(i).Cells(0).Value.ToString) < RowID Then
                        targetRow = -1
                        Exit For
                    Else
                        If CInt(mydatagrid.Rows(i).Cells(0).Value.ToString) = RowID Then
                            targetRow = i
                            Exit For
                        End If
                    End If
                Next
            Else
                For i = lastrowid To mydatagrid.RowCount - 2
                    If CInt(mydatagrid.Rows(i).Cells(0).Value.ToString) > RowID Then
                        targetRow = -1
                        Exit For
                    Else
                        If CInt(mydatagrid.Rows(i).Cells(0).Value.ToString) = RowID Then
                            targetRow = i
                            Exit For
                        End If
                    End If
                Next
            End If
            ' A full linear scan from the top catches IDs the directional walk missed, for example
            ' when the IDs are not in order.
            If targetRow = -1 Then
                For index = 0 To mydatagrid.RowCount - 2
                    If CInt(mydatagrid.Rows(index).Cells(0).Value.ToString) = RowID Then
                        targetRow = index
                        Exit For
                    End If
                Next
            End If
        End If

        If Not targetRow = -1 Then
            Try
                SetValue = True
                ' An empty answer is stored as the blankString marker rather than as empty text.
                If value = "" Then
                    value = blankString
                ElseIf Split(value, ";").Length > 2 And CurPaperConfig.StructureRow.Cell(QueIndex - 1).Type = DataCell.DataType.choice Then
                    value = dupString
                ElseIf CurPaperConfig.StructureRow.Cell(QueIndex - 1).Type = DataCell.DataType.multi Then
                    ' Each ";" separator becomes a comma and the final character is dropped, so
                    ' "A;C;" becomes "A,C,", then "A,C".
                    value = Replace(value, ";", ",")
                    value = value.Substring(0, Len(value) - 1)
                ElseIf CurPaperConfig.StructureRow.Cell(QueIndex - 1).Type = DataCell.DataType.combine Then
                    mydatagrid.Rows(targetRow).Cells(QueIndex + 3).Tag = value

                    ' A combine value is a list of "label*answer;" links joined by "//". Once ";/"
                    ' is collapsed, any remaining ";" means a link carried more than one answer,
                    ' giving dupString.
                    If InStr(Replace(value, ";/", "/"), ";") > 0 Then
                        value = dupString
                    Else
                        ' For example, "x*A;//y*B;//" splits into "x*A;", "y*B;" and an empty
                        ' piece; the answers give "AB". A link whose answer part does not split
                        ' into exactly two pieces on ";" makes the whole value blankString.
                        Dim links As String() = Split(value, "//")
                        Dim resultstring As String = ""
                        For Each link As String In links
                            If Not link = "" Then
                                If Split(Split(link, "*")(1), ";").Length = 2 Then
                                    resultstring += Split(Split(link, "*")(1), ";")(0)
                                Else
                                    resultstring = blankString
                                    Exit For
                                End If
                            End If
                        Next
                        value = resultstring
                    End If
                Else
                    ' Every other type keeps only the text before the first ";", so "B;" becomes
                    ' "B".
                    value = Split(value, ";")(0)
                End If
                mydatagrid.Rows(targetRow).Cells(QueIndex + 3).Value = value
                ' The Tag holds the ordinal codes of the normalised value, looked up in the same
                ' config cell (QueIndex - 1) used above.
                mydatagrid.Rows(targetRow).Cells(QueIndex + 3).Tag = ConvertToBin(value, QueIndex - 1)
                If FocusedOnIt Then
                    mydatagrid.CurrentCell = mydatagrid.Rows(targetRow).Cells(QueIndex + 3)
                End If
            Catch ex As Exception
                ' Any exception during normalisation or the cell writes turns the result back to
                ' False, even though a row was found.
                SetValue = False
            End Try
        End If
    End Function
    ''' <summary>
    ''' Maps each ";"-separated answer to its 1-based position in the cell's comma-separated
    ''' DefaultValues, followed by "#". For example, with DefaultValues "A,B,C,D", the string "B;D"
    ''' gives "2#4#". Answers not in the list and empty pieces add nothing.
    ''' </summary>
    Function ConvertToBin(ByVal str As String, ByVal QueIndex As Integer) As String
        ConvertToBin = ""
        Dim ansList() As String = Split(CurPaperConfig.StructureRow.Cell(QueIndex).DefaultValues, ",")
        For Each s As String In Split(str, ";")
            If Not s = "" Then
                For i = 0 To ansList.Length - 1
                    If s = ansList(i) Then
                        ConvertToBin = ConvertToBin + (i + 1).ToString + "#"
                        Exit For
                    End If
                Next
            End If
        Next
    End Function
#End Region

#Region "Provide Switch Errormode and normal mode"
    ''' <summary>
    ''' Puts the check image on whichever of the two mode menu items matches n, then passes n on to
    ''' TellFlashMode after the splitter has been adjusted.
    ''' </summary>
    Sub ShowErrorMode(ByVal n As Integer)
        Me.ShowErrorsOnlyToolStripMenuItem.Image = If(n = PLAYERMODE.ERROR, My.Resources.ok1, Nothing)
        Me.ShowWholePaperToolStripMenuItem.Image = If(n = PLAYERMODE.ALL, My.Resources.ok1, Nothing)
        ' The splitter is kept at least 400 wide, and at least 800 in error mode when the panels
        ' sit side by side.
        If Me.SplitContainer1.SplitterDistance < 400 Then
            Me.SplitContainer1.SplitterDistance = 400
        End If
        If n = PLAYERMODE.ERROR And Me.SplitContainer1.Orientation = Orientation.Vertical Then
            If Me.SplitContainer1.SplitterDistance < 800 Then
                Me.SplitContainer1.SplitterDistance = 800
            End If
        End If
        TellFlashMode(n)
    End Sub
    ''' <summary>
    ''' Moves the current cell n rows up or down while keeping its column. Moves that would land
    ''' outside rows 0 to RowCount - 2 are ignored; for example, n = -1 on row 0 does nothing.
    ''' </summary>
    Sub JumpRow(ByVal n As Integer)
        If mydatagrid.CurrentCell.RowIndex + n < mydatagrid.RowCount - 1 And mydatagrid.CurrentCell.RowIndex + n >= 0 Then
            mydatagrid.CurrentCell = mydatagrid.Rows(mydatagrid.CurrentCell.RowIndex + n).Cells(mydatagrid.CurrentCell.ColumnIndex)
        End If
    End Sub

    ''' <summary>
    ''' Disables the form and forces a rebuild. The form is re-enabled by
    ''' buildErrorlist_RunWorkerCompleted.
    ''' </summary>
    Sub callbuilterrlist()
        Me.Enabled = False
        ShowErrorMode(PLAYERMODE.ALL)
        CallErrorMode(True)
        viewer.Refresh()
    End Sub
    ''' <summary>
    ''' After confirmation, deletes the two template .tmp files and their jpg images, then marks the
    ''' database as not ready in both the config and the info data. It closes and disposes mdb; if
    ''' that throws, Msg44 is shown but validpage is still reset to "0".
    ''' </summary>
    Sub DeleteTemplate()
        Dim alltemplateCount As Integer = 2
        Dim deletefile As Boolean = False
        If MsgBox(My.Resources.Msg43, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            deletefile = True
            For index As Integer = 1 To alltemplateCount
                ' File.Delete does not throw for a missing file, but other IO errors here are not
                ' caught.
                System.IO.File.Delete(prepaperpath.Text & "\template_p" & index & ".tmp")
                If deletefile Then
                    System.IO.File.Delete(prepaperpath.Text & "\image\template_p" & index & ".jpg")
                End If
            Next
            Try
                CurPaperConfig.DatabaseIsReady = False
                EditInfoData("databaseready", "false")
                If mdb.State = ConnectionState.Open Then
                    mdb.Close()
                End If
                mdb.Dispose()
            Catch ex As Exception
                MsgBox(My.Resources.Msg44)
            End Try
            EditInfoData("validpage", "0")
            MsgBox(My.Resources.Msg45, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Without an open file, it only asks the user to open one. Otherwise the list is rebuilt if
    ''' forced, if list.xml is missing, or if the user chooses Yes at Msg46; when none of these
    ''' apply, the existing list is shown directly.
    ''' </summary>
    Sub CallErrorMode(Optional ByVal forcerebuild As Boolean = False)
        If IsFileOpened = False Then
            AskToOpenFile()
        Else
            MainTabControl.SelectTab(1)
            InitErrorModeViewer()

            Dim needtorebuild As Boolean
            needtorebuild = forcerebuild

            If System.IO.File.Exists(CurPaperConfig.PaperPath & "/image/ErrList/list.xml") And forcerebuild = False Then
                If MsgBox(My.Resources.Msg46, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    needtorebuild = True
                End If
            Else
                needtorebuild = True
            End If

            If needtorebuild Then
                ' The worker and its handlers, including the GlobalProgress cancel hook, are
                ' created once and reused, so repeated calls do not attach duplicate handlers.
                If ErrorlistWorker Is Nothing Then
                    ErrorlistWorker = New System.ComponentModel.BackgroundWorker()
                    ErrorlistWorker.WorkerReportsProgress = True
                    AddHandler ErrorlistWorker.DoWork, AddressOf Me.buildErrorlist_DoWork
                    AddHandler ErrorlistWorker.RunWorkerCompleted, AddressOf Me.buildErrorlist_RunWorkerCompleted
                    AddHandler ErrorlistWorker.ProgressChanged, AddressOf Me.buildErrorlist_ProgressChanged
                    AddHandler GlobalProgress.OnJobCancelled, AddressOf CancelErrorListBuding
                End If
                ' The flag is reset before each run so a previous cancellation does not stop the
                ' new build.
                ErrorWorkCancelled = False
                ErrorlistWorker.RunWorkerAsync()
                ' ShowDialog blocks here until the completion handler sets DialogResult and closes
                ' the dialog.
                GlobalProgress.ShowDialog()
            Else
                ShowErrorMode(PLAYERMODE.ERROR)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only sets the flag. CreateErrorList checks it at the start of each grid row, so cancellation
    ''' takes effect between rows.
    ''' </summary>
    Sub CancelErrorListBuding()
        ErrorWorkCancelled = True
    End Sub

    ''' <summary>
    ''' Creates the player and splits the container in half only the first time, while Panel2 is
    ''' empty; for example, width 1005 with splitter width 5 gives 500. Setting Movie to "" and
    ''' playing before assigning viewerPath makes every call reload the movie.
    ''' </summary>
    Sub InitErrorModeViewer()
        If viewerscontainer.Panel2.Controls.Count = 0 Then
            errormodeviewer = New MyFLashPlayer
            viewerscontainer.Panel2.Controls.Add(errormodeviewer)
            viewerscontainer.Panel2Collapsed = False
            viewerscontainer.SplitterDistance = (viewerscontainer.Width - viewerscontainer.SplitterWidth) / 2
        End If
        errormodeviewer.Movie = ""
        errormodeviewer.Play()
        errormodeviewer.Location = New System.Drawing.Point(0, 0)
        errormodeviewer.Movie = viewerPath
        errormodeviewer.Dock = DockStyle.Fill
    End Sub
    Sub CloseErrorModeViewer()
        If errormodeviewer Is Nothing Then Exit Sub

        ' The splitter position is saved before Panel2 collapses and restored afterwards, so the
        ' viewer layout survives closing the error view.
        Dim oldpos As Integer = viewerscontainer.SplitterDistance
        errormodeviewer.Dispose()
        errormodeviewer = Nothing
        viewerscontainer.Panel2.Controls.Clear()
        viewerscontainer.Panel2Collapsed = True
        viewerscontainer.SplitterDistance = oldpos
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Progress 0 is reported first so the dialog starts empty. A
    ''' failure marks the run as cancelled and deletes the partial list.xml, so the next
    ''' CallErrorMode finds no list and rebuilds.
    ''' </summary>
    Private Sub buildErrorlist_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ErrorlistWorker.ReportProgress(0)
        Try
            CreateErrorList()
        Catch ex As Exception
            ErrorWorkCancelled = True
            If File.Exists(CurPaperConfig.PaperPath & "/image/ErrList/list.xml") Then File.Delete(CurPaperConfig.PaperPath & "/image/ErrList/list.xml")
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the worker's percentage into the dialog's bar and label.
    ''' </summary>
    Private Sub buildErrorlist_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        GlobalProgress.progress.Value = e.ProgressPercentage
        GlobalProgress.percentagelb.Text = e.ProgressPercentage & "%"
    End Sub
    Private Sub buildErrorlist_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Error mode is shown even after a cancelled or failed build; in that case the freshly
        ' created error viewer is closed again.
        ShowErrorMode(PLAYERMODE.ERROR)
        If Not ErrorWorkCancelled Then
            viewer.Refresh()
        Else
            CloseErrorModeViewer()
        End If
        GlobalProgress.DialogResult = Windows.Forms.DialogResult.OK
        GlobalProgress.Close()
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes list.xml piece by piece with AppendAllText. It opens with
    ''' &lt;errorlist&gt;&lt;row&gt;, each change of row ID or page closes the current row and opens
    ''' a new one, each flagged cell appends an &lt;item&gt;, and the file is closed with
    ''' &lt;/row&gt;&lt;firstpagesize&gt;. Cropped answer images go into the same ErrList folder.
    ''' </summary>
    Sub CreateErrorList()
        Dim curPage As Integer = 1
        Dim oldrowid As String = ""
        Dim oldpage As Integer = 0
        Dim temp As Integer = 0
        Dim img As ImageArray = Nothing
        Dim targetimg As ImgProcese = Nothing
        Try
            ' Removal errors are ignored, for example when the folder still holds images; the
            ' folder is recreated just below.
            System.IO.File.Delete(CurPaperConfig.PaperPath & "/image/ErrList/list.xml")
            System.IO.Directory.Delete(CurPaperConfig.PaperPath & "/image/ErrList")
        Catch ex As Exception
        End Try
        ' Column coordinates are set up on first use, when the first entry is still empty.
        If ColCoor(0) = "" Then
            InitColCoor()
        End If
        Directory.CreateDirectory(CurPaperConfig.PaperPath & "/image/ErrList")
        File.AppendAllText(CurPaperConfig.PaperPath & "/image/ErrList/list.xml", "<?xml version=""1.0""?><errorlist><row>")
        For row As Integer = 0 To mydatagrid.RowCount - 2
            ' When cancelled, the half-written list is deleted, and the closing tags at the end
            ' are skipped.
            If ErrorWorkCancelled Then
                System.IO.File.Delete(CurPaperConfig.PaperPath & "/image/ErrList/list.xml")
                Exit For
            End If
            curPage = 1
            ' The grid column is col - 4 and the question index is col - 8. For example, col 12
            ' reads grid column 8 and question 4.
            For col As Integer = 4 To mydatagrid.ColumnCount + 3
                Try
                    curPage = GetAbsPageID(col - 4)
                    Dim forecolor = mydatagrid.Rows(row).Cells(col - 4).Style.BackColor
                    ' Any background colour other than white or pink marks the cell as one to list
                    ' and crop.
                    If Not forecolor = Color.White And Not forecolor = Color.Pink Then
                        ' A new row element and a new source image are started only when the row
                        ' ID or page changes. The previous image is disposed before the next one
                        ' is loaded.
                        If (mydatagrid.Rows(row).Cells(0).Value.ToString <> oldrowid) Or (oldpage <> curPage) Then
                            oldpage = curPage
                            oldrowid = mydatagrid.Rows(row).Cells(0).Value.ToString
                            File.AppendAllText(CurPaperConfig.PaperPath & "/image/ErrList/list.xml", "</row><row><rowid>" & oldrowid & "</rowid>")
                            If System.IO.File.Exists(CurPaperConfig.PaperPath & "/image/img_" & oldrowid & "_p" & curPage & ".jpg") Then
                                If Not img Is Nothing Then img.Dispose()
                                img = New ImageArray(CurPaperConfig.PaperPath & "/image/img_" & oldrowid & "_p" & curPage & ".jpg", True)
                                targetimg = New ImgProcese(img)
                            End If
                        End If
                        ' Cells 1 and 2 hold comma-separated per-page positions. The offset is
                        ' this page's entry minus the template origin; for example, "105,98" on
                        ' page 2 gives 98 - Origin.X.
                        Dim offsetx As Integer = CInt(Split(mydatagrid.Rows(row).Cells(1).Value.ToString, ",")(curPage - 1)) - CurPaperConfig.Template(curPage - 1).Origin.X
                        Dim offsety As Integer = CInt(Split(mydatagrid.Rows(row).Cells(2).Value.ToString, ",")(curPage - 1)) - CurPaperConfig.Template(curPage - 1).Origin.Y
                        ' Each ColCoor entry is "x1,y1,x2,y2". For example, "10,20,110,60" gives
                        ' width 100 and height 40, and the crop below shifts all four values by
                        ' the page offset.
                        Dim coorlist As String() = Split(ColCoor(col - 4 - 4), ",")
                        File.AppendAllText(CurPaperConfig.PaperPath & "/image/ErrList/list.xml", "<item><queid>" & col - 4 - 4 & "</queid><queheader><![CDATA[" & mydatagrid.Columns(col - 4).HeaderText & "]]></queheader><preview><![CDATA[Err_" & oldrowid & "_" & GetQueName(col - 4 - 4) & ".jpg]]></preview><width>" & CInt(coorlist(2)) - CInt(coorlist(0)) & "</width><height>" & CInt(coorlist(3)) - CInt(coorlist(1)) & "</height><atpage>" & curPage & "</atpage></item>")
                        If System.IO.File.Exists(CurPaperConfig.PaperPath & "/image/img_" & oldrowid & "_p" & curPage & ".jpg") Then
                            targetimg.CutToImg(CInt(coorlist(0)) + offsetx, CInt(coorlist(1)) + offsety, CInt(coorlist(2)) + offsetx, CInt(coorlist(3)) + offsety, CurPaperConfig.PaperPath & "/image/ErrList/Err_" & oldrowid & "_" & GetQueName(col - 4 - 4) & ".jpg", True)
                        End If
                    End If
                Catch ex As Exception
                    ' A failure in one cell is reported and the loop continues with the next
                    ' column.
                    ShowErr(ex.Message & "Rowindex= " & col & "  CurPage=" & curPage & "   CurImgID=" & oldrowid)
                End Try

            Next
            If Not ErrorlistWorker Is Nothing Then
                ' The percentage is (row + 3) * 100 / (RowCount + 1). For example, with RowCount
                ' 11, row 0 gives 25 and row 8 gives 92.
                ErrorlistWorker.ReportProgress(((row + 3) * 100) / (3 + mydatagrid.RowCount - 2))
            End If
        Next

        If Not img Is Nothing Then
            img.Dispose()
        End If

        If Not ErrorWorkCancelled Then
            ' The list is completed only when the build was not cancelled, recording the first
            ' template page's question count.
            File.AppendAllText(CurPaperConfig.PaperPath & "/image/ErrList/list.xml", "</row><firstpagesize>" & CurPaperConfig.Template(0).TotalQue & "</firstpagesize></errorlist>")
        End If
    End Sub

    ''' <summary>
    ''' Centres Panel4 inside the panel that contains it.
    ''' </summary>
    Sub SetMaintoCenter()
        Panel4.Left = (SplitContainer2.Panel2.Width - Panel4.Width) / 2
        Panel4.Top = (SplitContainer2.Panel2.Height - Panel4.Height) / 2
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton9.Click, UsersGuideToolStripMenuItem.Click
        CallHelp()


    End Sub
    ''' <summary>
    ''' Opens help.pdf next to the executable through the shell, after turning backslashes into
    ''' forward slashes. Any failure to start it shows Msg47.
    ''' </summary>
    Sub CallHelp()

        Try
            System.Diagnostics.Process.Start(Replace(Application.StartupPath & "/help.pdf", "\", "/"))
        Catch ex As Exception
            MsgBox(My.Resources.Msg47, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the TWAIN source selection dialog, owned by this form's window handle.
    ''' </summary>
    Private Sub SelectScannerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectScannerToolStripMenuItem.Click
        Dim twain As New TwainLib.Twain
        twain.Init(Handle)
        twain.Select("")
    End Sub

    ''' <summary>
    ''' Greys all three setting labels, then makes the given one black.
    ''' </summary>
    Sub SwitchForeColor(ByVal obj As Label)
        set_lb_1.ForeColor = Color.Gray
        set_lb_2.ForeColor = Color.Gray
        set_lb_3.ForeColor = Color.Gray
        obj.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Expects the first control in Panel8 to be the simulation player added by SettingToggle. The
    ''' slider value is divided by 10, so 25 is sent as "mean" = "2.5".
    ''' </summary>
    Sub DemoDefaultValue()
        CType(Panel8.Controls(0), MyFLashPlayer).SetVariable("mean", (Tracknoofmean.Value / 10).ToString)
        SwitchForeColor(set_lb_1)
    End Sub

    ''' <summary>
    ''' Expands or collapses the settings panel, measuring the splitter along height or width
    ''' depending on SplitContainer1's orientation. The simulation player is created and loaded only
    ''' on the first expansion, guarded by IsBoxSimulationLoaded.
    ''' </summary>
    Sub SettingToggle()
        If SplitContainer10.Panel2Collapsed Then
            If SplitContainer1.Orientation = Orientation.Vertical Then
                SplitContainer8.SplitterDistance = SplitContainer8.Height - 276
            Else
                SplitContainer8.SplitterDistance = SplitContainer8.Width - 313
            End If
            SplitContainer10.SplitterDistance = 20
            SplitContainer10.Panel2Collapsed = False
            Button1.Text = "     " & My.Resources.Text41
            Button1.Image = My.Resources.arrow_down_16
            If Not IsBoxSimulationLoaded Then
                IsBoxSimulationLoaded = True
                Dim simvideo As New MyFLashPlayer
                Panel8.Controls.Add(simvideo)
                simvideo.Location = New Point(0, 0)
                simvideo.Movie = Application.StartupPath & "/sim.dll"
                simvideo.Dock = DockStyle.Fill
                DemoDefaultValue()
            End If
        Else
            If SplitContainer1.Orientation = Orientation.Vertical Then
                ' On collapse, only SplitContainer10's first panel is left visible, because the
                ' outer splitter is set to leave exactly its height or width.
                SplitContainer8.SplitterDistance = SplitContainer8.Height - SplitContainer10.Panel1.Height
            Else
                SplitContainer8.SplitterDistance = SplitContainer8.Width - SplitContainer10.Panel1.Width
            End If
            SplitContainer10.Panel2Collapsed = True
            Button1.Text = "     " & My.Resources.Text42
            Button1.Image = My.Resources.arrow_up_16
        End If
    End Sub
    ''' <summary>
    ''' MustOpen forces the conditions panel open even when it is already showing; otherwise each
    ''' call flips its state.
    ''' </summary>
    Sub ToggleCondition(Optional ByVal MustOpen As Boolean = False)
        If SplitContainer12.Panel2Collapsed Or MustOpen Then
            SplitContainer12.Panel2Collapsed = False
            ShowCondi.Image = My.Resources.arrow_forward_16
            ShowCondi.Text = My.Resources.Text43
            SplitContainer11.SplitterDistance = SplitContainer11.Width - 313
        Else
            ShowCondi.Image = My.Resources.arrow_back_16
            ShowCondi.Text = My.Resources.Text44
            SplitContainer12.Panel2Collapsed = True
            SplitContainer11.SplitterDistance = SplitContainer11.Width - 25
            SplitContainer12.Dock = DockStyle.Fill
        End If
    End Sub
    ''' <summary>
    ''' Style 1 and style 2 swap the orientations of the three containers and move the check image
    ''' between the two layout menu items. Any other style changes nothing.
    ''' </summary>
    Sub Layerout(ByVal style As Integer)
        If style = 1 Then
            SplitContainer8.Orientation = Orientation.Horizontal
            SplitContainer1.Orientation = Orientation.Vertical
            If SplitContainer10.Panel2Collapsed Then
                SplitContainer8.SplitterDistance = SplitContainer8.Height - 30
            Else
                SplitContainer8.SplitterDistance = SplitContainer8.Height - 276
            End If
            SplitContainer10.Orientation = Orientation.Horizontal
            udToolStripMenuItem.Image = Nothing
            lrToolStripMenuItem.Image = My.Resources.ok1
            SplitContainer12.Dock = DockStyle.Fill
        ElseIf style = 2 Then
            SplitContainer8.Orientation = Orientation.Vertical
            SplitContainer1.Orientation = Orientation.Horizontal
            If SplitContainer10.Panel2Collapsed Then
                SplitContainer8.SplitterDistance = SplitContainer8.Width - 30
            Else
                SplitContainer8.SplitterDistance = SplitContainer8.Width - 313
            End If
            SplitContainer10.Orientation = Orientation.Vertical
            udToolStripMenuItem.Image = My.Resources.ok1
            lrToolStripMenuItem.Image = Nothing
            SplitContainer12.Dock = DockStyle.Fill
        End If
    End Sub

    ''' <summary>
    ''' Clears the check from all five row-filter menu items.
    ''' </summary>
    Sub UnCheckState()
        ErrorItemsToolStripMenuItem.CheckState = CheckState.Unchecked
        AllRowsToolStripMenuItem.CheckState = CheckState.Unchecked
        BlankItemsToolStripMenuItem.CheckState = CheckState.Unchecked
        DuplicateItemsToolStripMenuItem.CheckState = CheckState.Unchecked
        RandomToolStripMenuItem.CheckState = CheckState.Unchecked
    End Sub
    ''' <summary>
    ''' Stops the auto-selection timer and repaints every data row. The row at GlobalAnsRowIndex
    ''' goes through SetToAns twice, and all other rows go through RefreshRow.
    ''' </summary>
    Sub ClearFootPrint()
        TimerForAutoSelection.Stop()
        For i = 0 To mydatagrid.RowCount - 2
            If i = GlobalAnsRowIndex Then
                SetToAns(i)
                SetToAns(i)
            Else
                RefreshRow(i)
            End If
        Next

    End Sub
#End Region

End Class
