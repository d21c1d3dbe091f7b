' Builds the main answer grid from the paper's XML templates, then fills it with the rows stored
' in the paper's Access database. LoadDataFromMDB first resets every grid and list it owns and
' adds four fixed columns. It then adds one column per template item and records each item's type
' in CurPaperConfig.StructureRow, and builds ColNameList so that only database fields with a
' matching column are copied into rows. ReOpenMDB must run before any query against mdb, and
' RefreshRow colours each loaded row. QueAreUnique and CheckReg are separate checks on template
' titles and on the registration record.
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Rebuilds all grid state from scratch, so it can be called again after a paper changes. Every
    ''' question column is named "AbsID_P_" plus the page number, a type code and the item id;
    ''' database fields are matched to columns by that name.
    ''' </summary>
    Private Sub LoadDataFromMDB()
        mydatagrid.Rows.Clear()
        mydatagrid.Columns.Clear()
        Me.condition_que.Items.Clear()
        mydatagrid.DataSource = Nothing
        Me.reportQue.Rows.Clear()
        reportQue.AllowUserToOrderColumns = False
        reportQue.Columns.Item(0).SortMode = DataGridViewColumnSortMode.NotSortable
        reportQue.Columns.Item(1).SortMode = DataGridViewColumnSortMode.NotSortable
        reportQue.Columns.Item(2).SortMode = DataGridViewColumnSortMode.NotSortable
        reportQue.EditMode = DataGridViewEditMode.EditOnEnter
        Me.additionalvalue.Rows.Clear()
        Me.sortordergrid.Rows.Clear()
        ' Only the first two columns of these grids are kept, so extra columns left by an earlier
        ' load do not pile up.
        If additionalvalue.ColumnCount > 2 Then additionalvalue.Columns.RemoveAt(2)
        If sortordergrid.ColumnCount > 2 Then sortordergrid.Columns.RemoveAt(1)
        Try
            reportdatalist.DataSource = Nothing '這里要加上不然會異常
            reportdatalist.Rows.Clear()
            reportdatalist.Columns.Clear()
        Catch ex As Exception
            ShowErr("reportdatalist" & ex.Message)
        End Try

        ' The first four columns (ID, start_x, start_y, isanswer) come before every question
        ' column, so question columns start at grid index 4 and the isanswer flag is always cell
        ' 3.
        Dim col0 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col0.HeaderText = "ID"
        col0.Tag = ""
        col0.Name = "ID"
        col0.Width = 30
        col0.DefaultCellStyle.NullValue = "-1"
        col0.Frozen = True
        col0.DefaultCellStyle.ForeColor = Color.Violet
        col0.DefaultCellStyle.Font = New Font("Arial", 11, FontStyle.Bold)
        mydatagrid.Columns.Add(col0)
        mydatagrid.Columns.Item(0).ReadOnly = True

        Dim col1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col1.HeaderText = "start_x"
        col1.Name = "start_x"
        col1.Width = 30
        col1.Tag = ""
        col1.DefaultCellStyle.NullValue = "-1"
        col1.Visible = False
        mydatagrid.EditMode = DataGridViewEditMode.EditOnEnter
        mydatagrid.Columns.Add(col1)
        ' "ID" is the first entry of condition_que, so SelectedIndex 0 later picks the ID
        ' condition.
        condition_que.Items.Add("ID")

        Dim col2 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col2.HeaderText = "start_y"
        col2.Name = "start_y"
        col2.Width = 30
        col2.Tag = ""
        col2.DefaultCellStyle.NullValue = "-1"
        col2.Visible = False
        mydatagrid.Columns.Add(col2)

        Dim col3 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col3.HeaderText = "isanswer"
        col3.Name = "isanswer"
        col3.Width = 30
        col3.Tag = ""
        col3.DefaultCellStyle.NullValue = "-1"
        col3.Visible = False
        mydatagrid.Columns.Add(col3)

        ' Queindex counts items across all pages, not per page. It indexes StructureRow cells and
        ' ends as ValidQueCount.
        Dim Queindex As Integer = 0
        Dim ErrorFlag As Boolean = False

        ' Pages are numbered from 1, so page k is loaded from template_pk.tmp in the paper folder.
        For k As Integer = 1 To CurPaperConfig.TotalTempate
            Dim myxmlconfig As New XmlDocument
            Try
                myxmlconfig.Load(CurPaperConfig.PaperPath & "\template_p" & k & ".tmp")
                ' Only page 1 must contain items; later pages may be empty. A load error on any
                ' page also sets ErrorFlag, and the load stops before any database access.
                If myxmlconfig.SelectNodes("//itemlist/item").Count < 1 And k = 1 Then
                    MsgBox(My.Resources.Msg8, MsgBoxStyle.Information)
                    ErrorFlag = True
                End If
            Catch
                MsgBox(My.Resources.Msg9, MsgBoxStyle.Information)
                ErrorFlag = True
            End Try
            If ErrorFlag Then Exit Sub
            For Each xn As XmlNode In myxmlconfig.SelectNodes("//itemlist/item")
                Dim mytype As DataCell.DataType
                ' An item without exactly one type node is treated as a choice. A choice whose
                ' ismulti text is exactly "true" becomes multi.
                If xn.SelectNodes("type").Count = 1 Then
                    mytype = System.Enum.Parse(GetType(DataCell.DataType), xn.SelectSingleNode("type").InnerText)
                Else
                    mytype = DataCell.DataType.choice
                End If

                If mytype = DataCell.DataType.choice Then
                    If xn.SelectNodes("ismulti").Count > 0 Then
                        If xn.SelectSingleNode("ismulti").InnerText = "true" Then mytype = DataCell.DataType.multi
                    End If
                End If

                ' The type is stored by running item index across pages, e.g. with 3 items on page
                ' 1 the first item of page 2 goes to cell 3.
                CurPaperConfig.StructureRow.Cell(Queindex).Type = mytype
                condition_que.Items.Add(xn.SelectSingleNode("title").InnerText)
                'highly coupled!
                If mytype = DataCell.DataType.choice Or mytype = DataCell.DataType.multi Then
                    ' Choice and multi items share the "_cho" code. For example, item id 5 on page
                    ' 2 gives the column and field name AbsID_P_2_cho5.
                    ColNameList &= "AbsID_P_" & k & "_cho" & xn.SelectSingleNode("id").InnerText & ","
                    If mytype = DataCell.DataType.multi Then
                        Dim acol As New DataGridViewTextBoxColumn
                        acol.SortMode = DataGridViewColumnSortMode.NotSortable
                        acol.HeaderText = xn.SelectSingleNode("title").InnerText
                        acol.ToolTipText = My.Resources.Text9
                        acol.Name = "AbsID_P_" & k & "_cho" & xn.SelectSingleNode("id").InnerText
                        acol.ReadOnly = True
                        acol.Tag = ""
                        acol.Width = 50
                        mydatagrid.Columns.Add(acol)
                    Else
                        ' Single choices get a drop-down of the item's box values. dupString and
                        ' blankString are added so that values mapped to those markers on load are
                        ' valid combo entries.
                        Dim acol As New DataGridViewComboBoxColumn
                        acol = CreateComboBoxColumn(xn.SelectSingleNode("title").InnerText, 50)
                        For Each itemnode As XmlNode In xn.SelectNodes("boxlist/box")
                            acol.Items.Add(itemnode.SelectSingleNode("value").InnerText)
                        Next
                        acol.SortMode = DataGridViewColumnSortMode.NotSortable
                        acol.ToolTipText = My.Resources.Text10
                        acol.Items.Add(dupString)
                        acol.Items.Add(blankString)
                        acol.Tag = ""
                        acol.HeaderText = xn.SelectSingleNode("title").InnerText
                        acol.Name = "AbsID_P_" & k & "_cho" & xn.SelectSingleNode("id").InnerText
                        mydatagrid.Columns.Add(acol)
                    End If
                    ' DefaultValues gets each box value followed by a comma, e.g. boxes A, B, C
                    ' give "A,B,C,".
                    For Each itemnode As XmlNode In xn.SelectNodes("boxlist/box")
                        CurPaperConfig.StructureRow.Cell(Queindex).DefaultValues &= itemnode.SelectSingleNode("value").InnerText & ","
                    Next
                ElseIf mytype = DataCell.DataType.combine Then
                    ' A combine item adds two field names: the value field and a "_tag" field. The
                    ' "_tag" field gets no column of its own; on load its value goes into the Tag
                    ' of the matching value cell.
                    ColNameList &= "AbsID_P_" & k & "_cbg" & xn.SelectSingleNode("id").InnerText & ",AbsID_P_" & k & "_cbg" & xn.SelectSingleNode("id").InnerText & "_tag,"
                    Dim ts As New DataGridViewTextBoxColumn
                    Dim tsCell As New DataGridViewTextBoxCell
                    Dim Newstr As String = ""
                    ts.HeaderText = xn.SelectSingleNode("title").InnerText
                    ts.ToolTipText = My.Resources.Text11
                    ts.Name = "AbsID_P_" & k & "_cbg" & xn.SelectSingleNode("id").InnerText
                    ts.ReadOnly = True
                    ts.Width = 50
                    For Each itemnode As XmlNode In xn.SelectNodes("grouplist/item")
                        Newstr &= itemnode.SelectSingleNode("id").InnerText & "*//"
                    Next
                    ts.Tag = Newstr
                    ts.CellTemplate = tsCell
                    ' The column's final Tag is the item's groupids text; the data loop checks
                    ' this Tag for "//".
                    ts.Tag = xn.SelectSingleNode("groupids").InnerText
                    mydatagrid.Columns.Add(ts)
                ElseIf mytype = DataCell.DataType.barcode Then
                    ColNameList &= "AbsID_P_" & k & "_barc" & xn.SelectSingleNode("id").InnerText & ","
                    Dim t1 As New DataGridViewTextBoxColumn
                    Dim t1Cell As New DataGridViewTextBoxCell
                    Dim Newstr As String = ""
                    t1.HeaderText = xn.SelectSingleNode("title").InnerText
                    t1.ToolTipText = My.Resources.Text12
                    t1.Name = "AbsID_P_" & k & "_barc" & xn.SelectSingleNode("id").InnerText
                    t1.ReadOnly = False
                    t1.Width = 50
                    t1.Tag = ""
                    t1.CellTemplate = t1Cell
                    mydatagrid.Columns.Add(t1)
                ElseIf mytype = DataCell.DataType.ocr Then
                    ColNameList &= "AbsID_P_" & k & "_ocr" & xn.SelectSingleNode("id").InnerText & ","
                    Dim t1 As New DataGridViewTextBoxColumn
                    Dim t1Cell As New DataGridViewTextBoxCell
                    Dim Newstr As String = ""
                    t1.HeaderText = xn.SelectSingleNode("title").InnerText
                    t1.ToolTipText = My.Resources.Text13
                    t1.Name = "AbsID_P_" & k & "_ocr" & xn.SelectSingleNode("id").InnerText
                    t1.ReadOnly = False
                    t1.Width = 50
                    t1.Tag = ""
                    t1.CellTemplate = t1Cell
                    mydatagrid.Columns.Add(t1)
                ElseIf mytype = DataCell.DataType.image Then
                    ' Image items use "_pic". On load, a stored "#IMAGE#" marker is replaced by
                    ' the image resource.
                    ColNameList &= "AbsID_P_" & k & "_pic" & xn.SelectSingleNode("id").InnerText & ","
                    '===============image
                    Dim az As New DataGridViewImageColumn
                    Dim azbox As New DataGridViewImageCell
                    az.ToolTipText = My.Resources.Text14
                    az.HeaderText = xn.SelectSingleNode("title").InnerText
                    az.Name = "AbsID_P_" & k & "_pic" & xn.SelectSingleNode("id").InnerText
                    az.ReadOnly = True
                    az.Width = 50
                    az.Tag = ""
                    az.Image = My.Resources.image
                    azbox.ToolTipText = "image"
                    az.CellTemplate = azbox
                    az.ImageLayout = DataGridViewImageCellLayout.Normal
                    mydatagrid.Columns.Add(az)

                End If
                Queindex += 1
            Next
        Next
        ' The total item count across all pages is kept for later use.
        ValidQueCount = Queindex 'for reprint

        Me.condition_que.Items.Add(My.Resources.Spe1)
        Me.condition_que.Items.Add(My.Resources.Spe2)
        Me.condition_que.Items.Add(My.Resources.Spe3)
        Me.condition_que.Items.Add(My.Resources.Spe4)

        Dim temp As New DataGridViewCellStyle
        temp.Font = New System.Drawing.Font("Arial", 9)
        Me.piclist.ColumnHeadersDefaultCellStyle = temp
        Me.piclist.DefaultCellStyle = temp

        ' EventTable starts with a single entry of five slots, indices 0 to 4.
        ReDim Me.EventTable(0)
        ReDim EventTable(0)(4)
        Me.condition_que.SelectedIndex = 0
        Me.condition_logic.SelectedIndex = 0
        Me.Condtion_event.SelectedIndex = 0
        ' DoubleBuffered is a protected member of DataGridView, so it is set through reflection to
        ' reduce flicker while redrawing large grids.
        Dim dgvType As Type = Me.mydatagrid.GetType()
        Dim pi As Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pi.SetValue(Me.mydatagrid, True, Nothing)

        mydatagrid.AllowUserToDeleteRows = False
        mydatagrid.AutoGenerateColumns = False

        Dim DataReader As OleDb.OleDbDataReader
        Dim Cmd As New OleDb.OleDbCommand

        Dim ColCount As Integer = mydatagrid.Columns.Count
        Dim RowCount As Integer = mydatagrid.RowCount
        Dim Col As Integer = 0
        Dim DataCol As Integer
        Dim DataCount As Integer = 0
        Dim NewDataCount As Integer = 0
        ' Reopening makes sure the connection points at the data.mdb of the current paper before
        ' the count and select queries run.
        ReOpenMDB()

        Cmd.Connection = mdb
        Cmd.CommandText = "select count(*) from [data]"
        DataReader = Cmd.ExecuteReader()
        ' The row count is read first so that all rows can be gathered in an array and added in
        ' one AddRange call.
        If DataReader.Read Then DataCount = DataReader(0).ToString()
        DataReader.Close()
        ' In VB the bound is the last index, so DataCount - 1 gives exactly DataCount slots. When
        ' DataCount is 0 the array is empty and AddRange is skipped.
        Dim AppendRows(DataCount - 1) As DataGridViewRow 'must -1!!!
        Dim AnsRowIndex As Integer
        AnsRowIndex = -1
        Cmd.CommandText = "select * from [data]  order by autoid asc"
        DataReader = Cmd.ExecuteReader()
        ' Row 0 is used as a template that already has the grid's column layout; every record gets
        ' its own clone of it.
        Dim MyDataGridRow As DataGridViewRow = mydatagrid.Rows(0).Clone
        Do While DataReader.Read 'this not so fast...it's ok
            Col = 0
            DataCol = 0
            Dim NewDataRow As DataGridViewRow = MyDataGridRow.Clone
            ' RowCount starts at the grid's current row count. With only the new-row placeholder
            ' it starts at 1, so record n makes it n + 1 and the answer index RowCount - 2 becomes
            ' n - 1, its zero-based position.
            RowCount = RowCount + 1
            ' Field 0 is skipped: Col + 1 walks fields 1 to FieldCount - 1, so the loop runs
            ' FieldCount - 1 times.
            While Col <> DataReader.FieldCount - 1
                Dim CurVal As String = DataReader(Col + 1).ToString
                ' Stored values are normalised to the grid's blank and duplicate markers before
                ' they are placed in a cell.
                If IsBlankValue(CurVal) Then CurVal = blankString
                If IsDupValue(CurVal) Then CurVal = dupString

                ' The name is wrapped in commas so that, for example, AbsID_P_1_cho1 does not
                ' match inside AbsID_P_1_cho12. Fields with no matching entry are ignored.
                If InStr(ColNameList, "," & DataReader.GetName(Col + 1) & ",") > 0 Then
                    ' Fields at Col 4 and above are question fields. Lower positions fill the
                    ' fixed columns by name and also track the highest numeric ID.
                    If Col >= 4 Then
                        If DataReader(Col + 1).ToString = "#IMAGE#" Then
                            NewDataRow.Cells.Item(mydatagrid.Columns(DataReader.GetName(Col + 1)).Index).Value = My.Resources.image
                        ElseIf InStr(DataReader.GetName(Col + 1).ToString, "_tag") > 0 Then
                            If InStr(ColNameList, "," & Split(DataReader.GetName(Col + 1).ToString, "_tag")(0) & ",") > 0 Then
                                NewDataRow.Cells.Item(mydatagrid.Columns(Split(DataReader.GetName(Col + 1).ToString, "_tag")(0)).Index).Tag = CurVal
                            End If
                        ElseIf InStr(mydatagrid.Columns.Item(DataReader.GetName(Col + 1)).Tag.ToString, "//") > 0 Then
                            'for cbg
                            NewDataRow.Cells.Item(mydatagrid.Columns(DataReader.GetName(Col + 1)).Index).Value = CurVal
                        Else
                            ' This branch covers ordinary question cells: each gets the value and
                            ' an empty Tag. Columns whose Tag contains "//" take the value only,
                            ' so a Tag set from a "_tag" field is kept.
                            NewDataRow.Cells(mydatagrid.Columns.Item(DataReader.GetName(Col + 1)).Index).Value = CurVal
                            NewDataRow.Cells.Item(mydatagrid.Columns.Item(DataReader.GetName(Col + 1)).Index).Tag = ""
                        End If
                        DataCol = DataCol + 1
                    Else
                        If DataReader.GetName(Col + 1).ToString.ToUpper = "ID" Then
                            If IsNumeric(CurVal) Then
                                ' CurDataGridMaxID only grows. Non-numeric IDs are ignored, and it
                                ' is never reset here.
                                If CInt(CurVal) > CurDataGridMaxID Then CurDataGridMaxID = DataReader(Col + 1).ToString
                            End If
                        End If

                        NewDataRow.Cells(mydatagrid.Columns.Item(DataReader.GetName(Col + 1)).Index).Value = CurVal
                    End If
                End If
                Col = Col + 1
            End While
            ' A row flagged as the answer row has its flag cleared to "0" and its position
            ' remembered. If several rows are flagged, the last one wins.
            If NewDataRow.Cells(3).Value.ToString = "1" Then
                NewDataRow.Cells(3).Value = "0"
                AnsRowIndex = RowCount - 2
            End If
            AppendRows(NewDataCount) = NewDataRow
            NewDataCount = NewDataCount + 1
            Try

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Loop
        'AddRange must not be called when there are no rows.
        If NewDataCount > 0 Then
            mydatagrid.Rows.AddRange(AppendRows)

            ' Rows are coloured only after AddRange, because RefreshRow reads them through
            ' mydatagrid.Rows by index.
            For i As Integer = 0 To NewDataCount - 1
                RefreshRow(i)
            Next
            ' SetToAns runs after every row is refreshed, so the answer row gets its own treatment
            ' last.
            If AnsRowIndex > -1 Then
                SetToAns(AnsRowIndex)
            End If

        End If
        ' The flag is set only when loading reaches the end; an early exit on a template error
        ' leaves it untouched.
        CurPaperConfig.DataLoaded = True

        DataReader.Close()
        Cmd.Dispose()
    End Sub

    ''' <summary>
    ''' Closes any open connection first, so calling this repeatedly, or after the paper path
    ''' changes, always leaves mdb open on the current paper's data.mdb.
    ''' </summary>
    Public Sub ReOpenMDB()
        If mdb.State = ConnectionState.Open Then
            mdb.Close()
        End If
        mdb.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CurPaperConfig.PaperPath & "/data.mdb;Jet OLEDB:Database Password=DATA_DB_PASSWORD;"
        mdb.Open()
    End Sub
    ''' <summary>
    ''' Resets a row's cell colours and tooltips and marks blank cells yellow and duplicate cells
    ''' yellow-green. A duplicate check that matches overrides the blank colour.
    ''' </summary>
    Public Function RefreshRow(ByVal RowIndex As Integer) As Boolean
        ' The row at GlobalAnsRowIndex is left untouched and False is returned.
        If GlobalAnsRowIndex = RowIndex Then Return False
        Dim i As Integer = 0
        For Each curCell As DataGridViewCell In mydatagrid.Rows.Item(RowIndex).Cells
            mydatagrid.Rows(RowIndex).Cells(i).Style.BackColor = Color.White
            ' An empty cell is shown as blank, but for an image cell, which can show only an image.
            If curCell.Value Is Nothing And Not TypeOf curCell Is DataGridViewImageCell Then curCell.Value = blankString
            ' Once the null fill has run, a missing value in a non-image cell is shown as blank
            ' and coloured yellow.
            If IsBlankValue(Convert.ToString(curCell.Value)) Then
                mydatagrid.Rows(RowIndex).Cells(i).Style.BackColor = Color.Yellow
            End If
            If IsDupValue(Convert.ToString(curCell.Value)) Then
                mydatagrid.Rows(RowIndex).Cells(i).Style.BackColor = Color.YellowGreen
            End If
            mydatagrid.Rows.Item(RowIndex).Cells(i).ToolTipText = ""
            i = i + 1
        Next
    End Function

    ''' <summary>
    ''' Builds a popup-style combo column whose drop-down is twice the column width and lists at
    ''' most ten items at a time.
    ''' </summary>
    Private Function CreateComboBoxColumn(ByVal header As String, _
    ByVal width As Integer) As DataGridViewComboBoxColumn
        Dim column As DataGridViewComboBoxColumn = _
            New DataGridViewComboBoxColumn()
        With column
            .DataPropertyName = header
            .HeaderText = header
            .DropDownWidth = width * 2
            .Width = width
            .MaxDropDownItems = 10
            .FlatStyle = FlatStyle.Popup
        End With
        Return column
    End Function

    'Question titles must be unique, otherwise later processing goes wrong.
    Function QueAreUnique() As Boolean
        ' Titles are collected as comma-wrapped entries in QueStr, e.g. ",Q1,,Q2,", so a lookup of
        ' ",Q1," matches only a whole title.
        Dim QueStr As String = ""
        Dim Desc As String = ""
        Dim CurQue As String
        Dim myxmlconfig As New XmlDocument
        Dim QueCount As Integer = 0
        Dim i As Integer

        Dim Result As Boolean = True
        ' Pages whose template file is missing are skipped without a message. The one XmlDocument
        ' is reloaded for each page.
        For k As Integer = 1 To CurPaperConfig.TotalTempate
            If System.IO.File.Exists(CurPaperConfig.PaperPath & "/template_p" & k & ".tmp") Then
                myxmlconfig.Load(CurPaperConfig.PaperPath & "/template_p" & k & ".tmp")
                For i = 0 To myxmlconfig.SelectNodes("//itemlist/item/title").Count - 1
                    CurQue = myxmlconfig.SelectNodes("//itemlist/item/title").Item(i).InnerText
                    ' A repeated title is reported with the page number of the repeat; the first
                    ' occurrence is not reported. Duplicates are checked across all pages.
                    If InStr(QueStr, "," & CurQue & ",") > 0 Then
                        Desc &= String.Format(My.Resources.Text7 & vbCrLf, k, CurQue)
                    Else
                        QueStr &= "," & CurQue & ","
                        QueCount += 1
                    End If
                Next
            End If
        Next
        ' All duplicates are listed in one message. The total question count is saved only when
        ' every title is distinct.
        If Desc <> "" Then
            MsgBox(Desc, MsgBoxStyle.Exclamation)
            Result = False
        Else
            ' QueCount holds distinct titles, e.g. titles A, B, C across two pages give "3".
            EditInfoData("totalquestion", QueCount.ToString)
            Result = True
        End If
        Return Result
    End Function
    Function CheckReg() As Boolean
        ' The form stays top-most while the register check and any AskForReg prompt run, and goes
        ' back to normal before returning.
        Me.TopMost = True
        CheckReg = False

        Dim myCmd As OleDb.OleDbCommand
        Dim DataReader As OleDb.OleDbDataReader
        Dim myconn As OleDb.OleDbConnection
        Try
            myCmd = New OleDb.OleDbCommand
            myconn = New OleDb.OleDbConnection
            myconn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
            & Application.StartupPath & "/template/system.mdb;Jet OLEDB:Database Password=SYSTEM_DB_PASSWORD;"

            myconn.Open()
            myCmd.Connection = myconn
            ' Only the first record of SS_Register is read, as a user name and key pair.
            myCmd.CommandText = "select [user],[key] from [SS_Register]"
            DataReader = myCmd.ExecuteReader()

            If DataReader.Read Then

                ' The key is checked against a Register built from the user name. On success the
                ' user name is shown in reg_user.
                Dim Reg As Register = New Register(DataReader(0).ToString)
                If Reg.CheckIfTrue(DataReader(1).ToString) Then
                    reg_user.Text = DataReader(0).ToString ' add to label
                    myconn.Close()
                    myCmd.Dispose()
                    DataReader.Close()
                    Reged = True
                Else
                    Reg.clear()
                    Reged = False
                    myconn.Close()
                    myCmd.Dispose()
                    DataReader.Close()
                    ' A failed check and an empty table both close the connection and leave the
                    ' result to AskForReg.
                    Reged = AskForReg() 'ask for reg...
                End If
            Else
                myconn.Close()
                myCmd.Dispose()
                DataReader.Close()
                Reged = AskForReg() 'ask for reg...
            End If
        Catch ex As Exception
            ' Any error, such as a missing system.mdb, also falls back to AskForReg, so CheckReg
            ' returns the last value stored in Reged.
            Reged = AskForReg()
        End Try
        Me.TopMost = False
        Return Reged
    End Function

End Class
