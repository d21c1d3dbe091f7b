' Drives the main window's paper browser and the data side of an opened paper. Selecting a node in
' the paper tree shows that paper's details from its info.pap file, or placeholders for an
' encrypted .enc paper, and sets which paper buttons are enabled. Scanned files that appear in a
' watched folder are split from PDF or TIFF into images and passed to the UI thread. The answer
' grid is written back to the [data] table of the OleDb database, adding any missing columns
' first. CountScore then scores each row against the answer row and writes the ranks. Throughout,
' grid column J from 4 on matches structure cell J-4, and the first four grid columns are fixed
' fields.
Imports Microsoft.Win32
Imports System.IO
Imports System.Xml
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports OleDb
Imports Dordatec.PdfReader
Imports Dordatec.TIFFHelper
Imports Dordatec.RTF.Rtf
Imports Dordatec.ReportPluginAPI
Imports iTextSharp.text.xml
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF
Imports NPOI.POIFS
Imports NPOI.Util
Imports ICSharpCode.SharpZipLib

Partial Public Class MainForm
    Inherits Form
    Implements IMessageFilter


    ''' <summary>
    ''' Fills the paper-details panel for a paper folder or .enc file. An empty path means startup:
    ''' the first path-history entry from config.xml is chosen and selected in the tree.
    ''' </summary>
    Public Sub ShowPaperInfo(ByVal path As String)
        Dim SelectedByMe As Boolean = False
        Dim IsFound As Boolean
        Dim xml As New XmlDocument

        ' The length check keeps Substring from throwing on paths shorter than four characters. A
        ' path ending in ".enc" is an encrypted paper: no details are read, every field shows
        ' "***", and the paper buttons are disabled before returning.
        If path.Length > 4 Then
            If path.Substring(path.Length - 4) = ".enc" Then
                prepaperpath.Text = path

                If UILanguage = Language.ENG Then
                    paperpreview.ImageLocation = Application.StartupPath & "/template/img/encrypt_eng.jpg"
                Else
                    paperpreview.ImageLocation = Application.StartupPath & "/template/img/encrypt.jpg"
                End If
                '设置试卷信息
                info_title.Text = IO.Path.GetFileNameWithoutExtension(path)
                info_databaseready.Text = "***"
                info_totalrow.Text = "***"
                info_question.Text = "***"
                info_autorotate.Text = "***"
                info_autocorrect.Text = "***"
                info_specsetting.Text = "***"
                info_adddate.Text = "***"
                info_page.Text = "***"
                info_linestyle.Text = "***"
                '设置按钮状态
                openpaperbt.Enabled = False
                papersettingbt.Enabled = False
                Buttonmodifytemplate.Enabled = False
                Buttoncopy.Enabled = False
                deletepaperbt.Enabled = False
                Exit Sub
            End If
        End If
   
        If path = "" Then
            Try
                xml.Load(Application.StartupPath + "\config.xml")
            Catch ex As System.Exception
                ShowErr(My.Resources.Msg5 + vbCrLf + ex.Message)
                Exit Sub
            End Try
            ' Each top-level node is expanded while its children are searched, and collapsed again
            ' if none matches. Slashes are made uniform on both sides, so "C:/a/b" matches
            ' "C:\a\b". Setting SelectedNode raises AfterSelect, which calls this method again
            ' with the node's path.
            If xml.SelectNodes("//setting/pathhistory/path").Count > 0 Then
                path = xml.SelectNodes("//setting/pathhistory/path").Item(0).InnerText
                For i = 0 To quelist.Nodes.Count - 1
                    quelist.Nodes(i).Expand()
                    For j = 0 To quelist.Nodes(i).Nodes.Count - 1
                        If Replace(quelist.Nodes(i).Nodes(j).Name, "/", "\") = Replace(path, "/", "\") Then
                            quelist.SelectedNode = quelist.Nodes(i).Nodes(j)
                            SelectedByMe = True
                            Exit For
                        End If
                    Next
                    If SelectedByMe Then Exit For
                    quelist.Nodes(i).Collapse()
                Next
            End If
            ' The memory figure is cached in config.xml. It is computed from the application
            ' folder size only when the cached value is missing, then saved, so later runs reuse
            ' the stored text.
            If xml.SelectNodes("//setting/memoryused").Count = 1 Then
                Label22.Text = xml.SelectNodes("//setting/memoryused").Item(0).InnerText
            Else
                Label22.Text = Math.Round(GetFolderSize(Application.StartupPath, True) / 1024 / 1024, 2).ToString & "MB    "
                EditSetting("memoryused", Label22.Text)
            End If

            ' IsFirstTimeRun is left unchanged when the isfirsttime node is absent.
            If xml.SelectNodes("//setting/isfirsttime").Count = 1 Then
                If xml.SelectNodes("//setting/isfirsttime").Item(0).InnerText = "false" Then
                    IsFirstTimeRun = False
                Else
                    IsFirstTimeRun = True
                End If
            End If

        End If

        ' Only a folder holding info.pap counts as a paper. The preview uses the scanned sample
        ' image when one exists, otherwise a language-specific placeholder.
        If File.Exists(path + "/info.pap") Then
            prepaperpath.Text = path
            If File.Exists(path + "/image/temp_sn.jpg") Then
                paperpreview.ImageLocation = path + "/image/temp_sn.jpg"
            Else
                If UILanguage = Language.ENG Then
                    paperpreview.ImageLocation = Application.StartupPath + "/template/img/nopic_eng.jpg"
                Else
                    paperpreview.ImageLocation = Application.StartupPath + "/template/img/nopic.jpg"
                End If
            End If

            Try
                xml.Load(path + "/info.pap")
            Catch ex As System.Exception
                ShowErr(My.Resources.Msg10 + vbCrLf + ex.Message)
                Exit Sub
            End Try

            ' Every field below starts from a default that is shown when its node is missing, and
            ' is overwritten only when exactly one node is found. The root element name
            ' "papaerinfo" must match the file as written.
            If xml.SelectNodes("//papaerinfo/title").Count = 1 Then
                info_title.Text = xml.SelectNodes("//papaerinfo/title").Item(0).InnerText
                ' Long titles are cut to fit the panel: a 20-character title becomes its first 13
                ' characters plus "...".
                If Len(info_title.Text) > 13 Then
                    info_title.Text = info_title.Text.Substring(0, 13) + "..."
                End If
                info_databaseready.Text = My.Resources.No
                If xml.SelectNodes("//papaerinfo/databaseready").Count = 1 Then
                    If xml.SelectNodes("//papaerinfo/databaseready").Item(0).InnerText = "true" Then
                        info_databaseready.Text = My.Resources.Yes
                    End If
                End If
                info_totalrow.Text = "0 " + My.Resources.Item
                If xml.SelectNodes("//papaerinfo/datarow").Count = 1 Then
                    info_totalrow.Text = xml.SelectNodes("//papaerinfo/datarow").Item(0).InnerText + " " + My.Resources.Item
                End If
                info_question.Text = "0 " + My.Resources.Item
                If xml.SelectNodes("//papaerinfo/totalquestion").Count = 1 Then
                    info_question.Text = xml.SelectNodes("//papaerinfo/totalquestion").Item(0).InnerText + "  " + My.Resources.Item
                End If
                info_autorotate.Text = My.Resources.Yes
                If xml.SelectNodes("//papaerinfo/autorotate").Count = 1 Then
                    If xml.SelectNodes("//papaerinfo/autorotate").Item(0).InnerText = "false" Then
                        info_autorotate.Text = My.Resources.No
                    End If
                End If
                info_autocorrect.Text = My.Resources.Yes
                If xml.SelectNodes("//papaerinfo/autocorrect").Count = 1 Then
                    If xml.SelectNodes("//papaerinfo/autocorrect").Item(0).InnerText = "false" Then
                        info_autocorrect.Text = My.Resources.No
                    End If
                End If
                ' The special setting defaults to the current paper's three critical values. A
                ' stored value is shown only if it splits into exactly three comma-separated
                ' parts; otherwise a warning appears and the defaults stay.
                info_specsetting.Text = CurPaperConfig.CriticalValue.TimesOfMean & " , " & CurPaperConfig.CriticalValue.MinimunPercent & " , " & CurPaperConfig.CriticalValue.NoiseReductionMaxLength
                If xml.SelectNodes("//papaerinfo/specialsetting").Count = 1 Then
                    Dim spe() As String = Split(xml.SelectNodes("//papaerinfo/specialsetting").Item(0).InnerText, ",")
                    If spe.Length = 3 Then
                        info_specsetting.Text = xml.SelectNodes("//papaerinfo/specialsetting").Item(0).InnerText
                    Else
                        MsgBox(My.Resources.Msg11, MsgBoxStyle.Exclamation)
                    End If
                End If
                info_adddate.Text = xml.SelectNodes("//papaerinfo/adddate").Item(0).InnerText
                info_page.Text = " 0" + My.Resources.Page
                If xml.SelectNodes("//papaerinfo/validpage").Count = 1 Then
                    info_page.Text = xml.SelectNodes("//papaerinfo/validpage").Item(0).InnerText + " " + My.Resources.Page
                End If
                info_linestyle.Text = My.Resources.Solidline
                If xml.SelectNodes("//papaerinfo/boxstyle").Count = 1 Then
                    If xml.SelectNodes("//papaerinfo/boxstyle").Item(0).InnerText = "dotted" Then
                        info_linestyle.Text = My.Resources.Dottedline
                    Else
                        info_linestyle.Text = My.Resources.Solidline
                    End If
                End If
            End If

        End If
        ' ImageLocation keeps its value between calls, so the buttons follow whichever preview was
        ' last set, by this call or an earlier one.
        If paperpreview.ImageLocation = "" Then
            openpaperbt.Enabled = False
            papersettingbt.Enabled = False
            Buttonmodifytemplate.Enabled = False
            Buttoncopy.Enabled = False
            deletepaperbt.Enabled = False
            encryp_bt.Enabled = False

        Else
            openpaperbt.Enabled = True
            papersettingbt.Enabled = True
            Buttonmodifytemplate.Enabled = True
            Buttoncopy.Enabled = True
            deletepaperbt.Enabled = True
            encryp_bt.Enabled = True
        End If

        quelist.Focus()

    End Sub
    ''' <summary>
    ''' Only child nodes (Level &gt; 0) are papers; top-level nodes are groups. The parent's index
    ''' is stored in CurInNodeIndex.
    ''' </summary>
    Private Sub quelist_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles quelist.AfterSelect
        If quelist.SelectedNode.Level > 0 Then
            CurInNodeIndex = quelist.SelectedNode.Parent.Index
            If e.Node.Tag.ToString = "enc" Then
                ShowPaperInfo(e.Node.Name)
                Exit Sub
            End If
            ' A paper folder that no longer exists is dropped from the path history, and the whole
            ' tree is rebuilt from scratch.
            If Directory.Exists(e.Node.Name) = False Then
                '试卷已经不存在 或已被移动 则从记忆历史中除 并从新加载试卷列表
                DelPathHistory(e.Node.Name)
                loadquelist("")

            Else
                ShowPaperInfo(e.Node.Name)
            End If
        End If
    End Sub

    Public Sub ReCountRow()

        ' Error counts are refreshed only when a paper is open and no scan is running.
        If IsFileOpened And Not IsScanning Then
            ReCountErrors()
        End If
    End Sub

    ''' <summary>
    ''' Finds the largest id in column 0. The loop stops one row short of RowCount, so the grid's
    ''' last row is never read.
    ''' </summary>
    Public Sub ReCountMaxRowID()
        CurDataGridMaxID = 0
        For i = 0 To mydatagrid.RowCount - 2
            If CInt(mydatagrid.Rows(i).Cells(0).Value.ToString) > CurDataGridMaxID Then
                CurDataGridMaxID = CInt(mydatagrid.Rows(i).Cells(0).Value.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts error cells and error rows over every column of each grid row except the last. A
    ''' blank or duplicate value marks both the cell and its row. An empty (Nothing) cell adds to
    ''' the cell count but does not mark the row. With three counted rows and one error row, the row
    ''' display reads "1/3".
    ''' </summary>
    Public Sub ReCountErrors()
        Dim ErrorItem, ErrorRow As Integer


        Dim curvalue As String = ""
        Dim IsErrorCurRow As Boolean = False
        For i = 0 To mydatagrid.RowCount - 2

            IsErrorCurRow = False
            For j = 0 To mydatagrid.ColumnCount - 1
                If Not mydatagrid.Rows(i).Cells(j).Value Is Nothing Then
                    curvalue = mydatagrid.Rows(i).Cells(j).Value.ToString
                    If IsBlankValue(curvalue) Or IsDupValue(curvalue) Then
                        IsErrorCurRow = True
                        ErrorItem += 1
                    End If
                Else
                    ErrorItem += 1
                End If

            Next
            If IsErrorCurRow = True Then ErrorRow += 1
        Next
        ErrorRowDisplay.Text = ErrorRow & "/" & mydatagrid.RowCount - 1
        ItemErrorDisplay.Text = ErrorItem & "/" & CurPaperConfig.QueCount * (mydatagrid.RowCount - 1)
    End Sub

    ''' <summary>
    ''' Runs on a watcher thread. The shared notifiedfiles set is locked so two events for the same
    ''' path cannot both pass; each path is handled at most once until the set is cleared.
    ''' </summary>
    Private Sub FileSystemWatcher1_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)

        SyncLock notifiedfiles
            If notifiedfiles.Contains(e.FullPath) Then Exit Sub
            notifiedfiles.Add(e.FullPath, Nothing)
        End SyncLock

        ' The path is recorded before this check, so a ".part" file is skipped for good under that
        ' name.
        If e.FullPath.ToLower.EndsWith(".part") Then Exit Sub

        ' Nothing is done unless WaitTillCanOpenFileForWrite returns True for the file. The
        ' EndsWith tests have no dot, so any name ending in "pdf", "tif" or "tiff" takes those
        ' branches.
        If WaitTillCanOpenFileForWrite(e.FullPath, 60) Then
            Dim curpicfile As String = e.FullPath.ToLower
            If curpicfile.EndsWith("pdf") Then
                Dim p As New PDF_ImgExtraction
                Dim tifffiles As List(Of String) = p.ExtractImage(e.FullPath)
                For Each tif As String In tifffiles
                    ' Me.Invoke runs AutoAddPicItem on the UI thread and waits, once for each
                    ' image extracted from the PDF.
                    Me.Invoke(New AddPicItemDelegate(AddressOf AutoAddPicItem), New FileInfo(tif))
                Next
                Exit Sub
            ElseIf curpicfile.EndsWith("tif") Or curpicfile.EndsWith("tiff") Then
                Dim p As New TIF_ImgExtraction
                Dim tifffiles As List(Of String) = p.ExtractImage(e.FullPath)
                For Each tif As String In tifffiles
                    Me.Invoke(New AddPicItemDelegate(AddressOf AutoAddPicItem), New FileInfo(tif))
                Next
            Else
                Try
                    ' Any other file is accepted only if it loads as an image. It is disposed at
                    ' once so the file is not held open, and files that fail to load are silently
                    ' ignored.
                    Dim tmppic As System.Drawing.Image = System.Drawing.Image.FromFile(e.FullPath)
                    tmppic.Dispose()
                    Me.Invoke(New AddPicItemDelegate(AddressOf AutoAddPicItem), New FileInfo(e.FullPath))
                Catch ex As System.Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing notifiedfiles lets the same paths be reported again if a watcher is started later.
    ''' </summary>
    Public Sub CloseFolderWathcer()
        If Not folderwatcher Is Nothing Then
            folderwatcher.Dispose()
            watchpathlb.Text = ""
            notifiedfiles.Clear()
        End If
    End Sub

    Public Sub CallLoadPic()
        ' The picture tab (index 1) is opened directly when a paper is open or that tab is already
        ' shown; otherwise the user is asked to open a paper first.
        If Not IsFileOpened And MainTabControl.SelectedIndex <> 1 Then
            AskToOpenFile()
        Else
            MainTabControl.SelectTab(1)
            LoadPicFromDisk()
        End If
    End Sub

    ''' <summary>
    ''' Waits m milliseconds while still pumping the message loop through DoEvents, so the window
    ''' keeps repainting and handling input during the wait.
    ''' </summary>
    Public Sub Delay(ByVal m As Integer)
        Dim Later As DateTime = DateTime.Now.AddMilliseconds(m)
        Do While Later > DateTime.Now
            Application.DoEvents()
        Loop
    End Sub

    Public Sub SaveData(Optional ByVal ShowMsg As Boolean = True)
        Dim CurValue As String
        Dim mdbcmd As New OleDbCommand
        Dim queTitle As String
        Dim J As Integer = 0
        Dim IsComBine As Boolean
        Dim I As Integer = 0
        ' The rows are written back with score 0, so scores and ranks must be counted again.
        CurPaperConfig.ScoreCounted = False


        ' The connection is reopened before commands are bound to it.
        ReOpenMDB()
        mdbcmd.Connection = mdb
        Dim cri, already As String

        ' For a new database, one varchar column is added per grid column, using the column Name
        ' or else the header text. Combine-type question columns also get a "_tag" column, and
        ' then score and rank number columns are added.
        If Not CurPaperConfig.DatabaseIsReady Then
            Try
                For J = 0 To mydatagrid.ColumnCount - 1
                    IsComBine = False
                    queTitle = mydatagrid.Columns(J).Name
                    If queTitle = "" Then
                        queTitle = mydatagrid.Columns(J).HeaderText
                    End If
                    If J > 3 Then
                        If CurPaperConfig.StructureRow.Cell(J - 4).Type = DataCell.DataType.combine Then
                            IsComBine = True
                        End If
                    End If
                    If IsComBine Then
                        mdbcmd.CommandText = "ALTER TABLE [data]  ADD " & BracketName(queTitle) & " varchar ," & BracketName(queTitle & "_tag") & " varchar """
                    Else
                        mdbcmd.CommandText = "ALTER TABLE [data]  ADD " & BracketName(queTitle) & " varchar """
                    End If
                    mdbcmd.ExecuteNonQuery()
                Next
                mdbcmd.CommandText = "ALTER TABLE [data]  ADD [score] number,[rank] number """
                mdbcmd.ExecuteNonQuery()
                CurPaperConfig.DatabaseIsReady = True
                setdatabaseready()
            Catch ex As Exception
                ShowErr(ex.Message)
            End Try
        Else
            Dim needToAddTitle As String = ","

            Dim dt As New DataTable
           
            ' Column names from the schema are joined as ",a,b,c," with commas at both ends. The
            ' InStr test on ",name," then matches whole names only, so "Q1" is not found inside
            ' ",Q10,".
            dt = mdb.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, Nothing, Nothing})
            For Each row As DataRow In dt.Rows
                needToAddTitle &= row.Item("Column_Name").ToString & ","
            Next

            For Each col As DataGridViewColumn In mydatagrid.Columns
                queTitle = col.Name
                If queTitle = "" Then
                    queTitle = col.HeaderText
                End If
                If InStr(needToAddTitle, "," & queTitle & ",") <= 0 Then
                    ' In this path a column counts as combine when its Tag is non-empty, not by
                    ' its structure type.
                    If col.Tag.ToString <> "" Then
                        mdbcmd.CommandText = "ALTER TABLE [data]  ADD " & BracketName(queTitle) & " varchar," & BracketName(queTitle & "_tag") & " varchar """

                    Else
                        mdbcmd.CommandText = "ALTER TABLE [data]  ADD " & BracketName(queTitle) & " varchar """

                    End If
                    mdbcmd.ExecuteNonQuery()
                End If
            Next

        End If

        ' Every stored row is deleted and the whole grid is inserted again, so the table ends up
        ' as a copy of the grid.
        mdbcmd.CommandText = "delete from [data]"
        mdbcmd.ExecuteNonQuery()


        Try
            ' Each insert builds the column list and "?" placeholders side by side. OleDb binds
            ' parameters by position, so a tag value is added right after its cell value. For a
            ' combine column Q1 this gives "[Q1],[Q1_tag]" and "?,?". The grid's last row is not
            ' saved.
            Do While I <> mydatagrid.RowCount - 1
                J = 0
                cri = ""
                already = ""
                mdbcmd.Parameters.Clear()
                Dim curValueTag As String
                Do While J <> mydatagrid.ColumnCount
                    Dim tagValue As String = Nothing
                    queTitle = mydatagrid.Columns(J).Name
                    If queTitle = "" Then queTitle = mydatagrid.Columns(J).HeaderText
                    cri &= BracketName(queTitle) & ","

                    If mydatagrid.Rows(I).Cells(J).Value Is Nothing Then
                        CurValue = ""
                    Else
                        If J >= 4 Then
                            ' Image cells are stored as the marker "#IMAGE#" instead of their
                            ' value.
                            If CurPaperConfig.StructureRow.Cell(J - 4).Type = DataCell.DataType.image Then
                                CurValue = "#IMAGE#"
                            ElseIf CurPaperConfig.StructureRow.Cell(J - 4).Type = DataCell.DataType.combine Then
                                cri &= BracketName(queTitle & "_tag") & ","
                                If mydatagrid.Rows(I).Cells(J).Tag Is Nothing Then mydatagrid.Rows(I).Cells(J).Tag = ""
                                curValueTag = ""
                                If mydatagrid.Rows(I).Cells(J).Tag.ToString <> "" Then
                                    curValueTag = mydatagrid.Rows(I).Cells(J).Tag.ToString
                                End If

                                CurValue = mydatagrid.Rows(I).Cells(J).Value.ToString
                                tagValue = If(curValueTag, "")
                            Else
                                CurValue = mydatagrid.Rows(I).Cells(J).Value.ToString
                            End If
                        Else
                            CurValue = mydatagrid.Rows(I).Cells(J).Value.ToString
                        End If
                    End If
                    already &= "?,"
                    mdbcmd.Parameters.AddWithValue("?", CurValue)
                    If tagValue IsNot Nothing Then
                        already &= "?,"
                        mdbcmd.Parameters.AddWithValue("?", tagValue)
                    End If
                    J += 1
                Loop

                ' Every row is written with score 0.
                cri &= "[score]"
                already &= "0"
                mdbcmd.CommandText = "Insert into [data] (" & cri & ") values (" & already & ")"
                mdbcmd.ExecuteNonQuery()
                I += 1
            Loop

            ' The saved row count is recorded in info.pap, and the report grid is unbound from its
            ' data source.
            EditInfoData("datarow", I.ToString)

            CurPaperConfig.DataHasChanged = False
            reportdatalist.DataSource = Nothing

            If ShowMsg Then MsgBox(My.Resources.Msg15, MsgBoxStyle.Information)
        Catch ex As Exception
            If ShowMsg Then MsgBox(My.Resources.Msg16 & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Function GetCombineDefaultTag(ByVal AbsIndex As Integer, ByVal CurValue As String) As String
        ' The column's Tag holds comma-separated tag names. Empty entries, as in "a,,b", are
        ' skipped in both loops and get no slice.
        Dim SpitBySpace() As String = Split(mydatagrid.Columns(AbsIndex).Tag.ToString, ",")
        Dim TagCount, TagLen, CurIndex As Integer
        TagCount = 0
        TagLen = 1
        CurIndex = 0
        Dim RetureStr As String = ""
        For Each Tag As String In SpitBySpace
            If Tag <> "" Then TagCount += 1
        Next


        ' The value is cut into one equal slice per non-empty tag. With tags "a,b,c" and "xxyyzz",
        ' TagLen is 2 and the result is "a*xx//b*yy//c*zz//". With 7 characters the last one is
        ' dropped. With 8, TagLen rounds to 3 and the last slice holds the 2 characters left. If there
        ' is no non-empty tag, the division is by zero and CInt throws OverflowException.
        TagLen = CInt(CurValue.Length / TagCount)
        TagCount = 0

        For Each Tag As String In SpitBySpace
            If Tag <> "" Then
                If TagCount - CurIndex > TagLen And TagCount - CurIndex < 2 * TagLen Then
                    TagLen = TagCount - CurIndex
                End If
                ' This clamp keeps Substring inside the value when the rounded slice length runs
                ' past its end.
                If CurIndex + TagLen > CurValue.Length Then TagLen = CurValue.Length - CurIndex
                RetureStr &= Tag & "*" & CurValue.Substring(CurIndex, TagLen) & "//"
                CurIndex += TagLen
            End If
        Next

        Return RetureStr
    End Function

    ''' <summary>
    ''' Scores each report row against the answer row, then ranks all non-answer rows. It exits
    ''' without changes when GetAnsRowIndex finds no answer row.
    ''' </summary>
    Public Sub CountScore()
        Dim AnsRowIndex As Integer = GetAnsRowIndex()

        If AnsRowIndex = -1 Then Exit Sub

        ReOpenMDB()
        Dim mdbcmd As New OleDbCommand
        Dim mdbr As OleDbDataReader
        Dim TotalScore As Double = 0
        mdbcmd.Connection = mdb

        ' Every score is first reset to -9999, so rows not in the report grid keep that value and
        ' rank last.
        mdbcmd.CommandText = "update [data] set [score]=-9999 "
        mdbcmd.ExecuteNonQuery()

        For I = 0 To reportdatalist.RowCount - 1
            If AnsRowID.ToString = reportdatalist.Rows(I).Cells("id").Value.ToString Then
                Continue For
            End If
            TotalScore = 0
            ' Image questions and questions that QueNeedOutput rejects are not scored. Report cell
            ' J+1 matches grid column J, since the report grid has one more leading column. Only
            ' an exact text match adds GetQueScore for that question.
            For J = 4 To mydatagrid.ColumnCount - 1
                If QueNeedOutput(mydatagrid.Columns(J).HeaderText) And Not CurPaperConfig.StructureRow.Cell(J - 4).Type = DataCell.DataType.image Then

                    If mydatagrid.Rows(AnsRowIndex).Cells(J).Value.ToString = reportdatalist.Rows(I).Cells(J + 1).Value.ToString Then
                        TotalScore += GetQueScore(mydatagrid.Columns(J).HeaderText, reportdatalist.Rows(I).Cells(J + 1).Value.ToString)

                    End If

                End If
            Next
            mdbcmd.CommandText = "update [data] set [score]=" & TotalScore & " where id=?"
            mdbcmd.Parameters.Clear()
            mdbcmd.Parameters.AddWithValue("?", reportdatalist.Rows(I).Cells("id").Value.ToString)
            mdbcmd.ExecuteNonQuery()
        Next

        ' Ranking shares a rank among equal scores, and the next distinct score takes its
        ' position. For scores 90, 90, 80 the ranks are 1, 1 and 3. CInt rounds before comparing,
        ' so 89.6 and 90 tie.
        Dim MinScore As Integer = 99999999
        Dim SameNumScore As Integer = 1
        Dim CurRank As Integer = 1
        Dim updatecmd As New OleDbCommand
        updatecmd.Connection = mdb

        mdbcmd.Parameters.Clear()
        mdbcmd.CommandText = "select score,autoid from [data] where isanswer<>'1' order by score desc"
        mdbr = mdbcmd.ExecuteReader
        While mdbr.Read
            If CInt(mdbr(0)) < MinScore Then
                MinScore = CInt(mdbr(0))
                SameNumScore = CurRank
            End If
            CurRank += 1
            updatecmd.CommandText = "update [data] set rank=" & SameNumScore & " where autoid=" & mdbr(1).ToString
            updatecmd.ExecuteNonQuery()
        End While
        mdbr.Close()
        ' CurRank still being 1 means no rows were read, and the user is told so.
        If CurRank = 1 Then MsgBox(My.Resources.Msg18, MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Maps a display header to its database column name. Three resource titles map to score, rank
    ''' and autoid; a question header maps to its column Name; anything else is returned unchanged.
    ''' </summary>
    Public Function GetQueName(ByVal QueTitle As String) As String
        If QueTitle = My.Resources.Spe18 Then Return "score"
        If QueTitle = My.Resources.Spe19 Then Return "rank"
        If QueTitle = My.Resources.Spe20 Then Return "autoid"


        For i = 4 To mydatagrid.ColumnCount - 1
            If mydatagrid.Columns(i).HeaderText = QueTitle Then
                Return mydatagrid.Columns(i).Name
            End If
        Next
        Return QueTitle
    End Function

    ''' <summary>
    ''' Wraps a name in brackets for SQL. A "]" inside the name would end the bracketed name early,
    ''' so such names throw ArgumentException instead.
    ''' </summary>
    Private Shared Function BracketName(ByVal name As String) As String
        If name.Contains("]") Then
            Throw New ArgumentException(name)
        End If
        Return "[" & name & "]"
    End Function
End Class
