' Wires the main window's controls to the form's other routines, and builds each tab's contents
' the first time it is shown. The tab handler rejects any tab but the first until a file is open.
' After that it builds tab contents from state it checks first: a Flash viewer, one indexing page
' per template of CurPaperConfig, a report tree read from a language-specific XML file, and
' selector and combo columns for the report tabs. A folder watcher's path is written to and read
' from the paper's info.pap, so a monitored folder survives across sessions. A timer walks the
' grid's cells and selects blank, duplicate or error items according to AutoSelectMode. Most other
' handlers only forward to routines elsewhere in the class.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.IO.Stream
Imports System.IO.FileStream
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms.Control
Imports System.ComponentModel
Imports System.Threading.Timer
Imports System.Threading.LockCookie
Imports System.Xml
Imports System.Threading
Imports System.Threading.AutoResetEvent
Imports System.Security
Imports System.Security.Cryptography
Imports System.Array
Imports System.Diagnostics
Imports System.Management
Imports Microsoft.Win32

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With no file open, any tab but 0 prompts for a file and snaps back to tab 0. That
    ''' SelectTab(0) raises this event again with index 0, which passes the guard and runs Case 0.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainTabControl.SelectedIndexChanged
        If IsFileOpened = False And MainTabControl.SelectedIndex <> 0 Then
            AskToOpenFile()
            MainTabControl.SelectTab(0)
            Exit Sub
        End If

        ' Each case builds its tab once and skips that work on later visits, using a marker:
        ' flashloaded, DsSet.Tag, the report tree's node count, reportQue's row count, or
        ' additionalvalue's column count.
        Select Case MainTabControl.SelectedIndex
            Case 0
                SetMaintoCenter()

            Case 1
                ' flashloaded keeps the viewer from being created and added to Panel1 again on
                ' every visit to this tab.
                If flashloaded = False Then
                    viewer = New MyFLashPlayer
                    viewerscontainer.Panel1.Controls.Add(viewer)
                    viewerscontainer.Panel2Collapsed = True
                    viewer.Location = New Point(0, 0)
                    viewer.Movie = viewerPath
                    viewer.Dock = DockStyle.Fill
                    ToggleCondition(False)
                    InitCacheLabel()
                    MultiOptionList.Items.Clear()
                    MultiOptionList.CheckOnClick = True
                    flashloaded = True
                End If
                ' Unlike the block above, this runs on every visit, so the lower panel is
                ' collapsed and the grid takes focus each time.
                SplitContainer13.Panel2Collapsed = True
                mydatagrid.Focus()
            Case 2
                ' DsSet.Tag holds the paper path the indexing pages were built for. Nothing is
                ' replaced by "" so ToString cannot fail, and the pages are rebuilt only when a
                ' different paper is open.
                If DsSet.Tag Is Nothing Then DsSet.Tag = ""
                If DsSet.Tag.ToString = CurPaperConfig.PaperPath Then Exit Select
                indexinglog.Text = ""
                DsSet.TabPages.Clear()
                ' One page per template. For TotalTempate = 3, m runs 0 to 2 and the titles use 1,
                ' 2 and 3. Each page's item list holds "ID" followed by the header of every grid
                ' column from GetAbsStartIndex(1) onward, and then that template's saved indexing
                ' config is restored.
                For m As Integer = 0 To CurPaperConfig.TotalTempate - 1
                    Dim ds As New DynamicString
                    ds.queitemlist.Items.Add("ID")
                    Dim k As Integer
                    For k = GetAbsStartIndex(1) To mydatagrid.Columns.Count - 1
                        ds.queitemlist.Items.Add(mydatagrid.Columns(k).HeaderText)
                    Next
                    Dim p As New TabPage(String.Format(My.Resources.Template5, m + 1))
                    p.Controls.Add(ds)
                    ds.RestoreConfig(CurPaperConfig.Template(m).IndexingConfig)
                    DsSet.TabPages.Add(p)
                Next
                DsSet.Tag = CurPaperConfig.PaperPath
            Case 3
                ' The tree is filled only while it is empty. The file name carries the text of
                ' UILanguage. If loading fails, a message is shown and doc stays empty, so the
                ' loop below adds nothing and only the plugins are loaded.
                If reportlist.Nodes.Count = 0 Then
                    Dim doc As New System.Xml.XmlDocument
                    Dim defaultvalue As String = ""
                    Try
                        doc.Load(Application.StartupPath + "\template\template." + UILanguage.ToString + ".xml")
                    Catch ex As Exception
                        MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
                    End Try

                    Dim i As Integer = 0
                    ' Each <type> becomes a grey top node, titled by its first attribute. Each
                    ' <item> inside it becomes a child node, also titled by its first attribute.
                    For Each xn As Xml.XmlNode In doc.SelectNodes("//template/type")
                        reportlist.Nodes.Add(xn.Attributes(0).InnerText)
                        i = reportlist.Nodes.Count - 1
                        reportlist.Nodes(i).ForeColor = Color.Gray
                        Dim j As Integer
                        For Each sxn As Xml.XmlNode In xn.SelectNodes("item")
                            reportlist.Nodes(i).Nodes.Add(sxn.Attributes(0).InnerText)
                            j = reportlist.Nodes(i).Nodes.Count - 1

                            ' A child node's Name packs four fields, joined by "[$;$]": page size,
                            ' preview, additional variables and id. The page size falls back to
                            ' "20" when there is no single <pagesize>, so an item with no extras
                            ' yields "20[$;$]<preview>[$;$][$;$]<id>".
                            If sxn.SelectNodes("pagesize").Count = 1 Then
                                reportlist.Nodes(i).Nodes(j).Name = sxn.SelectSingleNode("pagesize").InnerText
                            Else
                                reportlist.Nodes(i).Nodes(j).Name = "20" 'default width
                            End If
                            ' defaultvalue is reset for each item so one item's variables do not
                            ' carry over into the next.
                            defaultvalue = ""
                            If sxn.SelectNodes("addtionalvaribles").Count = 1 Then defaultvalue = sxn.SelectSingleNode("addtionalvaribles").InnerText
                            ' <description>, <preview> and <id> must exist on every item, since
                            ' SelectSingleNode gives Nothing for a missing one and reading its
                            ' InnerText would throw.
                            reportlist.Nodes(i).Nodes(j).ToolTipText = sxn.SelectSingleNode("description").InnerText
                            reportlist.Nodes(i).Nodes(j).Name += "[$;$]" + sxn.SelectSingleNode("preview").InnerText + "[$;$]" + defaultvalue + "[$;$]" + sxn.SelectSingleNode("id").InnerText

                        Next
                    Next
                    LoadReportPlugins()
                    reportlist.ExpandAll()
                    ' When any top node exists, the first one must have at least one child for
                    ' this selection to succeed.
                    If reportlist.Nodes.Count > 0 Then reportlist.SelectedNode = reportlist.Nodes(0).Nodes(0)
                    reportlist.Focus()
                End If


            Case 4

                ' The report tabs need the paper's database. Without it the user is warned and
                ' sent back to the grid tab.
                If CurPaperConfig.DatabaseIsReady = False Then
                    MsgBox(My.Resources.Msg25, MsgBoxStyle.Exclamation)
                    MainTabControl.SelectTab(1)
                End If
                ' Selectors are initialised only while the report queue is still empty.
                If reportQue.RowCount = 0 Then InitSelectors()
            Case 5
                If CurPaperConfig.DatabaseIsReady = False Then
                    MsgBox(My.Resources.Msg25, MsgBoxStyle.Exclamation)
                    MainTabControl.SelectTab(1)
                End If
                If reportQue.RowCount = 0 Then InitSelectors()

                ' Blank fields get defaults: the first list entry for both combos, and the paper
                ' title plus a resource suffix for the output title.
                If outputformat.Text = "" Then outputformat.SelectedIndex = 0
                If Identity.Text = "" Then Identity.SelectedIndex = 0
                If outputtitle.Text = "" Then outputtitle.Text = CurPaperConfig.PaperTitle + My.Resources.Text23
                additionalvalue.EditMode = DataGridViewEditMode.EditOnEnter
                ' Two columns means the extra combo columns have not been added yet. Adding comp1
                ' makes the count 3, so this block runs only once.
                If additionalvalue.ColumnCount = 2 Then
                    Dim comp1 As New DataGridViewComboBoxColumn
                    Dim comp2 As New DataGridViewComboBoxColumn

                    comp1 = CreateComboBoxColumn(My.Resources.Spe21, 150)
                    comp2 = CreateComboBoxColumn(My.Resources.Spe22, 150)
                    comp1.Width = 150
                    comp2.Width = 150
                    comp1.DropDownWidth = 150
                    comp2.DropDownWidth = 150
                    comp1.HeaderText = My.Resources.Spe21
                    comp2.HeaderText = My.Resources.Spe22

                    ' Both combo columns list every identity entry. comp2 also gets three further
                    ' choices, added only after comp1 is already in its grid.
                    For i As Integer = 0 To Identity.Items.Count - 1
                        comp1.Items.Add(Identity.Items(i))
                        comp2.Items.Add(Identity.Items(i))
                    Next

                    ' Mono's grid edits the new-row line once it is current, and then gives it no
                    ' cell for an added column: the current cell is cleared first.
                    additionalvalue.CurrentCell = Nothing
                    additionalvalue.Columns.Add(comp1)

                    comp2.Items.Add(My.Resources.Spe18)
                    comp2.Items.Add(My.Resources.Spe19)
                    comp2.Items.Add(My.Resources.Spe20)
                    ' Cleared for the same reason given above, before the column is inserted at
                    ' index 1. That position keeps column 0, which deletes rows on click, as the
                    ' first column.
                    sortordergrid.CurrentCell = Nothing
                    sortordergrid.Columns.Insert(1, comp2)
                End If
        End Select
    End Sub

    Private Sub scanbuttons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scanbutton_big.Click, scanbutton_small.Click

        ' Both buttons and the whole form are disabled while doscan runs, so a second scan cannot
        ' be started from the UI. The buttons themselves are re-enabled after it in every case.
        scanbutton_big.Enabled = False
        scanbutton_small.Enabled = False
        Me.Enabled = False
        doscan()
        ' A scan that started re-enables the form in EndingScan; one that could not start does here.
        If Not IsMsgfilterOn Then Me.Enabled = True
        scanbutton_big.Enabled = True
        scanbutton_small.Enabled = True

    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click
        ' Update forces the "working" text to paint before the folder size is computed on the UI
        ' thread. Without it, the label would only ever show the final value.
        Label22.Text = My.Resources.Text39
        Label22.Update()
        ' Bytes are divided twice by 1024 and rounded to 2 places, so 5,242,880 bytes gives "5MB
        ' ". The result is then stored under the memoryused setting.
        Label22.Text = Round(GetFolderSize(Application.StartupPath, True) / 1024.0 / 1024.0, 2).ToString + "MB    "
        EditSetting("memoryused", Label22.Text)
    End Sub

    Private Sub EditTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edittemplatebt.Click, Buttonmodifytemplate.Click, CreateTemplateToolStripMenuItem.Click
        EditTemplate()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewQuestionaireToolStripMenuItem.Click, addNewToolStripMenuItem.Click, addpaperbt.Click
        addnew.StartPosition = FormStartPosition.CenterParent
        ' The new paper is loaded only when the dialog returns OK, using the path the dialog
        ' exposes.
        If addnew.ShowDialog() = DialogResult.OK Then
            loadpaper(addnew.NewProjectFilePath)
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenQuestionaireToolStripMenuItem.Click, ToolStripButton1.Click
        OpenPaperFromDisk()
    End Sub

    Private Sub StopWatchBt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stopMonitorBt.Click
        monitorBt.Enabled = True
        stopMonitorBt.Visible = False
        watchpathlb.Text = ""
        clearListBt.Enabled = True
        ' The stored path is set to "" so the folder is not treated as monitored when the paper is
        ' opened again.
        CallSaveMonitor("")
        CloseFolderWathcer()
    End Sub

    Private Sub Watchdir_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles monitorBt.Click
        Dim savepath As New FolderBrowserDialog
        savepath.ShowNewFolderButton = False
        Try
            ' The previously watched folder preselects the dialog's path; the Try swallows any
            ' error from assigning it.
            If watchpathlb.Text <> "" Then savepath.SelectedPath = watchpathlb.Text
        Catch ex As Exception

        End Try
        If savepath.ShowDialog = Windows.Forms.DialogResult.OK Then
            MonitorPath(savepath.SelectedPath)
        End If
    End Sub
    ''' <summary>
    ''' A folder that does not exist is ignored without a message. The notified-files list is
    ''' cleared and any old watcher is disposed before the new one replaces it.
    ''' </summary>
    Private Sub MonitorPath(ByVal path As String)
        If Directory.Exists(path) = False Then
            Exit Sub
        End If
        notifiedfiles.Clear()
        If folderwatcher Is Nothing = False Then folderwatcher.Dispose()
        folderwatcher = New FileSystemWatcher
        folderwatcher.Path = path
        watchpathlb.Text = path
        AddHandler folderwatcher.Created, AddressOf FileSystemWatcher1_Created
        ' Created and Changed both go to the same handler, so a new file and a rewritten one are
        ' both reported.
        AddHandler folderwatcher.Changed, AddressOf FileSystemWatcher1_Created
        Try

            ' The buttons are switched before raising events is enabled, so the Catch can switch
            ' them back and clear the stored path if enabling fails.
            clearListBt.Enabled = False
            monitorBt.Enabled = False
            stopMonitorBt.Visible = True

            folderwatcher.EnableRaisingEvents = True
            CallSaveMonitor(path)
        Catch ex As Exception
            CallSaveMonitor("")
            clearListBt.Enabled = True
            monitorBt.Enabled = True
            stopMonitorBt.Visible = False
            MsgBox("FS Watcher Error:" + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the path into &lt;monitoringpath&gt; under the first papaerinfo element, creating the
    ''' element when it is missing. Nothing is written when info.pap does not exist, and "" records
    ''' that no folder is monitored.
    ''' </summary>
    Sub CallSaveMonitor(ByVal monPath As String)
        Dim doc As New System.Xml.XmlDocument
        Dim paperinfodir As String = CurPaperConfig.PaperPath + "/info.pap"
        If File.Exists(paperinfodir) Then
            doc.Load(paperinfodir)
            If doc.SelectNodes("//papaerinfo/monitoringpath").Count = 0 Then
                Dim x As Xml.XmlElement = doc.CreateElement("monitoringpath")
                x.InnerText = monPath
                doc.SelectNodes("//papaerinfo")(0).AppendChild(x)
            Else
                doc.SelectSingleNode("//papaerinfo/monitoringpath").InnerText = monPath
            End If
            doc.Save(CurPaperConfig.PaperPath + "/info.pap")
        End If

    End Sub
    ''' <summary>
    ''' Returns "" when no &lt;monitoringpath&gt; is stored. Unlike CallSaveMonitor, it does not
    ''' check for the file first, so info.pap must exist or Load throws.
    ''' </summary>
    Private Function GetSavedMonitorPath() As String
        Dim doc As New System.Xml.XmlDocument
        doc.Load(CurPaperConfig.PaperPath + "/info.pap")
        If doc.SelectNodes("//papaerinfo/monitoringpath").Count = 0 Then
            Return ""
        Else
            Return doc.SelectSingleNode("//papaerinfo/monitoringpath").InnerText
        End If
    End Function
    Private Function WaitTillCanOpenFileForWrite(ByVal strFileName As String) As Boolean
        ' A timeout of 0 means wait with no limit.
        Return WaitTillCanOpenFileForWrite(strFileName, 0)
    End Function

    Private Function WaitTillCanOpenFileForWrite(ByVal strFileName As String, _
        ByVal intTimeOut As Integer) As Boolean
        ' Desc: Calls the CanOpenFileForWrite function, waits till it returns true.

        Dim intCounter As Integer = 0
        ' Polls every 10 ms. When intTimeOut > 0, it returns False once DateDiff counts at least
        ' intTimeOut seconds since the start; otherwise it keeps polling until the file opens, and
        ' the initial True is returned.
        Dim dtmStartTime As DateTime = Now
        WaitTillCanOpenFileForWrite = True
        While Not (CanOpenFileForWrite(strFileName))
            'Wait for a while
            intCounter += 1
            Thread.Sleep(10)
            If (intTimeOut > 0) AndAlso _
                (DateDiff(DateInterval.Second, dtmStartTime, Now) >= intTimeOut) Then
                WaitTillCanOpenFileForWrite = False
                Exit Function
            End If
        End While

    End Function

    ''' <summary>
    ''' Probes by opening the existing file for write. FileNotFoundException is a kind of
    ''' IOException, so a missing or locked file gives False. Exceptions outside IOException, such
    ''' as UnauthorizedAccessException, give True.
    ''' </summary>
    Private Function CanOpenFileForWrite(ByVal strFileName As String) As Boolean

        Dim intCounter As Integer = 0
        Dim objFileStream As FileStream = Nothing

        Try
            objFileStream = New FileStream(strFileName, FileMode.Open, FileAccess.Write)
            Return True
        Catch ioexcep As IOException
            'When file is used by another application this exception occurs.
            Return False

        Catch excep As Exception

            Return True

        Finally

            ' The Finally also runs after Return True, so the probe's stream is closed and does
            ' not keep the file it just tested held open.
            If Not (objFileStream Is Nothing) Then

                objFileStream.Flush()
                objFileStream.Close()
                objFileStream.Dispose()

            End If

        End Try

    End Function
    Private Sub loadPicButton_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click, browseFileBt.Click
        LoadPicFromDisk()
    End Sub

    Private Sub ToolStripButton5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        CallLoadPic()

    End Sub

    Private Sub clearPicList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearListBt.Click
        piclist.Rows.Clear()
    End Sub

    Private Sub quelist_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quelist.DoubleClick
        If quelist.SelectedNode Is Nothing Then Exit Sub
        ' Only a child node (Level > 0) whose Name folder holds an info.pap is loaded; a load
        ' failure is shown as a message.
        If quelist.SelectedNode.Level > 0 And File.Exists(quelist.SelectedNode.Name + "/info.pap") Then
            Try
                loadpaper(prepaperpath.Text + "/info.pap")
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openpaperbt.Click
        Try
            loadpaper(prepaperpath.Text + "/info.pap")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deletepaperbt.Click, DeleteToolStripMenuItem.Click
        delpaper(prepaperpath.Text)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab4_NextBt.Click
        ' The next and previous buttons move one tab. Each move goes through SelectedIndexChanged,
        ' with its guards and lazy setup.
        MainTabControl.SelectTab(MainTabControl.SelectedIndex + 1)
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab4_PreBt.Click
        MainTabControl.SelectTab(MainTabControl.SelectedIndex - 1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab3_NextBt.Click
        MainTabControl.SelectTab(MainTabControl.SelectedIndex + 1)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab5_PreBt.Click
        MainTabControl.SelectTab(MainTabControl.SelectedIndex - 1)
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        CallUpdate()
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click, SelectTemplateToolStripMenuItem.Click
        Callreport()
    End Sub

    Private Sub MainForm_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        SetMaintoCenter()
    End Sub

    Private Sub settingToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles settingToolStripMenuItem2.Click, settingToolStripMenuItem.Click
        SettingToggle()
    End Sub

    Private Sub ToolStripButton25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton25.Click
        ReCountErrors()

    End Sub

    Private Sub ShowWholePaperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowWholePaperToolStripMenuItem.Click
        ShowErrorMode(PLAYERMODE.ALL)
    End Sub

    Private Sub ToolStripButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        CallErrorMode(False)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles encryp_bt.Click
        Dim canselectpath As Boolean = True
        Try
            ' If the paper chosen for encryption is the one open, it is closed before the dialog
            ' runs; a failure during that check or close is ignored.
            If IsFileOpened And CurPaperConfig.PaperPath.Replace("/", "\") = prepaperpath.Text.Replace("/", "\") Then
                ClosePaper()
            End If
        Catch ex As Exception

        End Try

        If canselectpath Then
            Dim cryper As New CryperDialog(prepaperpath.Text)
            If cryper.ShowDialog = DialogResult.OK Then

            End If
        End If
        ' The window is restored and focused whatever the dialog returned.
        WindowState = FormWindowState.Normal
        Me.Focus()

    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click, GolbalSettingToolStripMenuItem.Click
        Setting.ShowDialog()
    End Sub

    Private Sub sortordergrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles sortordergrid.CellClick, additionalvalue.CellClick
        ' A click in column 0 removes that row. RowIndex > -1 skips the header, and the last row
        ' is never removed: with RowCount 4, only rows 0 to 2 can go.
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            If e.RowIndex < CType(sender, DataGridView).RowCount - 1 Then
                CType(sender, DataGridView).Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    Private Sub aboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aboutToolStripMenuItem.Click
        AboutSSOMR.Show()
    End Sub

    Private Sub VisitBkksscomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisitBkksscomToolStripMenuItem.Click
        CallUpdate()
    End Sub

    Private Sub Tracknoofmean_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles set_lb_1.MouseEnter, Tracknoofmean.MouseEnter
        ' Hovering over either a trackbar or its label highlights the same label.
        SwitchForeColor(set_lb_1)
    End Sub

    Private Sub TrackMinPercent_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles set_lb_2.MouseEnter, TrackMinPercent.MouseEnter
        SwitchForeColor(set_lb_2)
    End Sub

    Private Sub Trackminlength_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles set_lb_3.MouseEnter, Trackminlength.MouseEnter
        SwitchForeColor(set_lb_3)
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tracknoofmean.Scroll
        ' The trackbar works in tenths, so a value of 25 shows and sends "2.5". The first control
        ' in Panel8 must be a MyFLashPlayer, or the CType throws.
        inputnoofmean.Text = (Tracknoofmean.Value / 10).ToString
        CType(Panel8.Controls(0), MyFLashPlayer).SetVariable("mean", (Tracknoofmean.Value / 10).ToString)
    End Sub

    Private Sub TrackBar2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackMinPercent.Scroll
        ' The percent and length trackbars send their whole values unchanged to the player, under
        ' "percent" and "len".
        inputMinPercent.Text = TrackMinPercent.Value.ToString
        CType(Panel8.Controls(0), MyFLashPlayer).SetVariable("percent", TrackMinPercent.Value.ToString)
    End Sub

    Private Sub TrackBar3_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trackminlength.Scroll
        inputminlength.Text = Trackminlength.Value.ToString
        CType(Panel8.Controls(0), MyFLashPlayer).SetVariable("len", Trackminlength.Value.ToString)
    End Sub

    Private Sub Button1_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SettingToggle()
    End Sub

    Private Sub ShowCondi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCondi.Click
        ToggleCondition(False)
    End Sub

    Private Sub ShowErrorsOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowErrorsOnlyToolStripMenuItem.Click
        ShowErrorMode(PLAYERMODE.ERROR)
    End Sub

    Private Sub BuildErrorListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildErrorListToolStripMenuItem.Click
        callbuilterrlist()
    End Sub
    Private Sub crit_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles crit_reset.Click
        Dim defaultsetting As String = DefaultSettingForSolid
        ' The defaults string is comma-separated in the order min length, min percent, mean. The
        ' dotted line style picks its own defaults, and every other style uses the solid ones.
        If CurPaperConfig.CurLineStyle = ImageArray.LineStyle.Dotted Then defaultsetting = DefaultSettingForDotted
        inputminlength.Text = Split(defaultsetting, ",")(0)
        inputMinPercent.Text = Split(defaultsetting, ",")(1)
        inputnoofmean.Text = Split(defaultsetting, ",")(2)
        ' Setting the three texts also fires their TextChanged handler, which enables Button16.
        SetCriteria(inputminlength.Text, inputMinPercent.Text, inputnoofmean.Text)
        DemoDefaultValue()
    End Sub

    Private Sub inputnoofmean_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inputnoofmean.TextChanged, inputMinPercent.TextChanged, inputminlength.TextChanged
        ' Any edit to the three criteria inputs enables Button16.
        Button16.Enabled = True
    End Sub

    Private Sub exportdata_link_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles exportdata_link.LinkClicked
        CallExportData()
    End Sub

    Private Sub curpath_lb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles curpath_lb.Click
        If curpath_lb.Tag Is Nothing Then Exit Sub
        Dim path As String = curpath_lb.Tag.ToString
        If Directory.Exists(path) Then
            ' Where no file manager opens the folder, the reason is shown, as the exports do.
            Try
                Process.Start(path)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    Private Sub EnglishToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        ' The chosen language is only saved here; it takes effect after the application restarts.
        EditSetting("language", "en-US")
        MsgBox("You must restart this application.", MsgBoxStyle.Information)
    End Sub

    Private Sub chtToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chtToolStripMenuItem.Click
        EditSetting("language", "zh-HK")
        MsgBox("已選擇繁體中文語言，您必須重新啟動本程式。", MsgBoxStyle.Information)
    End Sub

    Private Sub chsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chsToolStripMenuItem.Click
        EditSetting("language", "zh-CN")
        MsgBox("已选择简体中文，您必须重新启动本程序。", MsgBoxStyle.Information)
    End Sub

    Private Sub ErrorItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorItemsToolStripMenuItem.Click
        ' Each mode item unchecks the others, checks itself, sets AutoSelectMode and starts
        ' playing. The timer then reads that mode on every tick.
        UnCheckState()
        ErrorItemsToolStripMenuItem.CheckState = CheckState.Checked
        AutoSelectMode = PlayingMode.ErrorItem
        StartPlaying()

    End Sub

    Private Sub AllRowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllRowsToolStripMenuItem.Click
        UnCheckState()
        AllRowsToolStripMenuItem.CheckState = CheckState.Checked
        AutoSelectMode = PlayingMode.AllItem
        StartPlaying()
    End Sub

    Private Sub BlankItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlankItemsToolStripMenuItem.Click
        UnCheckState()
        BlankItemsToolStripMenuItem.CheckState = CheckState.Checked
        AutoSelectMode = PlayingMode.BlankItem
        StartPlaying()
    End Sub

    Private Sub DuplicateItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateItemsToolStripMenuItem.Click
        UnCheckState()
        DuplicateItemsToolStripMenuItem.CheckState = CheckState.Checked
        AutoSelectMode = PlayingMode.DuplicateItem
        StartPlaying()
    End Sub

    Private Sub RandomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomToolStripMenuItem.Click
        UnCheckState()
        RandomToolStripMenuItem.CheckState = CheckState.Checked
        AutoSelectMode = PlayingMode.Random
        StartPlaying()
    End Sub

    Private Sub ClearFootprintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFootprintToolStripMenuItem.Click
        ClearFootPrint()
    End Sub

    ''' <summary>
    ''' Steps one cell to the right and wraps to column 4 of the next row. Columns 0 to 3 are never
    ''' visited, and neither is the last row. Each skipped cell jumps back to the step, so cells
    ''' passed over before a match are handled within the same call.
    ''' </summary>
    Private Sub TimerForAutoSelection_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerForAutoSelection.Tick
        Dim firsttime As Boolean = False
