' Part of the main window: keyboard shortcuts, timed cell-by-cell playback over the results grid,
' copying scanned page images to per-template destinations with a colour-coded log, and managing
' user-added rows in the report question grid. StartPlaying checks an interval and passes it to
' AutoSelection. AutoSelection records the start cell in PlayingRowIndex/PlayingColIndex and
' starts TimerForAutoSelection, and any key press in the tab control stops that timer. Image
' copying and config saving both walk the DynamicString controls, one per template tab in DsSet.
' Added report-question rows carry their question object in the row Tag; a non-null Tag is what
' makes a row editable or deletable, and each change is followed by CallSaveScore. CombineFIle and
' GetXMLGender share one length-prefixed, three-part byte layout with one part per UI language.
Imports Dordatec.EditPapermod
Imports System.Drawing.Printing
Imports Dordatec.MarkDetector
Imports System.Threading
Imports Dordatec.Report
Imports System.Text
Imports Dordatec.Indexing
Imports Dordatec.Views
Imports ZedGraph
Imports System.ComponentModel
Imports System.Runtime.InteropServices


Partial Public Class MainForm
    Inherits Form
    Implements IMessageFilter
    ''' <summary>
    ''' The numeric value is also used as a file-name suffix: GetXMLGender formats UILanguage with
    ''' "d", so CHS gives "genxml2.dat".
    ''' </summary>
    Public Enum Language As Short
        CHT = 1
        CHS = 2
        ENG = 3
    End Enum

    ''' <summary>
    ''' Asks for a playback interval in milliseconds, prefilling 500 when the box is empty, and
    ''' enforces a floor of 300. Entering 200 triggers a Yes/No prompt: Yes clamps it to 300 and
    ''' starts, No starts nothing. Non-numeric input only shows a warning. Cancelling the dialog
    ''' does nothing.
    ''' </summary>
    Public Sub StartPlaying()
        Dim Times As Integer = 300
        If DataDialog.DialogValue.Text = "" Then
            DataDialog.DialogValue.Text = "500"
        End If
        If DataDialog.ShowDialog(My.Resources.Msg50, My.Resources.Msg49) = Windows.Forms.DialogResult.OK Then
            If IsNumeric(DataDialog.DialogValue.Text) Then
                ' Implicit string-to-Integer conversion; IsNumeric has already rejected text that
                ' would fail here.
                Times = DataDialog.DialogValue.Text
                If Times < 300 Then
                    If MsgBox(My.Resources.Msg51, MsgBoxStyle.YesNo) = vbYes Then
                        Times = 300
                        AutoSelection(Times)
                    End If
                Else
                    AutoSelection(Times)
                End If
            Else
                MsgBox(My.Resources.Msg52, MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the current cell and paints it red. ClearSelection only clears the selection, not the
    ''' colour, so cells visited during playback keep their red background.
    ''' </summary>
    Sub SelectCell(ByVal row As Integer, ByVal col As Integer)
        mydatagrid.ClearSelection()
        ' Setting CurrentCell throws if the row or column index is out of range, so callers must
        ' pass a valid cell.
        mydatagrid.CurrentCell = mydatagrid.Rows(row).Cells(col)
        mydatagrid.Rows(row).Cells(col).Style.BackColor = Color.Red
        mydatagrid.CurrentCell.Selected = True
    End Sub


#Region "Flash"
    Public Enum PlayingMode As Integer
        AllItem = 1
        ErrorItem = 3
        BlankItem = 4
        DuplicateItem = 5
        Random = 6
    End Enum

    Public Enum PLAYERMODE As Integer
        ALL = 1
        [ERROR] = 2
    End Enum

    ''' <summary>
    ''' 自动选择填涂点
    ''' </summary>
    Sub AutoSelection(ByVal Interval As Integer)
        If mydatagrid.SelectedCells.Count = 0 Then
            mydatagrid.Rows(0).Cells(4).Selected = True
        Else
            If mydatagrid.SelectedCells(0).ColumnIndex < 4 Then
                mydatagrid.Rows(mydatagrid.SelectedCells(0).RowIndex).Cells(4).Selected = True
            End If
        End If
        ' Reads the first selected cell after the adjustment above. When a cell was selected in
        ' column 4 or later, that cell is left as is.
        PlayingRowIndex = mydatagrid.SelectedCells(0).RowIndex
        PlayingColIndex = mydatagrid.SelectedCells(0).ColumnIndex
        SelectCell(PlayingRowIndex, PlayingColIndex)
        ' Interval is in milliseconds, as checked by StartPlaying. The timer keeps running until a
        ' key press in MainTabControl stops it.
        TimerForAutoSelection.Interval = Interval
        TimerForAutoSelection.Start()
    End Sub
#End Region
#Region "Import"

#End Region
#Region "export"

#End Region
#Region "indexing"
    Public Delegate Sub AddPicItemDelegate(ByVal info As System.IO.FileInfo)

#End Region
#Region "editing"

#End Region
    ''' <summary>
    ''' Helper function for logging, non object oriented! Preferles object orientation!!
    ''' </summary>
    Public Sub ImageIndexingLogging(ByVal Content As String, _
                           Optional ByVal ft As Font = Nothing, _
                           Optional ByVal col As Object = Nothing)
        ' Records the text length before appending, so the Select call covers exactly the new
        ' line. Font and colour are then applied to that range only, and earlier log lines keep
        ' their own formatting.
        Content += Environment.NewLine
        Dim lpLen As Integer = indexinglog.Text.Length
        indexinglog.AppendText(Content)
        indexinglog.Select(lpLen, Content.Length)
        If ft Is Nothing Then ft = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        indexinglog.SelectionFont = ft
        ' col is typed Object so a Color can be passed as an optional argument; it is assigned
        ' straight to SelectionColor.
        If col Is Nothing Then col = Color.Black
        indexinglog.SelectionColor = col
    End Sub

    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim imagepath As String
        indexingpro.Minimum = 0
        ' One step per data row per template. The grid's trailing new-row placeholder is excluded,
        ' so 11 grid rows and 2 templates give a maximum of 20, which matches the loop below.
        indexingpro.Maximum = (mydatagrid.RowCount - 1) * CurPaperConfig.TotalTempate
        indexingpro.Value = indexingpro.Minimum
        ImageIndexingLogging("-------------------------------------")
        Try
            ' Stops at RowCount - 2 so the last grid row, the placeholder for new entries, is not
            ' processed.
            For i As Integer = 0 To mydatagrid.RowCount - 2 Step 1
                For j As Integer = 0 To CurPaperConfig.TotalTempate - 1 Step 1
                    ' Each template tab holds its DynamicString as its first control; it turns row
                    ' i into the destination path.
                    Dim ds As DynamicString = DsSet.TabPages(j).Controls(0)
                    imagepath = ds.GetRealString(i)
                    Dim dirpath As String
                    ' Folder creation failures are swallowed. If the folder still does not exist,
                    ' the later copy throws and the outer Catch ends the whole run.
                    Try
                        dirpath = IO.Path.GetDirectoryName(imagepath)
                        If Not IO.Directory.Exists(dirpath) Then
                            IO.Directory.CreateDirectory(dirpath)
                        End If
                    Catch ex As Exception
                    End Try
                    ' GetRealString gives "" for a template whose naming lacks a folder or a file
                    ' name.
                    If imagepath = "" Then
                        ImageIndexingLogging("ID:" & mydatagrid.Rows(i).Cells(0).Value.ToString & ", Page: " & j + 1 & ",Empty config.Image skipped", _
                                             New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point), _
                                             Color.Gray)
                    Else
                        ' Source images follow img_<ID>_p<page>.jpg in the paper's image folder,
                        ' with a 1-based page number, so template index 0 for ID 17 reads
                        ' img_17_p1.jpg.
                        Dim srcfilename As String = CurPaperConfig.PaperPath & "\image\img_" & mydatagrid.Rows(i).Cells(0).Value.ToString & "_p" & (j + 1) & ".jpg"
                        If IO.File.Exists(srcfilename) Then
                            ' An existing destination is kept only when that template's skip box
                            ' is checked. Otherwise it is deleted and replaced, and File.Delete
                            ' does not throw when the file is absent.
                            If IO.File.Exists(imagepath) And ds.isskip.Checked Then
                                ImageIndexingLogging("ID:" & mydatagrid.Rows(i).Cells(0).Value.ToString & ", Page: " & j + 1 & ",file " & imagepath & " exists. Skipped!", _
                                                     New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point), _
                                                     Color.GreenYellow)
                            Else
                                IO.File.Delete(imagepath)
                                IO.File.Copy(CurPaperConfig.PaperPath & "\image\img_" & mydatagrid.Rows(i).Cells(0).Value.ToString & "_p" & (j + 1) & ".jpg", imagepath)
                                ImageIndexingLogging("ID:" & mydatagrid.Rows(i).Cells(0).Value.ToString & ", Page: " & j + 1 & ",image saved to " & imagepath, _
                                                     New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point), _
                                                     Color.Green)
                            End If
                        Else
                            ImageIndexingLogging("ID:" & mydatagrid.Rows(i).Cells(0).Value.ToString & ", Page: " & j + 1 & ", error:Source image """ & CurPaperConfig.PaperPath & "\image\img_" & mydatagrid.Rows(i).Cells(0).Value.ToString & "_p" & (j + 1) & ".jpg"" was not found.", _
                                                  New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point), _
                                                  Color.Red)
                        End If
                    End If
                    ' Advances for every row and template, whether the image was copied, skipped
                    ' or missing, so the bar reaches its maximum at the end.
                    indexingpro.Value += 1
                    Percentage_lb.Text = CInt((indexingpro.Value / indexingpro.Maximum) * 100).ToString & "%"
                Next
            Next
            MsgBox(My.Resources.Editpaper5, MsgBoxStyle.Information)
        Catch ex As Exception
            ImageIndexingLogging("Error: " & ex.Message & ".", _
                                 New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point), _
                                 Color.Red)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Saves every template's naming config as one string, each part followed by "|*|", so two
    ''' templates give "a|*|b|*|" with a trailing separator. It is stored under the "indexingconfig"
    ''' key.
    ''' </summary>
    Private Sub Button8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim configstr As String = ""
        For i As Integer = 0 To CurPaperConfig.TotalTempate - 1 Step 1
            Dim ds As DynamicString = DsSet.TabPages(i).Controls(0)
            configstr += ds.GetConfigForSaving & "|*|"
        Next
        EditInfoData("indexingconfig", configstr)
        MsgBox(My.Resources.Msg15)
    End Sub

#Region "Online"
    Private Sub savelog_bt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savelog_bt.Click
        sfd1.FileName = "log"
        sfd1.Filter = "Txt file(*.txt)|*.txt|RTF file(*.rtf)|*.rtf"

        If Me.sfd1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' FilterIndex is 1-based: 1 is the .txt entry, saved as plain text, and any other
            ' choice saves in rich-text format with formatting kept.
            If sfd1.FilterIndex = 1 Then
                indexinglog.SaveFile(sfd1.FileName, RichTextBoxStreamType.PlainText)
            Else
                indexinglog.SaveFile(sfd1.FileName)
            End If
        End If
    End Sub

    Private Sub clearlog_bt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearlog_bt.Click
        indexinglog.Clear()
    End Sub

#End Region

    ''' <summary>
    ''' Any key first stops auto-selection playback. The global shortcuts are checked next, then a
    ''' second, independent set depending on the selected tab. Both sets are evaluated, so on tab 1
    ''' Ctrl+2 runs both CallErrorMode(False) and ShowErrorMode(ERROR), and F5 is handled
    ''' differently on tabs 0 and 1.
    ''' </summary>
    Private Sub TabControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MainTabControl.KeyDown
        TimerForAutoSelection.Stop()
        ' And binds more loosely than =, so this reads as Control pressed and KeyCode equal to N.
        If e.Control And e.KeyCode = Keys.N Then
            addnew.Show()
        ElseIf e.Control And e.KeyCode = Keys.Escape Then
            Me.Dispose()
        ElseIf e.Control And e.KeyCode = Keys.O Then
            OpenPaperFromDisk()
        ElseIf e.Control And e.KeyCode = Keys.T Then
            EditTemplate()
        ElseIf e.Control And e.KeyCode = Keys.Enter Then
            doscan()
        ElseIf e.Control And e.KeyCode = Keys.D Then
            CallLoadPic()
        ElseIf e.Control And e.KeyCode = Keys.D2 Then
            CallErrorMode(False)
        ElseIf e.Control And e.KeyCode = Keys.E Then
            Calleditpaper()
        ElseIf e.KeyCode = Keys.F9 Then
            Callreport()
        ElseIf e.KeyCode = Keys.F10 Then
            CallExportData()
        ElseIf e.KeyCode = Keys.F11 Then
            Setting.Show()
        ElseIf e.KeyCode = Keys.F12 Then
            CallUpdate()
        ElseIf e.KeyCode = Keys.F1 Then
            CallHelp()
        End If
        If MainTabControl.SelectedIndex = 0 Then
            If e.KeyCode = Keys.F5 Then
                loadquelist("")
            End If
        ElseIf MainTabControl.SelectedIndex = 1 Then
            If e.KeyCode = Keys.F5 Then
                ReCountErrors()
            ElseIf e.Control And e.KeyCode = Keys.Oemplus Then
                SetflashVar("zoomintime", Now.ToString, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.OemMinus Then
                SetflashVar("zoomouttime", Now.ToString, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.F Then
                CallFitSize()
            ElseIf e.Control And e.KeyCode = Keys.G Then
                CallInitSize()
            ElseIf e.Control And e.KeyCode = Keys.D1 Then
                ShowErrorMode(PLAYERMODE.ALL)
            ElseIf e.Control And e.KeyCode = Keys.D2 Then
                ShowErrorMode(PLAYERMODE.ERROR)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                callbuilterrlist()
            ElseIf e.Control And e.KeyCode = Keys.R Then
                callrebuiltdata()
            ElseIf e.Control And e.KeyCode = Keys.K Then
                Callsettoans()
            ElseIf e.Control And e.KeyCode = Keys.P Then
                callshowpro()
            ElseIf e.Control And e.KeyCode = Keys.S Then
                SaveData(True)
            ElseIf e.KeyCode = Keys.Delete Then
                delrows()
            End If
        ElseIf MainTabControl.SelectedIndex = 4 Then
            If e.Control And e.KeyCode = Keys.S Then
                CallSaveScore()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Packs three byte blocks into one file, each block preceded by its length as a 4-byte Int32
    ''' from BitConverter. For blocks of 10, 20 and 30 bytes the lengths sit at offsets 0, 14 and 38
    ''' and the data at 4, 18 and 42, for 72 bytes in total. GetXMLGender reads this layout back.
    ''' </summary>
    Public Sub CombineFIle()
        Dim tmpcht As String = "G:\H\Dordatec\omr_project _UseOCX\bin\Debug\genxml.dll_CHT_secure.swf"

        Dim tmpchs As String = "G:\H\Dordatec\omr_project _UseOCX\bin\Debug\genxml.dll_CHS_secure.swf"

        Dim tmpchg As String = "G:\H\Dordatec\omr_project _UseOCX\bin\Debug\genxml.dll_Eng_secure.swf"

        Dim FlashChtBytes As Byte() = System.IO.File.ReadAllBytes(tmpcht)
        Dim FlashChsBytes As Byte() = System.IO.File.ReadAllBytes(tmpchs)
        Dim FlashEngBytes As Byte() = System.IO.File.ReadAllBytes(tmpchg)

        Dim genxmlfile As String = "G:\H\Dordatec\omr_project _UseOCX\bin\Debug\genxml.dll", tmplength As Byte(), allBytes As Byte()
        Dim DestFile As IO.FileStream = IO.File.OpenWrite(genxmlfile)
        tmplength = BitConverter.GetBytes(CInt(FlashChtBytes.Length))
        ' ReDim takes the upper bound, so 11 + sizes gives an array of 12 + sizes: the three
        ' 4-byte prefixes plus the data.
        ReDim allBytes(11 + FlashChtBytes.Length + FlashChsBytes.Length + FlashEngBytes.Length)
        Array.Copy(tmplength, 0, allBytes, 0, 4)
        Array.Copy(FlashChtBytes, 0, allBytes, 4, FlashChtBytes.Length)
        tmplength = BitConverter.GetBytes(CInt(FlashChsBytes.Length))
        Array.Copy(tmplength, 0, allBytes, 4 + FlashChtBytes.Length, 4)
        Array.Copy(FlashChsBytes, 0, allBytes, 8 + FlashChtBytes.Length, FlashChsBytes.Length)
        tmplength = BitConverter.GetBytes(CInt(FlashEngBytes.Length))
        Array.Copy(tmplength, 0, allBytes, 8 + FlashChtBytes.Length + FlashChsBytes.Length, 4)
        Array.Copy(FlashEngBytes, 0, allBytes, 12 + FlashChtBytes.Length + FlashChsBytes.Length, FlashEngBytes.Length)
        DestFile.Write(allBytes, 0, allBytes.Length)
        DestFile.Close()
    End Sub
    ''' <summary>
    ''' Where the designer movie is extracted: the internet cache, or the temp folder where the
    ''' system has no internet cache.
    ''' </summary>
    Public Shared Function MovieCacheFolder() As String
        Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
        If folder = "" Then folder = IO.Path.GetTempPath()
        Return folder
    End Function
    ''' <summary>
    ''' Reads the three length-prefixed blocks written by CombineFIle and writes only the block for
    ''' the current UILanguage into the movie cache folder. Block order is CHT, CHS, then ENG, and
    ''' any language other than CHT or CHS gets the third block. File.Create overwrites an existing
    ''' file of the same name.
    ''' </summary>
    Public Sub GetXMLGender()
        Dim genxmlfile As String = Application.StartupPath & "/genxml.dll", destgenxmlfile As String

        Dim allBytes As Byte() = System.IO.File.ReadAllBytes(genxmlfile)
        Dim tmplength As Integer, tmparr As Byte(), cht As Byte(), chs As Byte(), eng As Byte()
        tmparr = New Byte(3) {}
        Array.Copy(allBytes, 0, tmparr, 0, 4)
        tmplength = BitConverter.ToInt32(tmparr, 0)
        cht = New Byte(tmplength - 1) {}
        Array.Copy(allBytes, 4, cht, 0, tmplength)
        ' The next prefix starts right after the first block, at 4 + its length; later offsets add
        ' 4 for each prefix already read.
        Array.Copy(allBytes, 4 + tmplength, tmparr, 0, 4)

        tmplength = BitConverter.ToInt32(tmparr, 0)
        chs = New Byte(tmplength - 1) {}
        Array.Copy(allBytes, 8 + cht.Length, chs, 0, tmplength)
        Array.Copy(allBytes, 8 + cht.Length + chs.Length, tmparr, 0, 4)

        tmplength = BitConverter.ToInt32(tmparr, 0)
        eng = New Byte(tmplength - 1) {}
        Array.Copy(allBytes, 12 + cht.Length + chs.Length, eng, 0, tmplength)

        destgenxmlfile = MovieCacheFolder() & "/genxml" & UILanguage.ToString("d") & ".dat"
        Dim DestFile As IO.FileStream
        DestFile = IO.File.Create(destgenxmlfile)
        If UILanguage = Language.CHT Then
            DestFile.Write(cht, 0, cht.Length)
        ElseIf UILanguage = Language.CHS Then
            DestFile.Write(chs, 0, chs.Length)
        Else
            DestFile.Write(eng, 0, eng.Length)
        End If
        DestFile.Close()
    End Sub
    ''' <summary>
    ''' Returns the MD5 digest as 32 lowercase hex characters. The input is encoded as ASCII, so
    ''' non-ASCII characters turn into '?' before hashing.
    ''' </summary>
    Public Function MD5Encode(ByVal InputString As String) As String
        Dim encoding As New System.Text.ASCIIEncoding
        Dim byteSource As Byte() = encoding.GetBytes(InputString)
        Dim byhash As System.Security.Cryptography.HashAlgorithm = CType(System.Security.Cryptography.CryptoConfig.CreateFromName("MD5"), System.Security.Cryptography.HashAlgorithm)
        Dim byteComputer = byhash.ComputeHash(byteSource)
        Dim resultstring As String = ""
        For i As Integer = 0 To 15 Step 1
            Dim hexstring As String = Hex(byteComputer(i)).ToLower
            ' Hex drops the leading zero, so the byte 0x0A gives "a" and is padded to "0a" to keep
            ' two characters per byte.
            If hexstring.Length = 1 Then
                hexstring = "0" & hexstring
            End If
            resultstring += hexstring
        Next
        Return resultstring
    End Function
    ''' <summary>
    ''' Builds the question list that the add/edit dialog may refer to, from the report grid rows in
    ''' order. Rows whose index falls within StructureRow.Cell use the matching structure cell, skip
    ''' image-type cells and keep the row Tag. Later rows are treated as joined questions with no
    ''' Tag. The list stops before the first row titled stopbefore, so when editing, a question sees
    ''' only the rows above it.
    ''' </summary>
    Public Sub InitAddSpecQue(Optional ByVal stopbefore As String = "")
        Dim _list As New List(Of AddSpecQue.ReportQue)
        Dim tmpque As AddSpecQue.ReportQue

        For i As Integer = 0 To reportQue.RowCount - 1

            ' Row i is matched to structure cell i, which assumes the grid lists the raw questions
            ' first and in structure order.
            If i < CurPaperConfig.StructureRow.Cell.Length Then
                If CurPaperConfig.StructureRow.Cell(i).Type <> DataCell.DataType.image Then
                    tmpque = New AddSpecQue.ReportQue(AddSpecQue.ReportQue.Types.RawQue, reportQue.Rows(i).Cells(1).Value.ToString, reportQue.Rows(i).Tag)
                    If tmpque.CurQueTitle = stopbefore Then
                        Exit For
                    Else
                        _list.Add(tmpque)
                    End If
                End If
            Else
                tmpque = New AddSpecQue.ReportQue(AddSpecQue.ReportQue.Types.JoinQue, reportQue.Rows(i).Cells(1).Value.ToString, Nothing)
                If tmpque.CurQueTitle = stopbefore Then
                    Exit For
                Else
                    _list.Add(tmpque)
                End If
            End If
        Next
        AddSpecQue.Init(_list)
    End Sub
    Private Sub addspecquebt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addspecquebt.Click
        InitAddSpecQue()
        If AddSpecQue.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim tmpque As AddSpecQue.ReportQue = AddSpecQue.ResultQue
            AddSpecQueFromQue(tmpque)
            CallSaveScore()
        End If
        ' Scrolls to the last row even if the dialog was cancelled.
        reportQue.FirstDisplayedScrollingRowIndex = reportQue.RowCount - 1
    End Sub
    ''' <summary>
    ''' Appends a row in the column layout used for added questions: checked, blue title with the
    ''' question's description as tooltip, and 1 in column 2. The question object goes in Tag, and a
    ''' set Tag is what lets the context menu and double-click edit or delete the row.
    ''' </summary>
    Public Sub AddSpecQueFromQue(ByVal que As AddSpecQue.ReportQue)
        Dim rowidx As Integer = reportQue.Rows.Add

        With reportQue.Rows(rowidx)
            .Cells(0).Value = True
            .Cells(1).Value = que.CurQueTitle
            .Cells(1).Style.ForeColor = Color.Blue
            .Cells(2).Value = 1
            .Cells(1).ToolTipText = que.ToString
            .Tag = que
        End With
    End Sub
    ''' <summary>
    ''' Suppresses the menu unless the first selected row has a Tag, which limits edit and delete to
    ''' added questions.
    ''' </summary>
    Private Sub reportQueMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles reportQueMenu.Opening
        If reportQue.SelectedRows.Count = 0 Then
            e.Cancel = True
        ElseIf reportQue.SelectedRows(0).Tag Is Nothing Then
            e.Cancel = True
        End If
    End Sub
    Private Sub reportque_EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reportque_EditToolStripMenuItem.Click
        ' This expects at least one selected row. The double-click path checks that before
        ' calling it.
        Dim row As DataGridViewRow = reportQue.SelectedRows(0)
        Dim tmpque As AddSpecQue.ReportQue
        If row.Tag Is Nothing Then
            Return
        End If
        ' Passes the row's own title so the dialog lists only the questions above this one.
        InitAddSpecQue(row.Cells(1).Value.ToString)
        AddSpecQue.Edit(row.Tag)
        If AddSpecQue.ShowDialog = Windows.Forms.DialogResult.OK Then
            tmpque = AddSpecQue.ResultQue
            row.Cells(0).Value = True
            row.Cells(1).Value = tmpque.CurQueTitle
            row.Cells(1).Style.ForeColor = Color.Blue
            row.Cells(2).Value = 1
            row.Cells(1).ToolTipText = tmpque.ToString
            row.Tag = tmpque
            CallSaveScore()
        End If
    End Sub
    ''' <summary>
    ''' Only tagged rows are deleted; raw question rows in the selection are ignored. Rows are
    ''' collected first because removing rows while enumerating SelectedRows would change that
    ''' collection during the loop.
    ''' </summary>
    Private Sub reportque_DeleteToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reportque_DeleteToolStripMenuItem2.Click
        Dim l As New List(Of DataGridViewRow)
        For Each row As DataGridViewRow In reportQue.SelectedRows
            If row.Tag IsNot Nothing Then l.Add(row)
        Next
        For Each row As DataGridViewRow In l
            reportQue.Rows.Remove(row)
        Next
        CallSaveScore()
    End Sub
    Private Sub reportQue_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reportQue.DoubleClick
        If reportQue.SelectedRows.Count = 0 Then Return
        reportque_EditToolStripMenuItem_Click(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Swaps the save path's extension to match the chosen format. The whole path is lowercased.
    ''' Only .pdf, .xls or .html is stripped first, so "Out.PDF" with an .xls format becomes
    ''' "out.xls", while "a.txt" becomes "a.txt.pdf". The format text must contain the extension
    ''' after its first character, because IndexOf &gt; 0 ignores a match at position 0; anything
    ''' that matches neither .pdf nor .xls falls back to .html.
    ''' </summary>
    Private Sub outputformat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outputformat.SelectedIndexChanged
        If savepath.Text.Length > 0 And savepath.Text.Contains(".") Then
            Dim tmpstr As String = savepath.Text.ToLower
            If tmpstr.EndsWith(".pdf") Or tmpstr.EndsWith(".xls") Or tmpstr.EndsWith(".html") Then
                tmpstr = tmpstr.Substring(0, tmpstr.LastIndexOf("."))
            End If
            If outputformat.Text.ToLower.IndexOf(".pdf") > 0 Then
                savepath.Text = tmpstr & ".pdf"
            ElseIf outputformat.Text.ToLower.IndexOf(".xls") > 0 Then
                savepath.Text = tmpstr & ".xls"
            Else
                savepath.Text = tmpstr & ".html"
            End If
        End If
    End Sub
End Class
