' Opens a paper from its info file and rebuilds the form around it. loadpaper closes the current
' paper, copies the info file's title and options into a new CurPaperConfig and the menu check
' images, then loads each page's template file into CurPaperConfig.Template and adds up the
' question counts. After that it reloads the grids from the database, and either opens the
' template editor or resumes folder monitoring. GetAbsStartIndex and GetAbsPageID convert between
' a page number and an absolute column index, using four leading columns plus each page's
' TotalQue. SetCriteria clamps the three recognition criteria onto their trackbars.
Imports Dordatec.FolderMonitor
Imports Dordatec.ImageArray
Imports System.Drawing.Spline
Imports System.Math
Imports Microsoft.Office.Interop
Imports System
Imports System.IO
Imports System.IO.Directory
Imports System.IO.FileInfo
Imports OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Management
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Diagnostics
Imports Microsoft.VisualBasic

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' str is the path of the paper info file. Its directory becomes PaperPath, where every
    ''' template_pN.tmp file and info.pap are looked up.
    ''' </summary>
    Sub loadpaper(ByVal str As String)

        ' Closing first offers to save the previous paper, clears the grids, stops monitoring and
        ' closes the database connection, so the old paper stays closed even if this load later
        ' fails.
        ClosePaper()
        Dim xml_val As Boolean = False
        Dim objXML As New XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while loading.
        objXML.XmlResolver = Nothing
        ' TemplateForm is handed the same instance, so settings it edits apply directly to the
        ' paper being loaded.
        CurPaperConfig = New PaperConfig

        CurPaperConfig.BWCriticalValue = BWCriticalValue
        TemplateForm.CurPaperConfig = CurPaperConfig

        Me.BarcodeBrightness = 0

        ' On Cancel the method returns before the file is read; on Yes the data is saved first.
        If CurPaperConfig.DataHasChanged Then
            Select Case AskForSaving()
                Case MsgBoxResult.Yes
                    SaveData(True)
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If

        Try
            objXML.Load(str)
        Catch ex As Exception
            ' A file that cannot be parsed shows the message and returns, leaving no paper open.
            ShowErr(My.Resources.Msg10 & ex.Message)
            Exit Sub
        End Try


        ' All settings are read only when there is exactly one title node. With none or several,
        ' xml_val stays False and the check further down reports the file as invalid.
        If objXML.SelectNodes("//papaerinfo/title").Count = 1 Then

            CurPaperConfig.DatabaseIsReady = False
            Me.IsFileOpened = False
            CurPaperConfig.PaperTitle = objXML.SelectNodes("//papaerinfo/title").Item(0).InnerText

            If objXML.SelectNodes("//papaerinfo/databaseready").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/databaseready").Item(0).InnerText = "true") Then
                    CurPaperConfig.DatabaseIsReady = True
                End If
            End If

            Me.Text = Me.ProductName & " - " & CurPaperConfig.PaperTitle
            Dim fileinfo As New IO.FileInfo(str)

            CurPaperConfig.PaperPath = fileinfo.DirectoryName

            If objXML.SelectNodes("//papaerinfo/indexingconfig").Count = 1 Then
                CurPaperConfig.IndexingConfigs = objXML.SelectSingleNode("//papaerinfo/indexingconfig").InnerText
            End If

            xml_val = True

            stalab1.Visible = True
            curpath_lb.Visible = True

            stalab1.Text = My.Resources.Text16 & objXML.SelectSingleNode("//papaerinfo/title").InnerText
            curpath_lb.Text = My.Resources.Text17 & CurPaperConfig.PaperPath
            curpath_lb.Tag = CurPaperConfig.PaperPath

            ' Each boolean option below follows the same rule: it defaults to on with the check
            ' image, and only the exact text "false" turns it off. A missing node or any other
            ' text keeps it on.
            Me.AutoRotateToolStripMenuItem.Image = My.Resources.ok1
            CurPaperConfig.AutoRotate = True
            If objXML.SelectNodes("//papaerinfo/autorotate").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/autorotate").Item(0).InnerText = "false") Then
                    Me.AutoRotateToolStripMenuItem.Image = Nothing
                    CurPaperConfig.AutoRotate = False
                End If
            End If

            Me.AutoCorrectToolStripMenuItem.Image = My.Resources.ok1
            CurPaperConfig.AutoCorrect = True
            If objXML.SelectNodes("//papaerinfo/autocorrect").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/autocorrect").Item(0).InnerText = "false") Then
                    Me.AutoCorrectToolStripMenuItem.Image = Nothing
                    CurPaperConfig.AutoCorrect = False
                End If
            End If

            Me.DeleteBordersToolStripMenuItem.Image = My.Resources.ok1
            ' The deleteborder node drives CheckVariety.
            CurPaperConfig.CheckVariety = True
            If objXML.SelectNodes("//papaerinfo/deleteborder").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/deleteborder").Item(0).InnerText = "false") Then
                    Me.DeleteBordersToolStripMenuItem.Image = Nothing
                    CurPaperConfig.CheckVariety = False
                End If
            End If

            Me.subtractsample_bt.Image = My.Resources.ok1
            CurPaperConfig.SubtractSample = True
            If objXML.SelectNodes("//papaerinfo/subtractsample").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/subtractsample").Item(0).InnerText = "false") Then
                    Me.subtractsample_bt.Image = Nothing
                    CurPaperConfig.SubtractSample = False
                End If
            End If

            ' An empty or missing totalquestion gives 1000. The value is replaced later by the sum
            ' of the page totals.
            If objXML.SelectNodes("//papaerinfo/totalquestion").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/totalquestion").Item(0).InnerText <> "") Then
                    CurPaperConfig.QueCount = CInt(objXML.SelectNodes("//papaerinfo/totalquestion").Item(0).InnerText)
                Else
                    CurPaperConfig.QueCount = 1000
                End If
            Else
                CurPaperConfig.QueCount = 1000
            End If

            Me.AutoZoomToolStripMenuItem.Image = My.Resources.ok1
            CurPaperConfig.AutoZoom = True
            If objXML.SelectNodes("//papaerinfo/autozoom").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/autozoom").Item(0).InnerText = "false") Then
                    Me.AutoZoomToolStripMenuItem.Image = Nothing
                    CurPaperConfig.AutoZoom = False
                End If
            End If

            CurPaperConfig.MoveSmoothly = True
            Me.MoveSmoothlyToolStripMenuItem.Image = My.Resources.ok1
            If objXML.SelectNodes("//papaerinfo/smoothmoving").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/smoothmoving").Item(0).InnerText = "false") Then
                    Me.MoveSmoothlyToolStripMenuItem.Image = Nothing
                    CurPaperConfig.MoveSmoothly = False
                End If
            End If

            CurPaperConfig.AutoTrace = True
            Me.autotraceToolStripMenuItem.Image = My.Resources.ok1
            If objXML.SelectNodes("//papaerinfo/autotrace").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/autotrace").Item(0).InnerText = "false") Then
                    Me.autotraceToolStripMenuItem.Image = Nothing
                    CurPaperConfig.AutoTrace = False
                End If
            End If

            If objXML.SelectNodes("//papaerinfo/specialsetting").Count = 1 Then
                ' specialsetting holds "TimesOfMean,MinimunPercent,NoiseReductionMaxLength". For
                ' example, "1.5,30,8" gives 1.5, 30 and 8, and SetCriteria receives them as ("8",
                ' "30", "1.5"). A list with any other number of parts is ignored.
                Dim ss = Split(objXML.SelectNodes("//papaerinfo/specialsetting").Item(0).InnerText, ",")
                If ss.Length = 3 Then
                    CurPaperConfig.CriticalValue.NoiseReductionMaxLength = CInt(ss(2))
                    CurPaperConfig.CriticalValue.MinimunPercent = CInt(ss(1))
                    CurPaperConfig.CriticalValue.TimesOfMean = Single.Parse(ss(0))

                    Me.inputminlength.Text = ss(2)
                    Me.inputnoofmean.Text = ss(0)
                    Me.inputMinPercent.Text = ss(1)
                    SetCriteria(ss(2), ss(1), ss(0))
                End If
            End If

            ' A dotted box style also forces CheckVariety off, overriding the deleteborder setting
            ' read above.
            If objXML.SelectNodes("//papaerinfo/boxstyle").Count = 1 Then
                If (objXML.SelectNodes("//papaerinfo/boxstyle").Item(0).InnerText = "dotted") Then
                    CurPaperConfig.CurLineStyle = LineStyle.Dotted
                    CurPaperConfig.CheckVariety = False
                    Me.MoveSmoothlyToolStripMenuItem.Image = Nothing
                Else
                    CurPaperConfig.CurLineStyle = LineStyle.Solid
                End If
            End If

            ' The page selector gets one entry per page, 1 to N. Selecting index 0 is guarded
            ' because the list is empty when N is 0.
            If objXML.SelectNodes("//papaerinfo/validpage").Count = 1 Then

                CurPaperConfig.TotalTempate = CInt(objXML.SelectNodes("//papaerinfo/validpage").Item(0).InnerText)

                reloadpage_input.Items.Clear()

                For i = 1 To CurPaperConfig.TotalTempate
                    reloadpage_input.Items.Add(i.ToString)
                Next
                Try
                    reloadpage_input.SelectedIndex = 0
                Catch ex As Exception

                End Try

            End If

            ' The template slots must exist before the page loop below indexes Template(i - 1). If
            ' validpage was absent, TotalTempate keeps whatever value the new config starts with.
            CurPaperConfig.InitTemplate(CurPaperConfig.TotalTempate)
            ' With non-unique questions the template editor is shown and loading stops, so
            ' IsFileOpened stays False.
            If QueAreUnique() = False Then
                Try
                    TemplateForm.ShowDialog()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        End If

        If xml_val = False Then
            MsgBox(My.Resources.Msg10, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        notifiedfiles.Clear()
        piclist.Rows.Clear()
        CloseErrorModeViewer()

        Dim allquestion As Integer = 0

        For i = 1 To Me.CurPaperConfig.TotalTempate
            ' A page whose template file is missing is skipped, and its slot keeps what
            ' InitTemplate gave it.
            If System.IO.File.Exists(CurPaperConfig.PaperPath & "/template_p" & CStr(i) & ".tmp") Then

                objXML = New XmlDocument()
                objXML.XmlResolver = Nothing

                ' This load has no handler of its own, so a malformed page file ends loadpaper
                ' with an exception.
                objXML.Load(CurPaperConfig.PaperPath & "/template_p" & CStr(i) & ".tmp")
                CurPaperConfig.Template(i - 1).XML = objXML

                If objXML.SelectNodes("//itemlist/totalitem").Count = 1 Then

                    CurPaperConfig.Template(i - 1).TotalQue = CInt(objXML.SelectNodes("//itemlist/totalitem").Item(0).InnerText)
                    allquestion = allquestion + CurPaperConfig.Template(i - 1).TotalQue

                Else
                    CurPaperConfig.Template(i - 1).TotalQue = 0
                End If

                ' The pointer x and y nodes must be present and numeric; there is no default for
                ' Origin.
                CurPaperConfig.Template(i - 1).Origin = New Point(CInt(objXML.SelectSingleNode("//itemlist/pointer").SelectSingleNode("x").InnerText), CInt(objXML.SelectSingleNode("//itemlist/pointer").SelectSingleNode("y").InnerText))
                CurPaperConfig.Template(i - 1).IsStandardDirection = True
                CurPaperConfig.Template(i - 1).DefaultRotation = 0
                ' Any numeric rotate value is stored, but only 90 or 270 marks the page as
                ' non-standard direction. A non-numeric value leaves the rotation at 0.
                If objXML.SelectNodes("//itemlist/pointer/rotate").Count > 0 Then
                    If IsNumeric(objXML.SelectSingleNode("//itemlist/pointer/rotate").InnerText.ToString) Then
                        CurPaperConfig.Template(i - 1).DefaultRotation = CInt(objXML.SelectSingleNode("//itemlist/pointer/rotate").InnerText)
                        If CurPaperConfig.Template(i - 1).DefaultRotation = 90 Or CurPaperConfig.Template(i - 1).DefaultRotation = 270 Then CurPaperConfig.Template(i - 1).IsStandardDirection = False
                    End If
                End If

                ' Both mindot coordinates must be numeric, otherwise the 50,50 default stays.
                CurPaperConfig.Template(i - 1).StartLineMinDot = New Point(50, 50)
                If objXML.SelectNodes("//itemlist/pointer/mindot/x").Count > 0 Then
                    If IsNumeric(objXML.SelectSingleNode("//itemlist/pointer/mindot/x").InnerText.ToString) And IsNumeric(objXML.SelectSingleNode("//itemlist/pointer/mindot/y").InnerText.ToString) Then
                        CurPaperConfig.Template(i - 1).StartLineMinDot = New Point(CInt(objXML.SelectSingleNode("//itemlist/pointer/mindot/x").InnerText), CInt(objXML.SelectSingleNode("//itemlist/pointer/mindot/y").InnerText))
                    End If
                End If

                ' The margin left and top must both be numeric, otherwise the 10,10 default stays.
                CurPaperConfig.Template(i - 1).StartLine = New Point(10, 10)
                If objXML.SelectNodes("//itemlist/pointer/margin").Count > 0 Then
                    If IsNumeric(objXML.SelectSingleNode("//itemlist/pointer/margin/left").InnerText.ToString) And IsNumeric(objXML.SelectSingleNode("//itemlist/pointer/margin/top").InnerText.ToString) Then
                        CurPaperConfig.Template(i - 1).StartLine = New Point(CInt(objXML.SelectSingleNode("//itemlist/pointer/margin/left").InnerText), CInt(objXML.SelectSingleNode("//itemlist/pointer/margin/top").InnerText))
                    End If
                End If

                If objXML.SelectNodes("//itemlist/pointer/rotatearea").Count > 0 Then
                    CurPaperConfig.Template(i - 1).RotationArea = New Block(CInt(objXML.SelectSingleNode("//itemlist/pointer/rotatearea").SelectSingleNode("tx").InnerText), CInt(objXML.SelectSingleNode("//itemlist/pointer/rotatearea").SelectSingleNode("ty").InnerText), CInt(objXML.SelectSingleNode("//itemlist/pointer/rotatearea").SelectSingleNode("bx").InnerText), CInt(objXML.SelectSingleNode("//itemlist/pointer/rotatearea").SelectSingleNode("by").InnerText))
                Else
                    ' A block of all -1 marks that the page defines no rotation area.
                    CurPaperConfig.Template(i - 1).RotationArea = New Block(-1, -1, -1, -1)
                End If

                ' j counts every item, not only choice items, so SampleImages(j) lines up with the
                ' item's position in the file.
                Dim j = 0
                For Each node As XmlNode In objXML.SelectNodes("//itemlist/item")
                    If CInt(System.Enum.Parse(GetType(DataCell.DataType), node.SelectSingleNode("type").InnerText)) = DataCell.DataType.choice Then
                        CurPaperConfig.Template(i - 1).SampleImages(j) = New TemplateConfig.QueSampleImage(j, node.SelectNodes("boxlist/box").Count, CurPaperConfig.PaperPath)
                    End If
                    ' Items are keyed by title within a page. For a repeated title the error code
                    ' is shown and only the first node stays mapped.
                    If CurPaperConfig.Template(i - 1).QueXMLMapping.ContainsKey(node.SelectSingleNode("title").InnerText) = False Then
                        CurPaperConfig.Template(i - 1).QueXMLMapping.Add(node.SelectSingleNode("title").InnerText, node)
                    Else
                        MsgBox("SSOMR ERROR 1001")
                    End If

                    j = j + 1
                Next

            End If
        Next

        ' For example, pages with 40 and 25 items give QueCount 65.
        CurPaperConfig.QueCount = allquestion

        ' Row pointers and the column name list are reset before LoadDataFromMDB, which runs
        ' against the new templates.
        AnsRowID = 0
        GlobalAnsRowIndex = -1
        InitColNameList()
        ColCoor(0) = ""
        LoadDataFromMDB()
        ReCountErrors()
        SetScanIconReady()
        CurRowIndex = -1

        ' Setting Movie to another value, playing, then restoring it makes the viewer take the
        ' same movie again before the error mode is shown.
        If flashloaded Then
            Dim x = viewer.Movie
            viewer.Movie = "xx"
            viewer.Play()
            viewer.Movie = x

            ShowErrorMode(PLAYERMODE.ALL)
        End If
        AddPathHistory(CurPaperConfig.PaperTitle, CurPaperConfig.PaperPath)
        loadquelist("")

        ErrDisplay.Visible = False
        Me.IsFileOpened = True
        ' Any folder watcher is closed before deciding whether to start monitoring again.
        CloseFolderWathcer()
        ' With no pages or no valid questions, the template editor opens. A Yes result reloads
        ' info.pap from the same folder recursively and returns, so the rest of this call is
        ' skipped.
        If CurPaperConfig.TotalTempate = 0 Or ValidQueCount = 0 Then

            Try
                If TemplateForm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                    loadpaper(CurPaperConfig.PaperPath & "/info.pap")
                    Exit Sub
                End If

            Catch ex As Exception
                MessageBox.Show("Please install Flash Player from Internet Explorer(IE).")
                System.Diagnostics.Process.Start("iexplore.exe", "http://get.adobe.com/en/flashplayer/")
            End Try
        Else
            ' Otherwise the second tab is selected and a saved monitor path is resumed, but only
            ' when it is non-empty and the folder still exists.
            MainTabControl.SelectTab(1)
            Try
                Dim path = GetSavedMonitorPath()
                If (path.Length > 0) And System.IO.Directory.Exists(path) Then
                    MonitorPath(path)
                    ToggleCondition(True)
                End If
            Catch ex As Exception
                MessageBox.Show("Cannot load monitoring setting:" & ex.Message)
            End Try


        End If

        objXML = Nothing

    End Sub

    ''' <summary>
    ''' Each value is clamped into its trackbar's Minimum to Maximum range before assignment, so an
    ''' out-of-range setting cannot raise an error on Value.
    ''' </summary>
    Sub SetCriteria(ByVal minL As String, ByVal minP As String, ByVal noM As String)

        If CInt(minL) > Trackminlength.Maximum Then
            Trackminlength.Value = Trackminlength.Maximum
        Else
            If CInt(minL) < Trackminlength.Minimum Then
                Trackminlength.Value = Trackminlength.Minimum
            Else
                Trackminlength.Value = CInt(minL)
            End If
        End If

        ' The multiple of the mean is held in tenths and CInt rounds half to even. For example,
        ' "1.25" becomes 12.5 and then 12, while "1.55" becomes 15.5 and then 16.
        If CInt(CDbl(noM) * 10) > Tracknoofmean.Maximum Then
            Tracknoofmean.Value = Tracknoofmean.Maximum
        Else
            If CInt(CDbl(noM) * 10) < Tracknoofmean.Minimum Then
                Tracknoofmean.Value = Tracknoofmean.Minimum
            Else
                Tracknoofmean.Value = CInt(CDbl(noM) * 10)
            End If
        End If

        If CInt(minP) > TrackMinPercent.Maximum Then
            TrackMinPercent.Value = TrackMinPercent.Maximum
        Else
            If CInt(minP) < TrackMinPercent.Minimum Then
                TrackMinPercent.Value = TrackMinPercent.Minimum
            Else
                TrackMinPercent.Value = CInt(minP)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Unlike loadpaper, a Cancel answer here does not stop the close; only Yes saves.
    ''' </summary>
    Public Function ClosePaper() As Boolean

        If CurPaperConfig.DataHasChanged Then
            Select Case AskForSaving()
                Case MsgBoxResult.Yes
                    SaveData(True)
            End Select
        End If

        CurPaperConfig.DatabaseIsReady = False
        Me.IsFileOpened = False
        CurPaperConfig.TotalTempate = 0
        mydatagrid.Rows.Clear()
        mydatagrid.Columns.Clear()
        reportQue.Rows.Clear()
        reportQue.AllowUserToOrderColumns = False
        ' Sorting is turned off on the first three columns, so reportQue must already have at
        ' least three columns.
        reportQue.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        reportQue.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        reportQue.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        reportQue.EditMode = DataGridViewEditMode.EditOnEnter
        additionalvalue.Rows.Clear()
        sortordergrid.Rows.Clear()
        ' Clicking the stop button runs its own handler, so monitoring is torn down the same way
        ' as when the user stops it.
        If stopMonitorBt.Enabled Then
            stopMonitorBt.PerformClick()

        End If

        ' Only the third column is removed from additionalvalue, leaving its first two.
        If additionalvalue.ColumnCount > 2 Then
            additionalvalue.Columns.RemoveAt(2)
        End If
        If sortordergrid.ColumnCount > 2 Then
            sortordergrid.Columns.RemoveAt(1)
        End If
        Try
            ' The data source is detached before rows and columns are cleared, because a bound
            ' DataGridView does not allow its rows to be cleared directly.
            reportdatalist.DataSource = Nothing
            reportdatalist.Rows.Clear()
            reportdatalist.Columns.Clear()
        Catch ex As Exception
            ShowErr("reportdatalist" & ex.Message)
        End Try

        ' The connection is closed only when it is open, so calling ClosePaper on an already
        ' closed paper does not fail here.
        If mdb.State = ConnectionState.Open Then mdb.Close()
        MainTabControl.SelectTab(0)

    End Function

    Sub InitColNameList()
        ' The leading and trailing commas put every name, including the first and last, between
        ' two commas.
        ColNameList = ",AutoID,ID,start_x,start_y,isanswer,"
    End Sub

    ''' <summary>
    ''' Adds the TotalQue of every page before PageID to the base. For example, with pages of 40 and
    ''' 25 items, PageID 3 gives 4 + 40 + 25 = 69 and PageID 1 gives 4.
    ''' </summary>
    Function GetAbsStartIndex(ByVal PageID As Integer) As Integer
        Dim BaseIndex = 4 '5 with imageid with 1 start

        Dim i = 0

        While i <> PageID - 1
            BaseIndex = BaseIndex + Me.CurPaperConfig.Template(i).TotalQue
            i = i + 1
        End While

        Return BaseIndex

    End Function

    ''' <summary>
    ''' This is the inverse of GetAbsStartIndex: it moves to the next page while the index is at or
    ''' past the running end. With pages of 40 and 25 items, index 30 gives page 1 because 30 &lt;
    ''' 44. Index 50 gives page 2 because 50 ≥ 44 and 50 &lt; 69. Any index below 4 gives page 1.
    ''' </summary>
    Function GetAbsPageID(ByVal AbsColIndex As Integer) As Integer

        Dim PageID = 1

        Dim i = 0
        Dim base = 4

        Dim flag = False

        While flag = False

            base = base + Me.CurPaperConfig.Template(i).TotalQue
            If AbsColIndex >= base Then
                PageID = PageID + 1
            Else
                flag = True
            End If

            i = i + 1
            ' The loop stops after 101 pages at most, so an index past every page still returns.
            If i > 100 Then Exit While
        End While

        Return PageID
    End Function

End Class