' Target of the GoTo statements below, so a skipped cell advances again within the same tick.
NextCell:
        PlayingColIndex += 1
        ' Wraps past the last column. With 10 columns, index 9 steps to 10, which resets to 4 on
        ' the next row.
        If PlayingColIndex = mydatagrid.ColumnCount Then
            PlayingColIndex = 4
            PlayingRowIndex += 1
        End If

        ' Reaching the last row stops the timer and clears the selection in every mode except
        ' Random.
        If PlayingRowIndex = mydatagrid.RowCount - 1 And AutoSelectMode <> PlayingMode.Random Then
            TimerForAutoSelection.Stop()
            mydatagrid.ClearSelection()
            Exit Sub
        End If

        Select Case AutoSelectMode
            Case PlayingMode.BlankItem
                If mydatagrid.Rows(PlayingRowIndex).Cells(PlayingColIndex).Value.ToString <> blankString Then
                    GoTo NextCell
                End If
            Case PlayingMode.DuplicateItem
                ' In duplicate mode, only a cell whose text equals dupString is selected.
                If mydatagrid.Rows(PlayingRowIndex).Cells(PlayingColIndex).Value.ToString <> dupString Then
                    GoTo NextCell
                End If
            Case PlayingMode.ErrorItem
                Dim samplevalue As String = mydatagrid.Rows(PlayingRowIndex).Cells(PlayingColIndex).Value.ToString
                ' Error mode accepts a cell holding either the duplicate or the blank marker.
                If samplevalue <> dupString And samplevalue <> blankString Then
                    GoTo NextCell
                End If
            Case PlayingMode.Random
                ' A new Random each tick picks a row from 0 to RowCount - 2 and a column from 4 to
                ' ColumnCount - 1, the same range the stepping covers.
                Dim rnd As New Random()
                PlayingRowIndex = rnd.Next(0, mydatagrid.RowCount - 1)
                PlayingColIndex = rnd.Next(4, mydatagrid.ColumnCount)
            Case Else

        End Select

        ' Reached only by a matching cell, or by any cell in Random mode.
        SelectCell(PlayingRowIndex, PlayingColIndex)

    End Sub

    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click
        ' Deletes the folder named by the selected node's Name, so a node must be selected.
        delpaper(quelist.SelectedNode.Name)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Empty arguments leave the copy's name and source to CallCopyPaper. The Buttoncopy
        ' handler below passes the folder name and full path of prepaperpath.
        CallCopyPaper("", "")

    End Sub

    Private Sub LoadThisPaperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadThisPaperToolStripMenuItem.Click
        loadpaper(quelist.SelectedNode.Name + "/info.pap")
    End Sub

    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttoncopy.Click
        CallCopyPaper(System.IO.Path.GetFileName(prepaperpath.Text), prepaperpath.Text)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles papersettingbt.Click, ModifyToolStripMenuItem.Click
        Calleditpaper()
    End Sub

    Private Sub ExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exportData.Click, ExportDataToolStripMenuItem.Click
        CallExportData()
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        ' The button is disabled while SaveData(True) runs, so the same save cannot be started
        ' twice.
        ToolStripButton11.Enabled = False
        SaveData(True)
        ToolStripButton11.Enabled = True
    End Sub
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click, InputAnswersToolStripMenuItem.Click
        Callsettoans()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Button15.Enabled = False
        ' CInt needs a number in reloadpage_input, and that page number goes to PreReReadPic.
        PreReReadPic(CInt(reloadpage_input.Text))
        Button15.Enabled = True
    End Sub

End Class
