' Filters the opened paper's answer rows into the report grid, saves per-question score weights
' into the paper's info.pap XML, and exports the grid to an Access, Excel or CSV file; the rest
' are small dialog, tab and panel handlers. Conditions in sqlstep2 and the sort grid feed
' dofiltering, which builds the query, copies qualifying rows from [data] into a scratch
' [database] table through the mdb connection and binds the result to reportdatalist.
' CallExportData reads only reportdatalist, so it runs dofiltering first when the grid is empty.
' ColNameList, CurPaperConfig and CurSQLStr are form state shared across these methods.
Imports OleDb
Imports System.IO
Imports System.Xml
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Management
Imports ReportPlugin
Imports System.Text
Imports Dordatec.PaperClass
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter
    ''' <summary>
    ''' The query text lives in the sql box; when the step-2 condition list is visible, it is
    ''' rebuilt from the list items. Those items are joined with no separator, so each item after
    ''' the first must carry its own leading " and " (see CheckNewFirstOne).
    ''' </summary>
    Public Function dofiltering() As Boolean
        If sqlstep2.Visible() Then
            Dim ks As Integer = 0
            sql.Text = "Select * from [database]"
            If sqlstep2.Items.Count > 0 Then
                sql.Text &= " where "
                For Each o As Object In sqlstep2.Items
                    sql.Text &= o.ToString()
                    ks += 1
                Next
            End If
        End If
        If sql.Text = "" Then
            sql.Text = "Select * from [database]"
        End If
        Dim conString1 As String = sql.Text
        Dim keywords As String = " order by "
        Dim mStr As String = ""
        Dim mStr1 As String = ""
        Dim conString2 As String = " where "
        ' Every bracketed token is rewritten through GetQueName, including the [database] table
        ' name itself.
        For Each mch As Match In Regex.Matches(conString1, "\[([^\]]*)\]", RegexOptions.IgnoreCase)
            mStr = mch.Groups(1).Value ' cell name

            conString1 = Replace(conString1, "[" & mStr & "]", "[" & GetQueName(mStr) & "]")
        Next
        'order by
        If sortordergrid.RowCount > 1 Then
            ' Stops one row short of RowCount, so the grid's last row never becomes a sort key. A
            ' row counts only when both its name cell and its arrow cell are filled.
            For i As Integer = 0 To sortordergrid.RowCount() - 2
                If Convert.ToString(sortordergrid.Rows(i).Cells(1).Value) <> "" And Convert.ToString(sortordergrid.Rows(i).Cells(2).Value) <> "" Then

                    ' Only the "↑" arrow gives ascending order; any other non-empty value gives
                    ' descending. For example, rows (Q1, ↑) and (Q2, ↓) build " order by [n1]
                    ' asc,[n2] desc," before the trailing comma is cut.
                    If sortordergrid.Rows(i).Cells(2).Value.ToString = "↑" Then
                        keywords &= "[" & GetQueName(sortordergrid.Rows(i).Cells(1).Value.ToString()) & "] asc,"

                    Else
                        keywords &= "[" & GetQueName(sortordergrid.Rows(i).Cells(1).Value.ToString()) & "] desc,"
                    End If

                End If
            Next
            If keywords <> " order by " Then
                keywords = keywords.Substring(0, keywords.Length - 1)
                ' If the query already has an order-by clause, everything from " order by " to the
                ' end of the text is replaced by the new clause; otherwise the clause is appended.
                If Regex.Matches(conString1, "\ order\ by\ ([^\]]{1,100})", RegexOptions.IgnoreCase).Count > 0 Then
                    conString1 = Regex.Replace(conString1, "\ order\ by\ (.*)", keywords, RegexOptions.IgnoreCase)
                Else
                    conString1 &= keywords
                End If
            End If
        End If
        ' ColNameList is kept wrapped in commas (the column check below looks for ",name,"), so
        ' dropping the first and last character leaves a plain select list, e.g. ",a,b," becomes
        ' "a,b".
        mStr1 = ColNameList.Substring(1, ColNameList.Length - 2)
        ' Replaces the select list only when it is 1 to 100 characters long and contains no dot;
        ' otherwise the query keeps its own column list.
        conString1 = Regex.Replace(conString1, "select\ ([^.]{1,100})\ from", "select " & mStr1 & " from", RegexOptions.IgnoreCase)

        ' CurSQLStr holds the final query, with its select list and ordering, but before the
        ' scratch table is rebuilt.
        CurSQLStr = conString1
        ' Each cint([x]) in the query adds an IsNumeric([x]) test to the copy's where clause. Rows
        ' that cint could not convert therefore never reach the scratch table.
        For Each mch As Match In Regex.Matches(conString1, "cint\(\[([^\]]*)\]\)", RegexOptions.IgnoreCase)
            mStr = mch.Groups(1).Value
            conString2 &= " IsNumeric([" & mStr & "]) and "
        Next
        ' Every copy also requires Autoid<>0 and isanswer='0', whether or not any cint test was
        ' added.
        conString2 &= " Autoid<>0 and isanswer='0'"
        ' Dropping the scratch table fails when it does not exist yet, so the error is ignored;
        ' SELECT INTO needs the table gone before it can create it again.
        Try
            Dim StrCmd As New OleDbCommand("Drop table [database]", mdb)
            StrCmd.ExecuteScalar()
        Catch ex As Exception
        End Try
        Dim TmpCmd As New OleDbCommand("Select * into [database] from [data] " & conString2, mdb)
        TmpCmd.ExecuteScalar()


        Dim dt As New DataTable()
        Dim da As OleDbDataAdapter
        Dim cmd As OleDbCommand
        Dim delta As Integer = 0
        cmd = New OleDbCommand(conString1, mdb)
        da = New OleDbDataAdapter(cmd)

        ' A failing query is reported in the status label rather than thrown.
        Try
            da.Fill(dt)

            ' delta counts the columns already removed, so i - delta stays on the right column as
            ' later ones shift left. For columns A,B,C with B unwanted: at i=1 B is removed and
            ' delta becomes 1; at i=2 the index 1 now points at C.
            For i As Integer = 0 To dt.Columns.Count - 1
                ' "_tag" is stripped from the allowed list before the match, so a column listed as
                ' "x_tag" keeps a result column named x.
                If InStr(Replace(ColNameList, "_tag", ""), "," & dt.Columns(i - delta).ColumnName & ",") <= 0 Then
                    dt.Columns.RemoveAt(i - delta)
                    delta += 1
                End If
            Next
            reportdatalist.DataSource = dt
            ' Columns 0 and 2 to 4 are hidden, and column 1 is shown as "ID". From column 5 on,
            ' headers are copied from mydatagrid one position to the left, which assumes both
            ' grids keep the same column order.
            reportdatalist.Columns(0).Visible = False
            reportdatalist.Columns(2).Visible = False
            reportdatalist.Columns(3).Visible = False
            reportdatalist.Columns(4).Visible = False
            reportdatalist.Columns(1).HeaderText = "ID"
            reportdatalist.Columns(1).Name = "ID"
            For i As Integer = 5 To reportdatalist.ColumnCount() - 1
                reportdatalist.Columns(i).HeaderText = mydatagrid.Columns(i - 1).HeaderText
                reportdatalist.Columns(i).Name = mydatagrid.Columns(i - 1).HeaderText
            Next
            reportdatacount.Image = My.Resources.ok1
            reportdatacount.Text = String.Format(My.Resources.Text37, dt.Rows.Count)
        Catch ex As Exception
            reportdatacount.Image = My.Resources.fail
            reportdatacount.Text = My.Resources.Text38 & ex.Message
        End Try

    End Function
    ''' <summary>
    ''' dofiltering appends the items directly after " where ", so the first item must not start
    ''' with "and". Cutting four characters keeps the leading space: " and x=1" becomes " x=1".
    ''' </summary>
    Public Sub CheckNewFirstOne()
        Dim conString1 As String = ""
        If sqlstep2.Items.Count > 0 Then
            If sqlstep2.Items.Item(0).ToString.Substring(0, 5) = " and " Then
                conString1 = sqlstep2.Items.Item(0).ToString.Substring(4)
                sqlstep2.Items.RemoveAt(0)
                sqlstep2.Items.Insert(0, conString1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts the checked rows for the "selected/total" label. For question rows that match a
    ''' non-image structure cell, it resets any weight with a non-digit character to "1": "2.5" or
    ''' "-3" becomes "1", while an empty or null cell is left as it is.
    ''' </summary>
    Public Sub ReLoadQueScoreSetting()
        Dim currentcount As Integer = 0
        For i As Integer = 0 To reportQue.RowCount - 1
            If Boolean.Parse(reportQue.Rows(i).Cells(0).Value.ToString()) Then
                currentcount += 1
            End If
            If i < CurPaperConfig.StructureRow.Cell.Length Then
                If CurPaperConfig.StructureRow.Cell(i).Type <> DataCell.DataType.image Then
                    If reportQue.Rows(i).Cells(2).Value IsNot Nothing Then
                        If Regex.IsMatch(reportQue.Rows(i).Cells(2).Value.ToString(), "[^0-9]") Then
                            reportQue.Rows(i).Cells(2).Value = "1"
                        Else

                        End If
                    End If
                End If
            End If
        Next
        queselected.Text = currentcount.ToString() & "/" & reportQue.RowCount

    End Sub
    ''' <summary>
    ''' When no path is passed, the title and path come from the selected tree node's Text and Name.
    ''' With no path and no selection, the info.pap check fails and the warning is shown.
    ''' </summary>
    Public Function CallCopyPaper(Optional Title As String = "", Optional Path As String = "") As Boolean
        If Path = "" Then
            If quelist.SelectedNode Is Nothing = False Then
                Title = quelist.SelectedNode.Text
                Path = quelist.SelectedNode.Name
            End If
        End If
        If File.Exists(Path & "/info.pap") Then
            CopyPaper.originalpaper.Text = Title
            CopyPaper.originalpath.Text = Path
            CopyPaper.StartPosition = FormStartPosition.CenterParent
            CopyPaper.ShowDialog()

        Else
            MsgBox(My.Resources.Msg38, MsgBoxStyle.Exclamation)

        End If
    End Function
    ''' <summary>
    ''' Rewrites the quescore section of info.pap from the weight grid. Clearing or creating the
    ''' section first means only the current rows remain after the save.
    ''' </summary>
    Public Sub CallSaveScore()
        ' New weights make the counted scores stale.
        CurPaperConfig.ScoreCounted = False
        Dim minput As String
        Dim quename As String
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(CurPaperConfig.PaperPath & "/info.pap")
        If xmlDoc.SelectNodes("//papaerinfo/quescore").Count = 0 Then
            Dim mxeElem As XmlElement = xmlDoc.CreateElement("quescore")
            mxeElem.InnerText = ""
            xmlDoc.SelectNodes("//papaerinfo")(0).AppendChild(mxeElem)
        Else
            ' RemoveAll clears the existing section's children and attributes, so no weights from
            ' an earlier save are left behind.
            xmlDoc.SelectNodes("//papaerinfo/quescore")(0).RemoveAll()
        End If
        ' Rows that index into the structure cells are plain questions and store their weight as
        ' text; image cells are skipped. Rows past the last structure cell are special questions
        ' and take their data from the row's Tag. Question names are used inside element names, so
        ' each must be valid in an XML name.
        For i As Integer = 0 To reportQue.RowCount - 1
            If i < CurPaperConfig.StructureRow.Cell.Length Then
                If CurPaperConfig.StructureRow.Cell(i).Type <> DataCell.DataType.image Then
                    quename = reportQue.Rows(i).Cells(1).Value.ToString()
                    minput = reportQue.Rows(i).Cells(2).Value.ToString()
                    Dim nodex As XmlElement = xmlDoc.CreateElement("que_" & quename)
                    nodex.InnerText = minput
                    xmlDoc.SelectNodes("//papaerinfo/quescore")(0).AppendChild(nodex)
                End If
            Else
                Dim mtag As AddSpecQue.ReportQue = reportQue.Rows(i).Tag
                quename = mtag.CurQueTitle
                Dim nodex As XmlElement = xmlDoc.CreateElement("que_" & quename)
                Dim actionnode As XmlElement = xmlDoc.CreateElement("action")
                ' The action is written with the "d" format specifier. The children list is the
                ' child titles, each followed by a comma, e.g. "q3,q4,".
                actionnode.InnerText = mtag.CurQueAction.ToString("d")
                nodex.AppendChild(actionnode)
                Dim childrennode As XmlElement = xmlDoc.CreateElement("children")

                For Each curnode As AddSpecQue.ReportQue In mtag.ChildrenQues
                    childrennode.InnerText &= curnode.CurQueTitle & ","
                Next
                nodex.AppendChild(childrennode)
                xmlDoc.SelectNodes("//papaerinfo/quescore")(0).AppendChild(nodex)
            End If
        Next
        xmlDoc.Save(CurPaperConfig.PaperPath & "/info.pap")


    End Sub
    ''' <summary>
    ''' An empty message hides the error display, so ShowErr("") clears an earlier error.
    ''' </summary>
    Public Sub ShowErr(str As String)
        If str = "" Then
            ErrDisplay.Visible = False
        Else
            ErrDisplay.Text = str
            ErrDisplay.Visible = True
        End If


    End Sub
    ''' <summary>
    ''' Opens the edit dialog only when a paper path is filled in; otherwise it does nothing.
    ''' </summary>
    Public Sub Calleditpaper()
        If prepaperpath.Text <> "" Then
            EditPaperInfo.PaperPathToEdit = prepaperpath.Text
            EditPaperInfo.StartPosition = FormStartPosition.CenterParent
            EditPaperInfo.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Exports in the order the grid shows: a file must be open and the database ready, and an
    ''' empty grid is filled by dofiltering and the filter tab is brought to front. The format is
    ''' picked from the last three characters of the chosen name, lower-cased, so "out.mdb",
    ''' "out.xls" and "out.csv" export, while a name such as "out.xlsx" (ending "lsx") writes
    ''' nothing.
    ''' </summary>
    Public Sub CallExportData()
        If IsFileOpened = False Then
            AskToOpenFile()
            Return
        End If
        If CurPaperConfig.DatabaseIsReady = False Then
            MsgBox(My.Resources.Msg25, MsgBoxStyle.Exclamation)
            MainTabControl.SelectTab(1)
            Return
        End If
        If reportdatalist.RowCount = 0 Then
            dofiltering()
            MainTabControl.SelectTab(4)
        End If
        sfd1.Filter = My.Resources.Text40
        If sfd1.ShowDialog() = DialogResult.OK Then
            Try

                Select Case sfd1.FileName.Substring(sfd1.FileName.Length - 3, 3).ToLower

                    Case "mdb"
                        Dim tmpstr As String
                        Dim current_row As Integer = 0
                        Dim imgcmd As New OleDbCommand
                        Dim imgcon As New OleDbConnection
                        imgcon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sfd1.FileName

                        Try
                            ' The target is replaced by a fresh copy of the bundled template, so
                            ' the [data] and [data_weighted] tables start in the template's layout
                            ' for each export.
                            System.IO.File.Delete(sfd1.FileName)
                            System.IO.File.Copy(Application.StartupPath & "/template/output.mdb", sfd1.FileName)
                            imgcon.Open()
                            imgcmd.Connection = imgcon

                        Catch er As Exception
                            ShowErr(er.Message)
                            Return
                        End Try


                        ' Both tables get a PaperID column and one text column per grid column
                        ' that QueNeedOutput accepts; both inserts below use the same column list.
                        imgcmd.CommandText = "ALTER TABLE [data]  ADD [PaperID] number """
                        imgcmd.ExecuteNonQuery()
                        imgcmd.CommandText = "ALTER TABLE [data_weighted]  ADD [PaperID] number """
                        imgcmd.ExecuteNonQuery()
                        For i As Integer = 0 To reportdatalist.ColumnCount() - 1
                            tmpstr = reportdatalist.Columns(i).HeaderText
                            If QueNeedOutput(tmpstr) Then
                                imgcmd.CommandText = "ALTER TABLE [data]  ADD [" & tmpstr & "] varchar """
                                imgcmd.ExecuteNonQuery()
                                imgcmd.CommandText = "ALTER TABLE [data_weighted]  ADD [" & tmpstr & "] varchar """
                                imgcmd.ExecuteNonQuery()
                            End If
                        Next
                        Try

                            Dim LocalQueList As String = ""
                            Dim LocalAwserlist As String = ""
                            Dim LocalweightedList As String
                            Dim TempAwserList As String = ""
                            Dim TempweightedList As String = ""
                            Dim OptionWeight As Double
                            ' Each grid row becomes one insert into each table. Raw answers have
                            ' single quotes doubled; the weighted table gets GetOptionWeight of
                            ' the same answer. An empty cell gives '' in both tables.
                            For j As Integer = 0 To reportdatalist.RowCount - 1

                                LocalQueList = ""
                                LocalAwserlist = ""
                                LocalweightedList = ""
                                For i As Integer = 0 To reportdatalist.ColumnCount() - 1
                                    tmpstr = reportdatalist.Columns(i).HeaderText
                                    If QueNeedOutput(tmpstr) Then
                                        LocalQueList &= "[" & tmpstr & "],"
                                        If reportdatalist.Rows(j).Cells(i).Value Is Nothing Then
                                            TempAwserList = ""
                                            TempweightedList = ""

                                        Else
                                            TempAwserList = reportdatalist.Rows(j).Cells(i).Value.ToString()

                                            OptionWeight = GetOptionWeight(tmpstr, reportdatalist.Rows(j).Cells(i).Value.ToString())
                                            TempweightedList = OptionWeight.ToString()


                                        End If
                                        LocalAwserlist &= "'" & Replace(TempAwserList, "'", "''") & "',"
                                        LocalweightedList &= "'" & TempweightedList & "',"

                                    End If

                                Next
                                ' The row ID from grid column 1 goes last and unquoted, to match
                                ' the [paperid] name at the end of the column list. A row is
                                ' skipped only when no column qualifies for output.
                                If LocalQueList <> "" Then
                                    LocalQueList &= "[paperid]"

                                    LocalAwserlist &= reportdatalist.Rows(j).Cells(1).Value.ToString()

                                    LocalweightedList &= reportdatalist.Rows(j).Cells(1).Value.ToString()
                                    imgcmd.CommandText = "Insert into [data] (" & LocalQueList & ") values (" & LocalAwserlist & ")"
                                    imgcmd.ExecuteNonQuery()
                                    imgcmd.CommandText = "Insert into [data_weighted] (" & LocalQueList & ") values (" & LocalweightedList & ")"
                                    imgcmd.ExecuteNonQuery()
                                End If

                            Next
                            If MsgBox(My.Resources.Msg39, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                                Try
                                    Process.Start(Replace(sfd1.FileName, "\", "/"))
                                Catch ex As Exception
                                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)

                                End Try
                            End If

                        Catch er As Exception
                            MsgBox(My.Resources.Msg40 & er.Message, MsgBoxStyle.Exclamation)

                            Return
                        End Try


                    ' Builds two tables in one dataset, raw answers and weighted answers, each
                    ' starting with the row ID. Column 1 must parse as an integer, or the export
                    ' stops in the outer handler.
                    Case "xls"
                        Try
                            File.Delete(sfd1.FileName)
                        Catch Ex As Exception
                            MsgBox(Ex.Message)
                            Return
                        End Try

                        Dim ds As DataSet = New DataSet()
                        Dim dt As DataTable = ds.Tables.Add("Raw data")
                        Dim dtw As DataTable = ds.Tables.Add("Weighted data")
                        Dim tmpstr As String
                        dt.Columns.Add("Paper ID")
                        dtw.Columns.Add("Paper ID")
                        For i As Integer = 0 To reportdatalist.ColumnCount() - 1
                            tmpstr = reportdatalist.Columns(i).HeaderText
                            If QueNeedOutput(tmpstr) Then
                                dt.Columns.Add(tmpstr)
                                dtw.Columns.Add(tmpstr)
                            End If
                        Next


                        For j As Integer = 1 To reportdatalist.RowCount
                            Dim LocalAwserlist As New List(Of String)
                            Dim LocalweightedList As New List(Of String)
                            Dim LineID As Integer = Integer.Parse(reportdatalist.Rows(j - 1).Cells(1).Value.ToString())
                            Dim TempAwserList As String

                            Dim OptionWeight As Double
                            LocalAwserlist.Add(LineID.ToString)
                            LocalweightedList.Add(LineID.ToString)
                            For i As Integer = 0 To reportdatalist.ColumnCount() - 1

                                tmpstr = reportdatalist.Columns(i).HeaderText
                                If QueNeedOutput(tmpstr) Then
                                    TempAwserList = reportdatalist.Rows(j - 1).Cells(i).Value.ToString()
                                    LocalAwserlist.Add(TempAwserList)
                                    OptionWeight = GetOptionWeight(tmpstr, reportdatalist.Rows(j - 1).Cells(i).Value.ToString())
                                    LocalweightedList.Add(OptionWeight.ToString())

                                End If
                            Next
                            dt.Rows.Add(LocalAwserlist.ToArray())
                            dtw.Rows.Add(LocalweightedList.ToArray())

                        Next
                        Dim helper As New ExcelHelper()
                        ' ExcelHelper turns the dataset into an in-memory workbook, and its buffer
                        ' is written straight to the chosen file.
                        Dim ms As MemoryStream = helper.DataTableToExcelFile(ds)
                        File.WriteAllBytes(sfd1.FileName, ms.GetBuffer())

                        If MsgBox(My.Resources.Msg39, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                            Try
                                Process.Start(Replace(sfd1.FileName, "\", "/"))
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

                            End Try
                        End If

                    ' Writes two files: raw answers to the chosen name, and weights to that name
                    ' plus "_value.csv", e.g. out.csv and out.csv_value.csv. Every line, header
                    ' included, ends with a comma before CRLF.
                    Case "csv"
                        Try
                            File.Delete(sfd1.FileName)
                        Catch Ex As Exception
                            MsgBox(Ex.Message)
                            Return
                        End Try
                        Dim fs As FileStream = File.Create(sfd1.FileName)
                        Dim fw As FileStream = File.Create(sfd1.FileName & "_value.csv")
                        Dim i As Integer
                        Dim j As Integer = 1

                        ' Text is encoded with UTF8.GetBytes, which writes no byte-order mark.
                        Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes("PaperID,")
                        fs.Write(bytes, 0, bytes.Length)
                        fw.Write(bytes, 0, bytes.Length)
                        Dim tmpstr As String
                        For k As Integer = 0 To reportdatalist.ColumnCount() - 1
                            tmpstr = reportdatalist.Columns(k).HeaderText
                            If QueNeedOutput(tmpstr) Then
                                bytes = System.Text.Encoding.UTF8.GetBytes(tmpstr & ",")
                                fs.Write(bytes, 0, bytes.Length)
                                fw.Write(bytes, 0, bytes.Length)
                                j += 1

                            End If
                        Next

                        bytes = System.Text.Encoding.UTF8.GetBytes(ControlChars.CrLf)
                        fs.Write(bytes, 0, bytes.Length)
                        fw.Write(bytes, 0, bytes.Length)

                        For i = 1 To reportdatalist.RowCount

                            j = 0
                            bytes = System.Text.Encoding.UTF8.GetBytes(reportdatalist.Rows(i - 1).Cells(1).Value.ToString & ",")
                            fs.Write(bytes, 0, bytes.Length)
                            fw.Write(bytes, 0, bytes.Length)
                            For k As Integer = 0 To reportdatalist.ColumnCount() - 1
                                tmpstr = reportdatalist.Columns(k).HeaderText

                                If QueNeedOutput(tmpstr) Then
                                    j += 1

                                    ' Quoted, since a multiple-choice answer holds commas ("A,C").
                                    bytes = System.Text.Encoding.UTF8.GetBytes("""" & reportdatalist.Rows(i - 1).Cells(k).Value.ToString.Replace("""", """""") & """,")

                                    fs.Write(bytes, 0, bytes.Length)
                                    ' Weights are written unquoted, so the weights file relies on
                                    ' GetOptionWeight's text holding no commas.
                                    bytes = System.Text.Encoding.UTF8.GetBytes(GetOptionWeight(tmpstr, reportdatalist.Rows(i - 1).Cells(k).Value.ToString) & ",")

                                    fw.Write(bytes, 0, bytes.Length)
                                End If
                            Next

                            bytes = System.Text.Encoding.UTF8.GetBytes(ControlChars.CrLf)
                            fs.Write(bytes, 0, bytes.Length)
                            fw.Write(bytes, 0, bytes.Length)
                        Next
                        ' Both streams are closed only after every row is written; the open prompt
                        ' follows.
                        fs.Close()
                        fw.Close()
                        If MsgBox(My.Resources.Msg39, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                            Try
                                Process.Start(Replace(sfd1.FileName, "\", "/"))
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

                            End Try
                        End If
                End Select
            Catch ex As Exception
                ' Errors from any format branch that are not handled inside it end up in the error
                ' display.
                ShowErr(ex.Message)
            End Try
        Else

        End If
    End Sub
    ''' <summary>
    ''' Needs an open file, and only switches to the report tab.
    ''' </summary>
    Public Sub Callreport()
        If IsFileOpened = False Then
            AskToOpenFile()
            Return
        End If
        MainTabControl.SelectTab(3)
    End Sub
    ''' <summary>
    ''' Toggles the progress panel, and refreshes the scanning progress only when the panel is being
    ''' shown.
    ''' </summary>
    Public Sub callshowpro()
        If SplitContainer9.Panel1Collapsed Then
            SplitContainer9.Panel1Collapsed = False
            ShowScanningProgress()
        Else
            SplitContainer9.Panel1Collapsed = True
        End If

    End Sub
End Class
