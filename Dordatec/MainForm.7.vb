Imports System
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Net.Mail
Imports ReportPluginAPI
Imports System.Management
Imports System.Threading
Imports NPOI
Imports NPOI.HSSF
Imports NPOI.HSSF.UserModel
Imports NPOI.SS
Imports System.Xml.Serialization
Imports AxShockwaveFlashObjects

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' All three fields must be numeric before anything is stored.
        If IsNumeric(inputnoofmean.Text) And IsNumeric(inputMinPercent.Text) And IsNumeric(inputminlength.Text) Then
            Button16.Enabled = False
            CurPaperConfig.CriticalValue.NoiseReductionMaxLength = inputminlength.Text
            CurPaperConfig.CriticalValue.TimesOfMean = Single.Parse(inputnoofmean.Text)
            CurPaperConfig.CriticalValue.MinimunPercent = inputMinPercent.Text
            ' The stored order is times-of-mean, min percent, min length, while SetCriteria takes
            ' min length, min percent, times-of-mean.
            EditInfoData("specialsetting", inputnoofmean.Text + "," + inputMinPercent.Text + "," + inputminlength.Text)
            SetCriteria(inputminlength.Text, inputMinPercent.Text, inputnoofmean.Text)
            MsgBox(My.Resources.Resources.Msg33, MsgBoxStyle.Information)
        Else
            MsgBox(My.Resources.Resources.Msg34, MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub RemoveDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveDataToolStripMenuItem.Click, ToolStripButton15.Click
        callrebuiltdata()
    End Sub
    Private Sub MultiOptionList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiOptionList.SelectedIndexChanged
        ' The checked items are joined with a trailing separator, so checking "A" and "C" gives
        ' "A,C,".
        Dim strTmp As String = "", strSplit As String = ","
        For j As Integer = 0 To MultiOptionList.CheckedItems.Count - 1
            strTmp += MultiOptionList.CheckedItems.Item(j).ToString + strSplit
        Next
        ' The grid column is turned into an index relative to the current page's start column,
        ' plus one, before it is passed to SetValue.
        SetValue(True, mydatagrid.CurrentRow.Index, mydatagrid.CurrentCell.ColumnIndex - GetAbsStartIndex(CurrentPageID) + 1, strTmp, False)
    End Sub
    Private Sub mydatagrid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mydatagrid.KeyDown
        ' Any key press or click in the grid stops automatic selection.
        TimerForAutoSelection.Stop()
        If e.KeyCode = Keys.F5 Then ClearFootPrint()
    End Sub
    Private Sub mydatagrid_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles mydatagrid.RowsAdded
        ReCountRow()
        ' The added row is the new-row placeholder, so the row just committed is the one above it;
        ' that row is refreshed and given an ID.
        If e.RowIndex > 0 Then RefreshRow(e.RowIndex - 1) Else RefreshRow(e.RowIndex)
        If e.RowIndex = 0 Then
            ' An unsaved first row is marked with ID -1.
            If mydatagrid.Rows(e.RowIndex).Cells(0).Value Is Nothing Then mydatagrid.Rows(e.RowIndex).Cells(0).Value = -1
        Else
            If mydatagrid.Rows(e.RowIndex - 1).Cells(0).Value Is Nothing Then
                CurDataGridMaxID = CurDataGridMaxID + 1
                mydatagrid.Rows(e.RowIndex - 1).Cells(0).Value = CurDataGridMaxID
            ElseIf mydatagrid.Rows(e.RowIndex - 1).Cells(0).Value.ToString = blankString Or mydatagrid.Rows(e.RowIndex - 1).Cells(0).Value.ToString = "-1" Then
                If e.RowIndex > 1 Then
                    CurDataGridMaxID = CurDataGridMaxID + 1
                    mydatagrid.Rows(e.RowIndex - 1).Cells(0).Value = CurDataGridMaxID
                Else
                    mydatagrid.Rows(e.RowIndex - 1).Cells(0).Value = 1
                End If
            End If
        End If

    End Sub
    Private Sub mydatagrid_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles mydatagrid.RowsRemoved
        ' Mono's grid takes out the new-row placeholder, always the last row, and puts it back
        ' when its window is made. The data rows are unchanged then, and without the placeholder
        ' the counts below would skip the last of them.
        If e.RowIndex = mydatagrid.RowCount And mydatagrid.RowCount > 0 Then Exit Sub
        ReCountRow()
        ReCountMaxRowID()
    End Sub
    Private Sub mydatagrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles mydatagrid.CellValueChanged
        ' Edits made while no file is open do not mark the data as changed.
        If IsFileOpened = True Then CurPaperConfig.DataHasChanged = True
        ' The colour is reset to white first, because ShowErrorRow treats any non-white data cell
        ' as an error.
        mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = White

        ' A null cell is turned into blankString so the ToString calls below cannot fail.
        If mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = blankString
        ' Column 0 holds the row ID and the last row is the new-row placeholder, so neither is
        ' marked as blank.
        If (mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "" Or mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = blankString) And e.ColumnIndex <> 0 And e.RowIndex <> mydatagrid.Rows.Count - 1 Then
            mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = blankString
            mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Yellow
        End If
        ' Later checks override earlier colours: yellow marks a blank, yellow-green a duplicate,
        ' and pink (set next) the row whose ID equals AnsRowID.
        If (IsDupValue(mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString) And e.ColumnIndex <> 0 And e.RowIndex <> mydatagrid.Rows.Count - 1) Then mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = YellowGreen
        If IsNumeric(mydatagrid.Rows(e.RowIndex).Cells(0).Value.ToString) Then If AnsRowID = CInt(mydatagrid.Rows(e.RowIndex).Cells(0).Value.ToString) Then mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Pink
        If CurPaperConfig.DataLoaded And e.ColumnIndex >= 4 Then
            ' Data columns start at 4, so question index = column - 4; choice cells keep the
            ' ConvertToBin result in Tag.
            If CurPaperConfig.StructureRow.Cell(e.ColumnIndex - 4).Type = DataCell.DataType.choice Then mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = ConvertToBin(mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString, e.ColumnIndex - 4)
        End If

        ' Editing a data cell in a real row fills empty columns 1 to 3 with "0", because later
        ' code splits and parses them.
        If e.ColumnIndex <> 0 And e.RowIndex <> mydatagrid.Rows.Count - 1 Then
            If mydatagrid.Rows(e.RowIndex).Cells(1).Value Is Nothing Then
                mydatagrid.Rows(e.RowIndex).Cells(1).Value = "0"
            ElseIf mydatagrid.Rows(e.RowIndex).Cells(1).Value.ToString = blankString Then
                mydatagrid.Rows(e.RowIndex).Cells(1).Value = "0"
            End If
            If mydatagrid.Rows(e.RowIndex).Cells(2).Value Is Nothing Then mydatagrid.Rows(e.RowIndex).Cells(2).Value = "0"
            If mydatagrid.Rows(e.RowIndex).Cells(3).Value Is Nothing Then mydatagrid.Rows(e.RowIndex).Cells(3).Value = "0"
        End If
        ReCountRow()
    End Sub
    Private Sub DelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelToolStripMenuItem.Click
        delrows()
    End Sub
    Private Sub ShowAllRowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllRowsToolStripMenuItem.Click
        Try
            ' RowCount - 2 skips the new-row placeholder.
            For i As Integer = 0 To mydatagrid.RowCount - 2
                mydatagrid.Rows(i).Visible = True
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowErrorRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowErrorRowToolStripMenuItem.Click
        Try
            For i As Integer = 0 To mydatagrid.RowCount - 2
                Dim flag As Boolean = False
                ' A row stays visible only if some answer cell, from column 4 onward, is not
                ' white, as coloured in CellValueChanged.
                For j As Integer = 4 To mydatagrid.ColumnCount - 1
                    If mydatagrid.Rows(i).Cells(j).Style.BackColor <> White Then
                        flag = True
                        Exit For
                    End If
                Next
                If flag = True Then
                    mydatagrid.Rows(i).Visible = True
                Else
                    mydatagrid.Rows(i).Visible = False
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        mydatagrid.SelectAll()
        delrows()
    End Sub
    Private Sub SaveToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem2.Click
        SaveData(True)
    End Sub
    Private Sub mydatagrid_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles mydatagrid.Scroll
        ' The list is placed by the cell's screen position, so it is hidden once the grid scrolls.
        MultiOptionList.Visible = False
    End Sub
    Private Sub DatagridView_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles mydatagrid.SortCompare
        ' Numeric pairs compare by value, so "10" sorts after "9"; if either value is not numeric,
        ' both compare as strings.
        If IsNumeric(e.CellValue1) And IsNumeric(e.CellValue2) Then e.SortResult = CInt(e.CellValue1) - CInt(e.CellValue2) Else e.SortResult = String.Compare(e.CellValue1.ToString, e.CellValue2.ToString)
        e.Handled = True
    End Sub
    Private Sub mydatagrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles mydatagrid.Sorted
        ' Sorting moves rows, so the cached row index is no longer valid.
        GlobalAnsRowIndex = -1
    End Sub
    Private Sub mydatagrid_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles mydatagrid.CellClick
        TimerForAutoSelection.Stop()
        ' The list only opens for data columns in real rows; the header (-1) and the placeholder
        ' row are ignored.
        If e.ColumnIndex > 3 And e.RowIndex > -1 Then
            If e.RowIndex >= mydatagrid.RowCount - 1 Then Exit Sub
            CurQueIndex = e.ColumnIndex - 4
            CurRowIndex = e.RowIndex

            ' Only multi-answer questions get the checklist; clicking any other column hides it.
            If CurPaperConfig.StructureRow.Cell(e.ColumnIndex - 4).Type <> DataCell.DataType.multi Then
                MultiOptionList.Visible = False : Exit Sub
            End If
            Dim rect As System.Drawing.Rectangle = mydatagrid.GetCellDisplayRectangle( _
                mydatagrid.CurrentCell.ColumnIndex, _
                mydatagrid.CurrentCell.RowIndex, False)
            Dim pt As New Point, indx As Integer = 0
            Dim fflg, fend As Boolean
            fflg = False : fend = False
            Dim CurInNode As String
            If CurPaperConfig.StructureRow.Cell(e.ColumnIndex - 4).Type <> DataCell.DataType.image Then
                CurInNode = mydatagrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
            Else
                CurInNode = "#IMAGE#"
            End If

            pt = rect.Location
            pt.X += mydatagrid.Location.X
            ' Keeps the list from running past the grid's right edge.
            If mydatagrid.Width < pt.X + MultiOptionList.Width Then pt.X = mydatagrid.Width - MultiOptionList.Width
            pt.Y = rect.Location.Y + mydatagrid.Location.Y + rect.Height
            MultiOptionList.Location = pt
            MultiOptionList.Width = 100 : If rect.Width > 100 Then MultiOptionList.Width = rect.Width
            MultiOptionList.Items.Clear()
            MultiOptionList.MaximumSize = New Size(200, 300)
            ' At most 50 options are read, and the list stops at the first empty entry, so
            ' "A,B,C," yields three options.
            Do While fend = False And indx < 50
                fflg = False
                If Split(CurPaperConfig.StructureRow.Cell(e.ColumnIndex - 4).DefaultValues, ",")(indx) = "" Then fend = True : Exit Do
                ' Both sides are wrapped in commas so that only whole options match: with a cell
                ' value of "A,BC,", option "B" is not checked.
                If InStr("," + CurInNode + ",", "," + Split(CurPaperConfig.StructureRow.Cell(e.ColumnIndex - 4).DefaultValues, ",")(indx) + ",") > 0 Then fflg = True
                MultiOptionList.Items.Add(Split(CurPaperConfig.StructureRow.Cell(e.ColumnIndex - 4).DefaultValues, ",")(indx), fflg)
                indx += 1
            Loop

            ' A second click at the same position hides the list, and a click on another multi
            ' cell moves it there; the position is remembered for the next click.
            If MultiOptionList.Visible = False Then
                MultiOptionList.Visible = True
                MultiOptionList.Height = MultiOptionList.PreferredHeight
            Else
                If MultiOption_CurrentPoint = MultiOptionList.Location Then MultiOptionList.Visible = False
            End If
            MultiOption_CurrentPoint = MultiOptionList.Location
        Else
            MultiOptionList.Visible = False
        End If
    End Sub
    Private Sub mydatagrid_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles mydatagrid.CellEnter
        Dim lastPageID As Integer
        Dim sameID As Boolean = False
        Try
            lastPageID = GetAbsPageID(e.ColumnIndex)
            'show Current Page ID on Responses and Data View 
            reloadpage_input.SelectedIndex = lastPageID - 1
        Catch ex As Exception
            ShowErr(ex.Message)
        End Try
        CurrentPageID = lastPageID
        ' sameID is True when this cell is on a different page than the previous one, which forces
        ' the image reload below.
        If lastPageID <> PrePage Then sameID = True
        PrePage = lastPageID

        Dim currentPicPath As String
        ' Clearing the offset boxes on each cell entry means ReRead offsets never carry over to
        ' another cell.
        dx.Text = "0" : dy.Text = "0" : rt.Text = "0.0"
        Try
            ' The image and template are reloaded for the first row, a changed row, or a changed
            ' page, but never for the header or the placeholder row. Example: PaperPath "C:\p",
            ' row ID 7, page 2 gives "C:/p/image/img_7_p2.jpg".
            If (e.RowIndex = 0 And mydatagrid.RowCount > 1 Or e.RowIndex <> CurRowIndex Or sameID = True) And e.RowIndex < mydatagrid.Rows.Count - 1 And e.RowIndex >= 0 Then
                CurRowIndex = e.RowIndex
                currentPicPath = Replace(CurPaperConfig.PaperPath + "\image\img_" + mydatagrid.Rows(CurRowIndex).Cells(0).Value.ToString + "_p" & lastPageID & ".jpg", "\", "/")
                SetflashVar("pic_path", currentPicPath, Nothing)
                SetflashVar("templatepath", Replace(CurPaperConfig.PaperPath + "\template_p" & lastPageID & ".tmp", "\", "/"), Nothing)
            End If
            If flashloaded = True And e.RowIndex >= 0 And e.RowIndex < mydatagrid.RowCount - 1 And e.ColumnIndex >= 0 Then
                If mydatagrid.Rows(e.RowIndex).Cells(1).Value Is Nothing = False And mydatagrid.Rows(e.RowIndex).Cells(2).Value Is Nothing = False Then
                    ' Columns 1 and 2 hold comma-separated read positions, one per page, so entry
                    ' page - 1 belongs to the current page.
                    If IsNumeric(mydatagrid.Rows(e.RowIndex).Cells(1).Value) = True And IsNumeric(mydatagrid.Rows(e.RowIndex).Cells(2).Value) = True Then ViewPic(e.ColumnIndex, Split(mydatagrid.Rows(e.RowIndex).Cells(1).Value.ToString, ",")(lastPageID - 1), Split(mydatagrid.Rows(e.RowIndex).Cells(2).Value.ToString, ",")(lastPageID - 1), mydatagrid.Rows(CurRowIndex).Cells(e.ColumnIndex).Value.ToString)
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub
    Private Sub AutoSizeColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoSizeColumnsToolStripMenuItem.Click
        If mydatagrid.AutoSizeColumnsMode <> DataGridViewAutoSizeColumnsMode.AllCells Then
            mydatagrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Else
            mydatagrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        End If

    End Sub

    ''' <summary>
    ''' Each option toggle shows the ok1 image when on and saves the new state with EditInfoData
    ''' under its own key.
    ''' </summary>
    Private Sub AutoRotateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRotateToolStripMenuItem.Click
        If CurPaperConfig.AutoRotate = True Then
            CurPaperConfig.AutoRotate = False : AutoRotateToolStripMenuItem.Image = Nothing : EditInfoData("autorotate", "false")
        Else
            AutoRotateToolStripMenuItem.Image = My.Resources.ok1 : CurPaperConfig.AutoRotate = True : EditInfoData("autorotate", "true")
        End If
    End Sub

    Private Sub AutoCorrectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoCorrectToolStripMenuItem.Click
        If CurPaperConfig.AutoCorrect = True Then
            CurPaperConfig.AutoCorrect = False : AutoCorrectToolStripMenuItem.Image = Nothing : EditInfoData("autocorrect", "false")
        Else
            AutoCorrectToolStripMenuItem.Image = My.Resources.ok1 : CurPaperConfig.AutoCorrect = True : EditInfoData("autocorrect", "true")
        End If
    End Sub
    Private Sub MoveSmoothlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveSmoothlyToolStripMenuItem.Click
        If CurPaperConfig.MoveSmoothly = True Then
            CurPaperConfig.MoveSmoothly = False : MoveSmoothlyToolStripMenuItem.Image = Nothing : EditInfoData("smoothmoving", "false") : SetflashVar("smoothmoving", "false", Nothing)
        Else
            MoveSmoothlyToolStripMenuItem.Image = My.Resources.ok1 : CurPaperConfig.MoveSmoothly = True : SetflashVar("smoothmoving", "true", Nothing) : EditInfoData("smoothmoving", "true")
        End If
    End Sub

    Private Sub DeleteBordersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteBordersToolStripMenuItem.Click
        If CurPaperConfig.CheckVariety = True Then
            CurPaperConfig.CheckVariety = False : DeleteBordersToolStripMenuItem.Image = Nothing : EditInfoData("deleteborder", "false")
        Else
            DeleteBordersToolStripMenuItem.Image = My.Resources.ok1 : CurPaperConfig.CheckVariety = True : EditInfoData("deleteborder", "true")
        End If
    End Sub

    Private Sub subtractsample_bt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles subtractsample_bt.Click
        If CurPaperConfig.SubtractSample = True Then
            CurPaperConfig.SubtractSample = False : subtractsample_bt.Image = Nothing : EditInfoData("subtractsample", "false")
        Else
            subtractsample_bt.Image = My.Resources.ok1 : CurPaperConfig.SubtractSample = True : EditInfoData("subtractsample", "true")
        End If
    End Sub

    Private Sub autotraceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles autotraceToolStripMenuItem.Click
        If CurPaperConfig.AutoTrace = True Then
            CurPaperConfig.AutoTrace = False : autotraceToolStripMenuItem.Image = Nothing : EditInfoData("autotrace", "false")
        Else
            autotraceToolStripMenuItem.Image = My.Resources.ok1 : CurPaperConfig.AutoTrace = True : EditInfoData("autotrace", "true")
        End If

    End Sub

    Private Sub ToolStripButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton21.Click
        callshowpro()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        If MsgBox(My.Resources.Resources.Msg41, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then Me.Dispose()
    End Sub

    Private Sub ModifyTemplateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyTemplateToolStripMenuItem.Click
        If IsFileOpened = False Then AskToOpenFile() : Exit Sub
        MainTabControl.SelectTab(4)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        If quelist.Nodes.Count > 0 Then
            ' The first node decides whether the tree counts as expanded; collapsing also resets
            ' CurInNodeIndex to -1.
            If quelist.Nodes(0).IsExpanded = True Then
                CurInNodeIndex = -1
                quelist.CollapseAll()
            Else
                quelist.ExpandAll()
            End If
        End If
    End Sub

    Private Sub mydatagrid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles mydatagrid.DataError
        ShowErr(e.Exception.Message)
    End Sub

    Private Sub lrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lrToolStripMenuItem.Click
        If SplitContainer8.Orientation <> Orientation.Vertical Then Exit Sub
        Layerout(1)
    End Sub

    Private Sub udToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udToolStripMenuItem.Click
        If SplitContainer8.Orientation <> Orientation.Horizontal Then Exit Sub
        Layerout(2)
    End Sub

    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
        ' The current time makes the value differ on every click, so repeated clicks each give the
        ' viewer a new value.
        SetflashVar("zoomintime", Now.ToString(), Nothing)
    End Sub

    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        SetflashVar("zoomouttime", Now.ToString(), Nothing)
    End Sub

    Private Sub fitsize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fitsize.Click
        CallFitSize()
    End Sub

    Private Sub initalsize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles initalsize.Click
        CallInitSize()
    End Sub


    Private Sub viewer_fscommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles viewer.FSCommand, errormodeviewer.FSCommand
        Dim fscmd As String = e.command
        ' The local dx and dy hide the text box fields, so those are reached through Me.
        Dim curReadPosX, curReadPosY, dx, dy As Integer, IsErrorViewer As Boolean
        Dim curFlashPlayer As MyFLashPlayer
        Select Case fscmd
            Case "ReRead"
                curReadPosX = Split(mydatagrid.Rows(CurRowIndex).Cells(1).Value.ToString, ",")(CurrentPageID - 1)
                curReadPosY = Split(mydatagrid.Rows(CurRowIndex).Cells(2).Value.ToString, ",")(CurrentPageID - 1)
                dx = Split(e.args, ",")(0)
                dy = Split(e.args, ",")(1)
                ' The boxes receive the click's offset from the stored read position for this
                ' page; a stored X of 120 and a click at 135 give "15".
                Me.dx.Text = (dx - curReadPosX).ToString
                Me.dy.Text = (dy - curReadPosY).ToString
                ' ScanningPageID must be the current page while ReReadPic runs.
                ScanningPageID = CurrentPageID
                ReReadPic(CurRowIndex)
                ScanningPageID = CurrentPageID
            Case "SetValue"

                ' args is "row,value,column"; a comma at position 0 or no comma is ignored.
                If e.args.IndexOf(",") > 0 Then
                    IsErrorViewer = False
                    curFlashPlayer = sender
                    ' The sender reference tells whether the value came from the error viewer or
                    ' the main viewer.
                    If errormodeviewer Is curFlashPlayer Then IsErrorViewer = True

                    ' A row of -1 means the current row with the column used as sent; otherwise
                    ' the row is explicit and the column is shifted by one.
                    If Split(e.args, ",")(0) = "-1" Then
                        SetValue(True, CurRowIndex, Split(e.args, ",")(2), Split(e.args, ",")(1), IsErrorViewer)
                    Else
                        SetValue(False, Split(e.args, ",")(0), Split(e.args, ",")(2) + 1, Split(e.args, ",")(1), IsErrorViewer)
                    End If
                End If

            Case "JumpRow"
                If Not e.args = "" Then
                    JumpRow(e.args)
                End If
            Case "CloseErrorViewer"
                CloseErrorModeViewer()
        End Select
    End Sub

    ''' <summary>
    ''' AutoZoom is sent only to the viewer; unlike the other toggles, it is not written with
    ''' EditInfoData.
    ''' </summary>
    Private Sub AutoZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoZoomToolStripMenuItem.Click
        If CurPaperConfig.AutoZoom = False Then
            CurPaperConfig.AutoZoom = True : AutoZoomToolStripMenuItem.Image = My.Resources.ok1 : SetflashVar("autozoom", "true", Nothing)
        Else
            CurPaperConfig.AutoZoom = False : AutoZoomToolStripMenuItem.Image = Nothing : SetflashVar("autozoom", "false", Nothing)
        End If
    End Sub


End Class
