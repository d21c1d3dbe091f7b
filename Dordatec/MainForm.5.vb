' Manages the main form's condition list, image import queue, XML settings files, Flash viewer
' variables and closing. The add button writes each condition as text in a fixed pattern, and
' InitEventFiltering parses every entry back into EventTable, reporting and removing any that do
' not match. Each imported file becomes a grid row whose first-cell Tag starts as "stored",
' becomes "loaded" when processSelectedImages queues it on CurrentCache, and becomes "hasread"
' when OnItemCompleted reports it back by row index. Each XML helper loads its file, changes one
' element or a title/path pair, and saves the file, so every call is a full read-write cycle.
Imports System.IO
Imports OleDb
Imports System.Text.RegularExpressions
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    Public Function InitEventFiltering() As Boolean
        ' Makes one slot per list entry; with an empty list, ReDim to -1 gives an empty array.
        ' Slots past the final index stay Nothing.
        ReDim EventTable(conditionlist.Items.Count - 1)
        Dim index As Integer = 0
        Dim errorinitFilter As String = ""
        ' Example: for entries ok, bad, ok, the first fills slot 0; the bad one records "1," and
        ' puts a one-element array in slot 1; the third overwrites slot 1. index ends at 2, and
        ' the bad entry is removed by RemoveAt(1).
        For Each cdtasstr As String In conditionlist.Items
            ' The pattern expects "<number>.<Spe16> <subject> <operator> <value> <Spe17> <event>",
            ' which is the text AddCondition_Click_1 builds. The value group stops at the first
            ' Spe17 character, and matching ignores case.
            Dim rule As String = "(\d+)\." & My.Resources.Spe16 & "\ (.*)\ (" & My.Resources.Spe5 & "|" & My.Resources.Spe6 & "|" & My.Resources.Spe7 & "|" & My.Resources.Spe8 & "|" & My.Resources.Spe9 & "|" & My.Resources.Spe10 & ")\ ([^" & My.Resources.Spe17 & "]*)\ " & My.Resources.Spe17 & "\ (" & My.Resources.Spe14 & "|" & My.Resources.Spe15 & ")"
            Dim cdt As Match = Regex.Match(cdtasstr, rule, RegexOptions.IgnoreCase)
            If cdt.Success Then
                EventTable(index) = New String(4) {}
                EventTable(index)(0) = cdt.Groups(1).Value 'nbr
                EventTable(index)(1) = cdt.Groups(2).Value 'que
                EventTable(index)(2) = cdt.Groups(3).Value 'logic
                EventTable(index)(3) = cdt.Groups(4).Value 'value
                EventTable(index)(4) = cdt.Groups(5).Value 'event
                index += 1
            Else
                MsgBox(String.Format(My.Resources.Msg12, cdtasstr))
                ' index is not advanced on failure, so the recorded number counts the valid
                ' entries before this one. The next valid entry reuses this slot.
                errorinitFilter &= index & ","
                EventTable(index) = New String(0) {}
            End If
        Next
        If errorinitFilter <> "" Then
            ' The string ends with a trailing comma, so Split yields an empty last element; the
            ' check below skips it.
            Dim arr As String() = Split(errorinitFilter, ",")
            For i As Integer = 0 To arr.Length - 1
                Dim it As String = arr(i)
                If it <> "" Then
                    ' The recorded text is converted to an Integer index here. Items are removed
                    ' in the order they were recorded.
                    conditionlist.Items.RemoveAt(it)
                End If
            Next
        End If
        ' Shows how many entries parsed.
        validcdt_no.Text = index.ToString
    End Function

    Private Sub AddCondition_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles add_cdt_b.Click
        ' Only the Spe5 and Spe6 operators need a numeric value; the others accept any text.
        If (condition_logic.Text = My.Resources.Spe5 Or condition_logic.Text = My.Resources.Spe6) Then
            If Not IsNumeric(condition_value.Text) Then
                MsgBox(My.Resources.Msg13, MsgBoxStyle.Exclamation)
                Return
            End If
        End If
        ' The number prefix is the new list length, so it matches the entry's position only while
        ' nothing above it has been deleted. Deletion does not renumber entries.
        conditionlist.Items.Add((conditionlist.Items.Count + 1) & "." & My.Resources.Spe16 & " " & condition_que.Text & " " & condition_logic.Text & " " & condition_value.Text & " " & My.Resources.Spe17 & " " & Condtion_event.Text)
        ' The whole list is reparsed, so EventTable and the valid count always reflect the current
        ' list.
        InitEventFiltering()
    End Sub

