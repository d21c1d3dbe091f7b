' Runs the report tab of the main form, and also template editing and opening a paper from disk.
' Picking a report in the tree unpacks the node's Name into page size, preview image, extra value
' rows and report id. The filter builder turns field, operator and value inputs into WHERE
' fragments in sqlstep2, and dofiltering applies them. Buttondone filters, counts objective scores
' when needed, sets a default save path and dispatches on reportid. CurPaperConfig.ScoreCounted is
' shared between these steps so that scores are counted once per run of the chosen report.
#Region "Imports..."

Imports System.IO
Imports OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO.Compression
Imports System.Data
Imports System.Data.SqlClient

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

#Region "Fields..."

    ' 当前试卷的样式
    ' 指示是否已打开一份阅卷文件

#End Region

#Region "阅卷"


    ''' <summary>
    ''' The node Name holds four fields split on the whole string "[$;$]": page size, preview image
    ''' path under the startup folder, comma-separated extra values and the report id. For example,
    ''' "30[$;$]img/a.jpg[$;$]x,,y[$;$]1_2" gives page size 30, preview img/a.jpg if that file
    ''' exists, two rows x and y, and id 1_2. A plug-in Tag only refreshes the config variables, and
    ''' only nodes with a tooltip update the details.
    ''' </summary>
    Private Sub reportlist_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles reportlist.AfterSelect

        If e.Node.Tag IsNot Nothing Then
            Dim rp As ReportPluginAPI.IReportPlugin
            rp = e.Node.Tag
            Me.ReportConfigWrapper1.Init(rp.GetReportConfig.Variables)
        End If
        If e.Node.ToolTipText <> "" Then
            Me.Label8.Text = e.Node.Text
            Me.temp_description.Text = e.Node.ToolTipText
            If File.Exists(Application.StartupPath + "/" + Split(e.Node.Name, "[$;$]")(1)) Then
                Me.temp_preview.ImageLocation = Application.StartupPath + "/" + Split(e.Node.Name, "[$;$]")(1)
            Else
                Me.temp_preview.ImageLocation = Application.StartupPath + "/template/img/temp0_0.jpg"
            End If

            ' When AutoPageSize is checked the box is disabled and keeps 999, so the template's
            ' page size is ignored.
            If Me.PageSize.Enabled Then
                If Split(e.Node.Name, "[$;$]")(0) <> "" Then
                    Me.PageSize.Text = Split(e.Node.Name, "[$;$]")(0)
                Else
                    Me.PageSize.Text = "20"
                End If
            End If
            Me.additionalvalue.Rows.Clear()
            Dim tmp_add() As String = Split(Split(e.Node.Name, "[$;$]")(2), ",")
            Me.reportid.Text = Split(e.Node.Name, "[$;$]")(3)
            For Each s As String In tmp_add
                If s <> "" Then
                    Me.additionalvalue.Rows.Add()
                    ' Because of the grid's trailing new-entry row, the row just added sits at
                    ' RowCount - 2; the value goes in column 1.
                    Me.additionalvalue.Rows.Item(Me.additionalvalue.RowCount - 2).Cells(1).Value = s
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Builds one WHERE fragment from field, operator and value and stops at the first empty input.
    ''' Every clause after the first gets an " and " prefix, and single quotes are doubled. For
    ''' example, Score, "&gt;", 60 gives " cint([Score]) &gt; cint('60') ", and Name, like, li gives
    ''' "[Name] like  '%li%' ".
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim andor As String
        If sqlinput1.Text = "" Then sqlinput1.Focus() : sqlinput1.DroppedDown = True : Exit Sub

        If sqlinput2.Text = "" Then sqlinput2.Focus() : sqlinput2.DroppedDown = True : Exit Sub

        If sqlinput3.Text = "" Then sqlinput3.Focus() : Exit Sub

        andor = ""

        If sqlstep2.Items.Count = 0 Then
            andor = ""
        Else
            andor = " and "
        End If
        ' Both sides are cast with cint, so "9" < "10" compares as numbers rather than as text.
        If sqlinput2.Text = ">" Or _
            sqlinput2.Text = "<" Then
            sqlstep2.Items.Add(andor + " cint([" + sqlinput1.Text + "]) " + sqlinput2.Text + " cint('" + sqlinput3.Text.Replace("'", "''") + "') ")
        Else
            If sqlinput2.Text = "like" Then
                sqlstep2.Items.Add(andor + "[" + sqlinput1.Text + "] like  '%" + sqlinput3.Text.Replace("'", "''") + "%' ")
            Else
                sqlstep2.Items.Add(andor + "[" + sqlinput1.Text + "] " + sqlinput2.Text + " '" + sqlinput3.Text.Replace("'", "''") + "' ")
            End If
        End If
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        dofiltering()
    End Sub

    ''' <summary>
    ''' Refills the value list with the sorted distinct values of the chosen column in [data], read
    ''' through the mdb connection. GetQueName turns the displayed field into the column expression.
    ''' </summary>
    Private Sub sqlinput1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sqlinput1.SelectedIndexChanged
        Me.sqlinput3.Text = ""
        Me.sqlinput3.Items.Clear()
        Dim que As String = Nothing
        Dim adptr As OleDbCommand

        Dim ds As New DataTable

        que = GetQueName(sqlinput1.Text)


        adptr = New OleDbCommand("Select distinct " + que + "  from [data] order by " + que, Me.mdb)


        Dim datar As OleDbDataReader

        datar = adptr.ExecuteReader()


        While datar.Read
            Me.sqlinput3.Items.Add(datar.Item(0))
        End While
        datar.Close()
        adptr.Dispose()

    End Sub

    ''' <summary>
    ''' Removing an item can leave a clause built with " and " at the top, so CheckNewFirstOne runs
    ''' after each removal.
    ''' </summary>
    Private Sub sqlstep2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sqlstep2.DoubleClick
        If sqlstep2.SelectedItems.Count > 0 Then
            sqlstep2.Items.RemoveAt(sqlstep2.SelectedIndex)
            CheckNewFirstOne()
        End If
    End Sub

    ''' <summary>
    ''' With nothing selected, the first clause is removed instead.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If sqlstep2.SelectedItems.Count > 0 Then
            sqlstep2.Items.RemoveAt(sqlstep2.SelectedIndex)
        Else
            If sqlstep2.Items.Count > 0 Then
                sqlstep2.Items.RemoveAt(0)
            End If
        End If
        CheckNewFirstOne()
    End Sub

    ''' <summary>
    ''' Switches between the clause list and the free SQL box, seeding an empty box with a query on
    ''' [database].
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        If sqlstep2.Visible Then
            Me.sqlstep2.Visible = False
            Me.sql.Visible = True
            If sql.Text = "" Then
                Me.sql.Text = "Select * from [database]"
            End If
        Else
            Me.sqlstep2.Visible = True
            Me.sql.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Inverts the majority. If more than half of the rows are checked, all are unchecked;
    ''' otherwise all are checked. CInt rounds half to even: with 5 rows the bound is 2, so 3
    ''' checked unchecks all; with 7 rows the bound is 4.
    ''' </summary>
    Private Sub ToolStripButton20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectallquebt.Click

        Dim changeto As Boolean = True
        Dim selected As Integer = 0
        For i As Integer = 0 To Me.reportQue.RowCount - 1
            ' Column 0 must hold a value whose text parses as True or False.
            If Boolean.Parse(Me.reportQue.Rows.Item(i).Cells(0).Value.ToString) = True Then
                selected += 1
            End If
        Next
        If selected > CInt(Me.reportQue.RowCount / 2) Then
            changeto = False
        End If
        For i As Integer = 0 To Me.reportQue.RowCount - 1
            Me.reportQue.Rows.Item(i).Cells(0).Value = changeto
        Next
    End Sub

    Private Sub ToolStripButton22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setquevaluebt.Click
        ' Writes the typed score into column 2 of every checked row, and only when the input is
        ' numeric.
        If Me.input_quescore.Text <> "" And IsNumeric(Me.input_quescore.Text) Then

            For i As Integer = 0 To Me.reportQue.RowCount - 1
                ' Grid row i is matched to structure cell i; image cells, and the special questions
                ' listed after the structure cells, are skipped and never get a score.
                If i < Me.CurPaperConfig.StructureRow.Cell.Length AndAlso Me.CurPaperConfig.StructureRow.Cell(i).Type <> DataCell.DataType.image Then
                    If Boolean.Parse(Me.reportQue.Rows.Item(i).Cells(0).Value.ToString) = True Then
                        Me.reportQue.Rows.Item(i).Cells(2).Value = Me.input_quescore.Text
                    End If
                End If
            Next
        End If
    End Sub


    Private Sub SaveScore_bt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savescore_bt.Click
        CallSaveScore()
    End Sub



    Private Sub AutoPageSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoPageSize.CheckedChanged
        If Me.AutoPageSize.Checked Then
            Me.PageSize.Text = 999.ToString
            Me.PageSize.Enabled = False
        Else
            Me.PageSize.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Id "-1" with no tree selection means no report was chosen, so the user is sent to tab 3. The
    ''' button stays disabled while the report runs.
    ''' </summary>
    Private Sub Buttondone_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttondone.Click
        If Me.reportid.Text = "-1" And Me.reportlist.SelectedNode Is Nothing Then
            MsgBox(My.Resources.Msg27, MsgBoxStyle.Information)
            Me.MainTabControl.SelectTab(3)
            Exit Sub
        Else
            Me.Buttondone.Enabled = False
        End If
        Try
            ' The filter runs when no data is loaded yet or when the sort grid has entries;
            ' RowCount > 1 allows for its trailing new-entry row.
            If Me.reportdatalist.RowCount = 0 Or Me.sortordergrid.RowCount > 1 Then
                Call dofiltering()
                ' 计算客观题分数
                If Me.sortordergrid.RowCount > 1 Then
                    For i As Integer = 0 To Me.sortordergrid.RowCount - 2
                        ' A sort column whose name appears in the Spe18/Spe19 text needs computed
                        ' scores. Scores are counted, the filter runs again so the sort sees them,
                        ' and ScoreCounted stops the report branches below from counting a second
                        ' time.
                        If InStr(" " + My.Resources.Spe18 + "," + My.Resources.Spe19, Convert.ToString(Me.sortordergrid.Rows(i).Cells(1).Value)) > 0 Then
                            ' 计算分数
                            Call CountScore()
                            Call dofiltering()
                            Me.CurPaperConfig.ScoreCounted = True
                        End If
                    Next
                End If
            End If
            ' An empty result after filtering sends the user to tab 4 and re-enables the button
            ' before leaving.
            If Me.reportdatalist.RowCount = 0 Then
                Me.MainTabControl.SelectTab(4)
                Me.Buttondone.Enabled = True
                Exit Sub
            End If
            ' The default path is the paper path plus an extension found in the format text after
            ' its first character. For example, "PDF file (*.pdf)" gives ".pdf", a format without
            ' .pdf or .xls gives ".html".
            If Me.savepath.Text = "" Then
                Me.savepath.Text = Me.CurPaperConfig.PaperPath
                If Me.outputformat.Text.ToLower.IndexOf(".pdf") > 0 Then
                    Me.savepath.Text += ".pdf"
                Else
                    If Me.outputformat.Text.ToLower.IndexOf(".xls") > 0 Then
                        Me.savepath.Text += ".xls"
                    Else
                        Me.savepath.Text += ".html"
                    End If
                End If
            End If


            ' The 1_x reports count objective scores first unless that was done above; 2_x and 3_1
            ' use the data as it is.
            Select Case Me.reportid.Text
                Case "1_1"
                    ' 计算客观题分数
                    If Me.CurPaperConfig.ScoreCounted = False Then
                        Call CountScore()
                    End If
                    Call Me.Report_1_1()
                Case "1_2"
                    ' 计算客观题分数
                    If Me.CurPaperConfig.ScoreCounted = False Then
                        Call CountScore()
                    End If
                    Call Me.Report_1_2()

                Case "1_3"
                    ' 计算客观题分数
                    If Me.CurPaperConfig.ScoreCounted = False Then
                        Call CountScore()
                        ' Report_1_3 reads the scores from the filter's copy [database], so the
                        ' filter runs again after the count.
                        Call dofiltering()
                    End If
                    Call Me.Report_1_3()

                Case "1_4"
                    ' 计算客观题分数
                    If Me.CurPaperConfig.ScoreCounted = False Then
                        Call CountScore()
                    End If
                    Call Me.Report_1_4()

                Case "1_5"
                    ' 计算客观题分数
                    If Me.CurPaperConfig.ScoreCounted = False Then
                        Call CountScore()
                    End If
                    Call Me.Report_1_5()
                Case "2_1"

                    Call Me.Report_2_1()

                Case "2_2"

                    Call report_counstructing()
                Case "3_1"
                    Call Me.Report_3_1()
                Case Else
                    ' Plug-in reports have the ids "6_" and their index.
                    If Me.reportid.Text.StartsWith("6_") Then Call ReportAdpter(Me.reportlist.SelectedNode.Tag)

            End Select
        Catch ex As Exception
            ' Any failure shows its message and stack trace; execution then falls through so the
            ' button is re-enabled.
            MsgBox(ex.Message + ex.StackTrace)
        End Try

        Me.Buttondone.Enabled = True
    End Sub


    ''' <summary>
    ''' Proposes a file on the desktop named after the paper title, with the filter's extension
    ''' taken from the chosen output format.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.sfd1.FileName = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "\" + Me.CurPaperConfig.PaperTitle
        If Me.outputformat.Text.ToLower.IndexOf(".pdf") > 0 Then
            Me.sfd1.Filter = Me.outputformat.Text + "|*.pdf"
        Else
            If Me.outputformat.Text.ToLower.IndexOf(".xls") > 0 Then
                Me.sfd1.Filter = Me.outputformat.Text + "|*.xls"
            Else
                Me.sfd1.Filter = Me.outputformat.Text + "|*.html"
            End If
        End If

        If Me.sfd1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.savepath.Text = Me.sfd1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Marks a row as the answer row: the single fully selected row if there is one, otherwise the
    ''' row of the first selected cell.
    ''' </summary>
    Private Sub SaveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem1.Click
        If Me.mydatagrid.SelectedRows.Count = 1 Then
            SetToAns(Me.mydatagrid.SelectedRows(0).Index)
        Else
            If Me.mydatagrid.SelectedCells.Count > 0 Then
                SetToAns(Me.mydatagrid.SelectedCells(0).RowIndex)
            Else
                MsgBox(My.Resources.Msg18, MsgBoxStyle.OkOnly)
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Offers to save changed data before the template editor opens; with no paper open, the user
    ''' is asked to open one.
    ''' </summary>
    Public Sub EditTemplate()
        If Me.IsFileOpened Then
            If Me.CurPaperConfig.DataHasChanged Then
                If AskForSaving() = MsgBoxResult.Yes Then
                    Call SaveData(False)
                End If
            End If
            ' The flag is cleared even when the user declines, so unsaved edits are dropped.
            Me.CurPaperConfig.DataHasChanged = False
            ' A saved template changes the grid's columns, so the paper is opened again.
            If TemplateForm.ShowDialog() = DialogResult.Yes Then loadpaper(CurPaperConfig.PaperPath & "/info.pap")
        Else
            AskToOpenFile()
        End If
    End Sub

    ''' <summary>
    ''' Adds the chosen file's folder to quelist, keyed by its full path and labelled with its last
    ''' segment. For example, D:\p\exam1\info.pap gives key D:\p\exam1 and text exam1. ShowPaperInfo
    ''' and loadpaper then run on that folder and file.
    ''' </summary>
    Public Sub OpenPaperFromDisk()
        Me.ofd1.InitialDirectory = Application.StartupPath
        Me.ofd1.FileName = ""
        Me.ofd1.Multiselect = False
        Me.ofd1.Filter = My.Resources.Text15
        Call Me.ofd1.ShowDialog()
        ' FileName was reset to "" before the dialog, so a cancelled dialog leaves it empty and
        ' nothing is loaded.
        If Me.ofd1.FileName <> "" Then
            Dim tmpdic As String = (New System.IO.FileInfo(Me.ofd1.FileName)).DirectoryName
            Me.quelist.Nodes.Add((New System.IO.FileInfo(Me.ofd1.FileName)).DirectoryName, Split(tmpdic, "\")(UBound(Split(tmpdic, "\"))), 0)
            Me.quelist.Nodes.Item(Me.quelist.Nodes.Count - 1).ImageIndex = 1
            Call Me.ShowPaperInfo((New System.IO.FileInfo(Me.ofd1.FileName)).DirectoryName)
            Call loadpaper(Me.ofd1.FileName)
        End If

    End Sub
End Class