#Region ""
    ''' <summary>
    ''' Double-clicking the list and clicking the delete button both remove the selected entry.
    ''' </summary>
    Private Sub stopconditionlist_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conditionlist.DoubleClick, condition_del.Click
        If conditionlist.SelectedItems.Count > 0 Then
            conditionlist.Items.RemoveAt(conditionlist.SelectedIndex)
            InitEventFiltering()
        End If
    End Sub
#End Region

    Private Sub processSelectedImages()
        ' The handlers are attached once to whichever controller is current, also one that a
        ' scan or a re-read left.
        If CurrentCache Is Nothing Then
            CurrentCache = New CacheController(MaxTempImgAllow, True)
        End If
        ' Removing the handlers before adding them keeps at most one subscription when this method
        ' runs more than once on the same controller.
        RemoveHandler CurrentCache.OnItemCompleted, AddressOf OnItemCompleted
        RemoveHandler CurrentCache.OnTaskCompleted, AddressOf OnProcessCompleted
        AddHandler CurrentCache.OnItemCompleted, AddressOf OnItemCompleted
        AddHandler CurrentCache.OnTaskCompleted, AddressOf OnProcessCompleted
        Dim i As Integer = 0, len As Integer = 0
        ' Each pass visits every row and leaves i equal to the number of rows visited. A new pass
        ' runs only if the row count has grown past that number while scanning.
        While i < piclist.Rows.Count
            i = 0
            For Each row As DataGridViewRow In piclist.Rows
                ' Locking the cell makes the check and the change of Tag one step for any other
                ' code that locks the same cell, so a row is not queued twice.
                SyncLock row.Cells(0)
                    If row.Cells(0).Tag.ToString = "stored" Then
                        row.Cells(0).Tag = "loaded"
                        ' The queued key is the grid row index; OnItemCompleted uses it later to
                        ' find the row. Cell 3 holds the full path set by CreatePicRow.
                        CurrentCache.AddToImagePathQueue(row.Index, row.Cells(3).Value.ToString)
                        len += 1
                    End If
                End SyncLock
                i += 1
            Next
        End While
        ' Nothing new was queued, yet the controller still has cached items or has not finished
        ' scanning. That work is cancelled, completion is signalled directly, and the controller
        ' is dropped, so the next call creates a new one.
        If len = 0 And Not (CurrentCache.IsCacheListEmpty And CurrentCache.IsScanningEnd) Then
            CurrentCache.CancelTask()
            IsScanning = False
            OnProcessCompleted(0)
            CurrentCache = Nothing
            Return
        End If

        ' Reached only when something was queued or the controller was idle; an empty grid just
        ' shows a message.
        If piclist.RowCount = 0 Then
            MsgBox(My.Resources.Msg14)
            Return
        End If
        ' The progress view is shown only when its panel was collapsed, before the panel is
        ' expanded.
        If SplitContainer9.Panel1Collapsed Then
            ShowScanningProgress()
        End If
        SplitContainer9.Panel1Collapsed = False
        IsScanning = True
        NeedCovertToBlack = True
        CurrentCache.IsRealTime = False
        IsScanning = False
        CurrentCache.IsScanningEnd = True
        CurrentCache.FetchImagesToCache()
        CurrentCache.StartProcessing()
    End Sub


    Private Sub OnItemCompleted(ByVal par As Integer)
        ' par is the row index passed to AddToImagePathQueue. The "hasread" tag keeps the row out
        ' of later queueing passes, which only take "stored" rows.
        Dim row As DataGridViewRow = piclist.Rows(par)
        row.Cells(0).Value = My.Resources.icon_3
        row.Cells(0).Tag = "hasread"
        piclist.FirstDisplayedScrollingRowIndex = row.Index
    End Sub


    Private Sub OnProcessCompleted(ByVal par As Integer)
        ' Also called directly with 0 when processSelectedImages cancels a task.
        IsScanning = False
    End Sub


    Public Sub LoadPicFromDisk()
        ' The import button stays disabled until the dialog and any import are finished; it is
        ' re-enabled whether or not the dialog returns OK.
        importToolStrip.Enabled = False
        ofd1.Reset()
        ofd1.Multiselect = True
        ofd1.Filter = My.Resources.Text18
        ToggleCondition(True)
        If ofd1.ShowDialog = DialogResult.OK Then
            piclist.SuspendLayout()
            Dim i As Integer = 0
            Dim talbeRows As New List(Of DataGridViewRow)
            For Each file As String In ofd1.FileNames
                ' The extension checks ignore case and test only the end of the name. PDF and TIFF
                ' files are expanded into one row for each path the extractor returns.
                If file.EndsWith("pdf", StringComparison.OrdinalIgnoreCase) Then
                    Dim extractor As New PDF_ImgExtraction()
                    Dim paths As List(Of String) = extractor.ExtractImage(file)
                    For Each path As String In paths
                        talbeRows.Add(CreatePicRow(New FileInfo(path)))
                        i += 1
                    Next
                ElseIf file.EndsWith("tif", StringComparison.OrdinalIgnoreCase) Or file.EndsWith("tiff", StringComparison.OrdinalIgnoreCase) Then
                    Dim extractor As New TIF_ImgExtraction()
                    Dim paths As List(Of String) = extractor.ExtractImage(file)
                    For Each path As String In paths
                        talbeRows.Add(CreatePicRow(New FileInfo(path)))
                        i += 1
                    Next
                Else
                    talbeRows.Add(CreatePicRow(New FileInfo(file)))
                    i += 1
                End If
            Next
            ' All rows are added in one AddRange call under SuspendLayout. Processing then queues
            ' every row still tagged "stored", including rows from earlier imports that were never
            ' queued.
            AddRangePicItem(talbeRows.ToArray())
            piclist.ResumeLayout()
            processSelectedImages()
        End If
        importToolStrip.Enabled = True
    End Sub


    Public Sub AutoAddPicItem(ByVal fileinfo As FileInfo)
        ' A single file is added and processing starts at once.
        AddPicItem(fileinfo)
        processSelectedImages()
    End Sub

    Public Sub AddRangePicItem(ByVal rows As DataGridViewRow())
        piclist.Rows.AddRange(rows)
    End Sub

    Public Sub AddPicItem(ByVal fileinfo As FileInfo)
        Dim tabindex As Integer = piclist.RowCount
        ' Any exception from adding the row is caught and only written to the console; the file is
        ' then missing from the grid.
        Try
            piclist.Rows.Add(CreatePicRow(fileinfo))
        Catch ex As Exception
            Console.WriteLine("tes")
        End Try

    End Sub


    ''' <summary>
    ''' The cell order must match the grid's columns. Cell 0 carries the stored/loaded/hasread state
    ''' in its Tag, and cell 3 holds the path that processing reads.
    ''' </summary>
    Public Function CreatePicRow(ByVal fileinfo As FileInfo) As DataGridViewRow
        Dim tablerow As New DataGridViewRow
        Dim img As New DataGridViewImageCell

        img.Value = My.Resources.icon_2
        img.Tag = "stored"
        img.ToolTipText = My.Resources.Text19
        tablerow.Cells.Add(img)

        Dim filename As New DataGridViewTextBoxCell
        filename.Value = fileinfo.Name
        tablerow.Cells.Add(filename)

        Dim createtime As New DataGridViewTextBoxCell
        createtime.Value = fileinfo.CreationTime.ToString
        tablerow.Cells.Add(createtime)

        Dim path As New DataGridViewTextBoxCell
        path.Value = fileinfo.FullName
        tablerow.Cells.Add(path)

        Return tablerow
    End Function

#Region "XML EDITOR DATA "
    Public Sub setdatabaseready()
        EditInfoData("databaseready", "true")
    End Sub

    Public Sub EditInfoData(ByVal title As String, ByVal value As String)
        Try
            ' Setting XmlResolver to Nothing stops the document from resolving external resources
            ' while it loads.
            Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
            doc.Load(CurPaperConfig.PaperPath & "/info.pap")
            Dim root As Xml.XmlNode = doc.DocumentElement
            ' Upsert: a missing element is appended to the document element; otherwise the first
            ' match gets the new text. title is put into the XPath and into CreateElement, so it
            ' must be a valid XML name.
            If doc.SelectNodes("//papaerinfo/" & title).Count = 0 Then
                Dim element1 As Xml.XmlElement = doc.CreateElement(title)
                element1.InnerText = value
                root.AppendChild(element1)
            Else
                doc.SelectSingleNode("//papaerinfo/" & title).InnerText = value
            End If
            doc.Save(CurPaperConfig.PaperPath & "/info.pap")
        Catch ex As Exception

        End Try
       
    End Sub

    ''' <summary>
    ''' Same upsert as the overload above, but on the paper folder given by the caller, and
    ''' exceptions reach the caller.
    ''' </summary>
    Public Sub EditInfoData(ByVal MainPath As String, ByVal title As String, ByVal value As String)
        Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
        doc.Load(MainPath & "/info.pap")
        Dim root As Xml.XmlNode = doc.DocumentElement
        If doc.SelectNodes("//papaerinfo/" & title).Count = 0 Then
            Dim element1 As Xml.XmlElement = doc.CreateElement(title)
            element1.InnerText = value
            root.AppendChild(element1)
        Else
            doc.SelectSingleNode("//papaerinfo/" & title).InnerText = value
        End If
        doc.Save(MainPath & "/info.pap")
    End Sub

    Public Sub EditSetting(ByVal title As String, ByVal value As String)
        Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
        doc.Load(Application.StartupPath & "/config.xml")
        Dim root As Xml.XmlNode = doc.DocumentElement
        ' Same upsert, on config.xml next to the executable, under the setting element.
        If doc.SelectNodes("//setting/" & title).Count = 0 Then
            Dim element1 As Xml.XmlElement = doc.CreateElement(title)
            element1.InnerText = value
            root.AppendChild(element1)
        Else
            doc.SelectSingleNode("//setting/" & title).InnerText = value
        End If
        doc.Save(Application.StartupPath & "/config.xml")
       
    End Sub

    Public Sub EditPathHistory(ByVal PathTitle As String, ByVal NewPathTitle As String, ByVal NewPath As String)
        Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
        doc.Load(Application.StartupPath & "/config.xml")
        Dim root As Xml.XmlNode = doc.DocumentElement

        ' Titles and paths are paired by position: the i-th title goes with the i-th path. Every
        ' title that matches is changed, not just the first.
        For i As Integer = 0 To root.SelectNodes("//setting/pathhistory//title").Count - 1
            If root.SelectSingleNode("//setting/pathhistory").SelectNodes("title")(i).InnerText = PathTitle Then
                doc.SelectNodes("//setting/pathhistory/title")(i).InnerText = NewPathTitle
                doc.SelectNodes("//setting/pathhistory/path")(i).InnerText = NewPath
            End If
        Next
        doc.Save(Application.StartupPath & "/config.xml")
    End Sub


    Public Sub DelPathHistory(ByVal path As String)
        Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
        doc.Load(Application.StartupPath & "/config.xml")
        Dim root As Xml.XmlNode = doc.DocumentElement
        ' Creates an empty pathhistory element and reloads the file. root still points at the
        ' earlier document, which has no entries, so nothing is deleted and the saved file just
        ' gains the empty element.
        If doc.SelectNodes("//setting/pathhistory").Count = 0 Then
            EditSetting("pathhistory", "")
            doc = New Xml.XmlDocument With {.XmlResolver = Nothing}
            doc.Load(Application.StartupPath & "/config.xml")
        End If
        If root.SelectNodes("//setting/pathhistory/path").Count > 0 Then
            For i As Integer = 0 To root.SelectNodes("//setting/pathhistory/path").Count - 1
                ' Only the first entry whose path matches is removed, together with the title at
                ' the same position.
                If root.SelectNodes("//setting/pathhistory/path")(i).InnerText = path Then
                    doc.SelectNodes("//setting/pathhistory")(0).RemoveChild(doc.SelectNodes("//setting/pathhistory/title")(i))
                    doc.SelectNodes("//setting/pathhistory")(0).RemoveChild(doc.SelectNodes("//setting/pathhistory/path")(i))
                    Exit For
                End If
            Next
        End If
        doc.Save(Application.StartupPath & "/config.xml")
    End Sub

    Public Sub AddPathHistory(ByVal title As String, ByVal path As String)
        Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
        doc.Load(Application.StartupPath & "/config.xml")
        Dim root As Xml.XmlNode = doc.DocumentElement
        ' Unlike DelPathHistory, root is also refreshed here, so later queries see the reloaded
        ' document.
        If doc.SelectNodes("//setting/pathhistory").Count = 0 Then
            EditSetting("pathhistory", "")
            doc = New Xml.XmlDocument With {.XmlResolver = Nothing}
            doc.Load(Application.StartupPath & "/config.xml")
            root = doc.DocumentElement
        End If

        Dim TitleNode As Xml.XmlElement = doc.CreateElement("title")
        TitleNode.InnerText = title
        ' Any existing entry with the same title is removed first, so a repeated title moves to
        ' the front instead of appearing twice. The new title is then placed before the first
        ' remaining title.
        If root.SelectNodes("//setting/pathhistory/title").Count > 0 Then
            For i As Integer = 0 To root.SelectNodes("//setting/pathhistory/title").Count - 1
                If root.SelectNodes("//setting/pathhistory/title")(i).InnerText = title Then
                    doc.SelectNodes("//setting/pathhistory")(0).RemoveChild(doc.SelectNodes("//setting/pathhistory/title")(i))
                    doc.SelectNodes("//setting/pathhistory")(0).RemoveChild(doc.SelectNodes("//setting/pathhistory/path")(i))
                    Exit For
                End If
            Next
            root.SelectSingleNode("//setting/pathhistory").InsertBefore(TitleNode, root.SelectNodes("//setting/pathhistory/title")(0))
        Else
            root.SelectSingleNode("//setting/pathhistory").AppendChild(TitleNode)
        End If

        Dim PathNode As Xml.XmlElement = doc.CreateElement("path")
        PathNode.InnerText = path
        If root.SelectNodes("//setting/pathhistory/title").Count > 0 Then
            ' The new title is now the first title, so the path goes directly after it, keeping
            ' the newest pair at the front.
            root.SelectSingleNode("//setting/pathhistory").InsertAfter(PathNode, root.SelectNodes("//setting/pathhistory/title")(0))
        Else
            root.SelectSingleNode("//setting/pathhistory").AppendChild(PathNode)
        End If

        Dim maxHistorySave As Integer = 10
        ' At most one pair is dropped per call, which is enough because one pair was just added.
        ' Example: with 10 entries, a new title makes 11, and the pair at index 10 (the oldest) is
        ' removed.
        If doc.SelectNodes("//setting/pathhistory/title").Count > maxHistorySave Then
            doc.SelectNodes("//setting/pathhistory")(0).RemoveChild(doc.SelectNodes("//setting/pathhistory/title")(maxHistorySave))
            doc.SelectNodes("//setting/pathhistory")(0).RemoveChild(doc.SelectNodes("//setting/pathhistory/path")(maxHistorySave))
        End If
        doc.Save(Application.StartupPath & "/config.xml")

    End Sub
#End Region


    ''' <summary>
    ''' PLAYERMODE.ERROR targets errormodeviewer; any other value targets viewer.
    ''' </summary>
    Public Sub TellFlashMode(ByVal n As Integer)
        Dim tempviewer As MyFLashPlayer = viewer
        If n = PLAYERMODE.ERROR Then
            tempviewer = errormodeviewer
        End If

        Call SetflashVar("templatepath", CurPaperConfig.PaperPath & "/template_p", tempviewer)
        Call SetflashVar("totalpage", CurPaperConfig.TotalTempate.ToString, tempviewer)
        ' Backslashes in the folder path are turned into forward slashes before the value is
        ' passed to the player.
        Call SetflashVar("errorlistpath", Replace(CurPaperConfig.PaperPath & "/image/ErrList/", "\", "/"), tempviewer)
        ' The current time is appended after "?", so the value differs on every call even when n
        ' repeats.
        Call SetflashVar("showlistmode", n.ToString & "?" & Now.ToString, tempviewer)
        If n = PLAYERMODE.ALL Then
            ' autozoom and smoothmoving are sent only for PLAYERMODE.ALL, through the overload
            ' without a viewer argument.
            If CurPaperConfig.AutoZoom Then
                Call SetflashVar("autozoom", "true")
            Else
                Call SetflashVar("autozoom", "false")
            End If

            If CurPaperConfig.MoveSmoothly Then
                Call SetflashVar("smoothmoving", "true")
            Else
                Call SetflashVar("smoothmoving", "false")
            End If
        End If
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Answering Yes saves and then closes; Cancel keeps the form open; any other answer closes
        ' without saving.
        If CurPaperConfig.DataHasChanged Then
            Dim ans As MsgBoxResult = AskForSaving()
            If ans = MsgBoxResult.Yes Then
                Call Me.SaveData(True)
            ElseIf ans = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub MainForm_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        ' The file name uses the numeric value of UILanguage ("d" format). File.Delete does not
        ' throw when the file is absent.
        File.Delete(MovieCacheFolder() & "/genxml" & UILanguage.ToString("d") & ".dat")
    End Sub
End Class
