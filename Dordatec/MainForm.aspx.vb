' Connects a data grid of scanned answer sheets to its OleDb database, to the template XML files
' and to a Flash-based image viewer. The grid's first four columns are reserved: column 0 holds
' the row id and column 3 holds the answer-key flag. Question column j therefore corresponds to
' question index j - 4 in CurPaperConfig.StructureRow, ColCoor and boxvaluestr. SetToAns,
' GetAnsRowIndex and delrows share the answer-row state held in GlobalAnsRowIndex and AnsRowID.
' ViewPic depends on ColCoor and boxvaluestr from InitColCoor, and it runs InitColCoor itself when
' ColCoor(0) is empty.
Imports System.IO
Imports OleDb
Imports System.Xml

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Converts a question index to its column name by adding the four reserved columns. For
    ''' example, with 10 columns, index 0 gives column 4's name, and any index of 6 or more gives
    ''' "".
    ''' </summary>
    Public Function GetQueName(QueIndex As Integer) As String
        Dim result As String

        If QueIndex < (mydatagrid.ColumnCount - 4) Then
            result = mydatagrid.Columns(QueIndex + 4).Name
        Else
            result = ""
        End If

        Return result
    End Function

    ''' <summary>
    ''' Scans the question columns in order and matches on HeaderText, returning the first match
    ''' minus 4, or -1 when nothing matches. For example, a match in column 6 returns 2.
    ''' </summary>
    Public Function GetQueIndex(QueTitle As String) As Integer
        Dim result As Integer = -1

        For j As Integer = 4 To mydatagrid.ColumnCount - 1
            If mydatagrid.Columns(j).HeaderText = QueTitle Then
                result = j - 4
                Exit For
            End If
        Next


        Return result
    End Function

    Public Function GetRank(RowID As Integer) As Integer
        ReOpenMDB()

        Dim cmd As New OleDbCommand
        cmd.Connection = mdb
        cmd.CommandText = "select rank from [data] where isanswer<>'1' and id=?"
        cmd.Parameters.AddWithValue("@id", RowID.ToString())
        ' Only the first row is read. A missing row, or an empty or null rank, yields 0, and the
        ' answer-key row (isanswer '1') is filtered out, so it also yields 0.
        Using myReader As OleDbDataReader = cmd.ExecuteReader

            Do While myReader.Read()
                If myReader(0).ToString = "" Then
                    Return 0
                Else
                    Return CInt(myReader(0).ToString)
                End If
            Loop
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' Follows the same query pattern as GetRank but returns {rank, score}, which stays {0, 0} when
    ''' no non-answer row has this id.
    ''' </summary>
    Public Function GetRankAndScore(RowID As Integer) As Integer()
        ReOpenMDB()
        Dim cmd As New OleDbCommand
        cmd.Connection = mdb
        cmd.CommandText = "select rank,score from [data] where isanswer<>'1' and id=?"
        cmd.Parameters.AddWithValue("@id", RowID.ToString())
        Dim result() As Integer = {0, 0}

        Using myReader As OleDbDataReader = cmd.ExecuteReader

            Do While myReader.Read
                ' Each field defaults to 0 on its own, so rank "3" with an empty score gives {3,
                ' 0}. A non-numeric value makes CInt throw.
                result = {If(myReader(0).ToString = "", 0, CInt(myReader(0).ToString)), If(myReader(1).ToString = "", 0, CInt(myReader(1).ToString))}
                Exit Do
            Loop
        End Using

        Return result
    End Function

    Public Sub Callsettoans()
        ' Without an open file, the user is prompted and sent back to tab 0. Otherwise tab 1 is
        ' shown and the selected row is toggled as the answer key.
        If Not IsFileOpened And MainTabControl.SelectedIndex <> 0 Then
            AskToOpenFile()
            MainTabControl.SelectTab(0)
        Else
            MainTabControl.SelectTab(1)
            ' A single fully selected row takes priority. Otherwise the row of the first selected
            ' cell is used.
            If mydatagrid.SelectedRows.Count() = 1 Or mydatagrid.SelectedCells.Count > 0 Then
                If mydatagrid.SelectedRows.Count = 1 Then
                    SetToAns(mydatagrid.SelectedRows(0).Index)
                Else
                    SetToAns(mydatagrid.SelectedCells(0).RowIndex)
                End If
            Else
                MsgBox(My.Resources.Msg18)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the cached answer row when one is set. Otherwise it scans column 3 for "1" and stops
    ''' before the last grid row, the same row delrows never removes. It returns -1 when no row is
    ''' marked.
    ''' </summary>
    Function GetAnsRowIndex() As Integer
        Dim result As Integer

        If GlobalAnsRowIndex > -1 Then
            result = GlobalAnsRowIndex
        Else
            result = -1

            For i As Integer = 0 To mydatagrid.RowCount() - 2
                If mydatagrid.Rows(i).Cells(3).Value.ToString() = "1" Then
                    result = i
                    Exit For
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Keeps at most one answer row. Calling it on the current answer row unmarks that row. Calling
    ''' it on any other row marks that row and unmarks the previous answer row.
    ''' </summary>
    Sub SetToAns(ByVal index As Integer)
        Dim i As Integer = 0 'index of cells
        Dim j As Integer = 0 'index of ans columns
        Dim flag As Boolean = False
        Dim tmpansRowIndex As Integer = GetAnsRowIndex()

        ' The current row is unmarked only when AnsRowID is nonzero. The flag then stops the block
        ' below from marking the same row again, which makes the call a toggle.
        If AnsRowID <> 0 Then
            If index = tmpansRowIndex Then
                flag = True
                AnsRowID = 0
                GlobalAnsRowIndex = -1
                mydatagrid.Rows(index).Cells(3).Value = "0"
                RefreshRow(index)
            End If
        End If

        ' Rows whose id cell holds blankString are never marked.
        If Not flag And mydatagrid.Rows(index).Cells(0).Value.ToString <> blankString Then

            ' Every cell in the row is painted pink and given the answer tooltip.
            Do Until i = mydatagrid.Columns.Count
                mydatagrid.Rows(index).Cells(i).Style.BackColor = Color.Pink
                mydatagrid.Rows(index).Cells(i).ToolTipText = My.Resources.Text20
                i += 1
            Loop 'change the background color and tooltip

            mydatagrid.Rows(index).Cells(3).Value = "1"
            mydatagrid.Rows(index).Cells(3).Style.BackColor = Color.Pink


            ' Both the grid index and the database id of the new answer row are recorded.
            ' GetAnsRowIndex relies on the index, while the toggle check above relies on AnsRowID.
            GlobalAnsRowIndex = index
            AnsRowID = CInt(mydatagrid.Rows(index).Cells(0).Value)

            ' The old answer row's flag is cleared after the new one is set.
            If tmpansRowIndex > -1 Then
                mydatagrid.Rows(tmpansRowIndex).Cells(3).Value = "0"
                RefreshRow(tmpansRowIndex)
            End If
        End If

        mydatagrid.ClearSelection()
    End Sub

    Sub delrows()


        If mydatagrid.SelectedRows.Count > 0 Then
            Dim flag As Boolean = False

            If MsgBox(String.Format(My.Resources.Msg19, mydatagrid.SelectedRows.Count), MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then


                For Each MyRow As DataGridViewRow In mydatagrid.SelectedRows

                    ' The last grid row is skipped. For every template page, the image
                    ' img_<id>_p<n>.jpg is deleted before the row is removed. File.Delete does not
                    ' throw when an image is already gone.
                    If MyRow.Index <> mydatagrid.Rows.Count - 1 Then
                        For i As Integer = 1 To CurPaperConfig.TotalTempate
                            File.Delete(CurPaperConfig.PaperPath & "/image/img_" & mydatagrid.Rows(MyRow.Index).Cells(0).Value.ToString & "_p" & i & ".jpg")
                            'delete the image files
                        Next

                        mydatagrid.Rows.RemoveAt(MyRow.Index)
                    End If
                Next
                ' Removing rows shifts the remaining indexes, so the cache is reset to force
                ' GetAnsRowIndex to rescan column 3.
                GlobalAnsRowIndex = -1
                ShowScanningProgress()
            Else
                mydatagrid.ClearSelection()
            End If
        Else
            MsgBox(My.Resources.Msg20, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' RebuiltDatabase runs only when a file is open. Otherwise the user is prompted and tab 0 is
    ''' shown.
    ''' </summary>
    Function callrebuiltdata() As Boolean
        If Not IsFileOpened Then
            AskToOpenFile()
            MainTabControl.SelectTab(0)
        Else

            RebuiltDatabase()
        End If
    End Function

    Function RebuiltDatabase() As Boolean

        If MsgBox(My.Resources.Msg21, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            Try
                ' The rebuild goes ahead only when QueAreUnique returns True. Otherwise a warning
                ' is shown.
                If QueAreUnique() Then

                    ' The connection is closed and disposed before the delete, because data.mdb
                    ' cannot be deleted while an open connection still holds it.
                    If mdb.State = ConnectionState.Open Then
                        mdb.Close()
                    End If
                    mdb.Dispose()

                    ' data.mdb is replaced with a fresh copy of the startup template.
                    File.Delete(CurPaperConfig.PaperPath & "\data.mdb")
                    File.Copy(Application.StartupPath & "/template/db.mdb", CurPaperConfig.PaperPath & "\data.mdb")

                    ' Readiness flags are cleared in the info data and in the config before
                    ' loadpaper reloads the paper. SaveData(False) then writes the grid back into
                    ' the new file.
                    EditInfoData("databaseready", "false")
                    CurPaperConfig.DatabaseIsReady = False
                    ScanIconReady = False
                    CurPaperConfig.DataHasChanged = False

                    loadpaper(CurPaperConfig.PaperPath & "\info.pap")


                    MsgBox(My.Resources.Msg22, MsgBoxStyle.Information)
                    SaveData(False)
                Else
                    MsgBox(My.Resources.Msg23, MsgBoxStyle.Exclamation)
                End If


            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try

        End If

    End Function

    ''' <summary>
    ''' Writes a variable into the given Flash player, using viewer when none is passed.
    ''' </summary>
    Private Sub SetflashVar(var As String, value As String, Optional ByRef flash As MyFLashPlayer = Nothing)
        If flash Is Nothing Then flash = viewer

        flash.SetVariable(var, value)

    End Sub


    ''' <summary>
    ''' Builds, per question index, a bounding box string "tx,ty,bx,by" in ColCoor and a list of box
    ''' values in boxvaluestr. The counter i runs across all template pages in file order, so items
    ''' must appear in the same order as the question columns.
    ''' </summary>
    Function InitColCoor() As Boolean
        Dim i As Integer = 0
        ' ReDim takes an upper bound, so each array gets Columns.Count + 1 slots.
        ReDim ColCoor(mydatagrid.Columns.Count)
        ReDim boxvaluestr(mydatagrid.Columns.Count)
        ReDim boxrootstr(mydatagrid.Columns.Count)


        For j As Integer = 1 To CurPaperConfig.TotalTempate


            Dim xml As New XmlDocument
            xml.Load(CurPaperConfig.PaperPath & "/template_p" & j & ".tmp")

            Dim listnode As XmlNode, boxlistnode As XmlNode
            Dim valuenode As XmlNode

            ' Each page's origin defaults to (0,0) and comes from the pointer node only when
            ' exactly one pointer node exists.
            CurPaperConfig.Template(j - 1).Origin = New Point(0, 0)

            If xml.SelectNodes("//itemlist/pointer").Count = 1 Then
                CurPaperConfig.Template(j - 1).Origin = New Point(CInt(xml.SelectSingleNode("//itemlist/pointer").SelectSingleNode("x").InnerText), CInt(xml.SelectSingleNode("//itemlist/pointer").SelectSingleNode("y").InnerText))
            End If


            For Each listnode In xml.SelectNodes("//itemlist/item")

                Dim tmpby As Integer = 0
                Dim tmpbx As Integer = 0

                ' The minimum is seeded with 100000 and the maximum with 0. An item of any other
                ' type therefore stores "100000,100000,0,0".
                Dim tmpty As Integer = 100000
                Dim tmptx As Integer = 100000


                If listnode.SelectSingleNode("type").InnerText = "choice" Then

                    For Each boxlistnode In listnode.SelectNodes("boxlist/box")

                        ' Each value is followed by a comma, for example "A,B,C,". When ViewPic
                        ' splits this string, Split returns a final empty entry.
                        boxvaluestr(i) += boxlistnode.SelectSingleNode("value").InnerText & ","

                        ' The box is the union of all choice boxes. For example, boxes
                        ' (10,20,30,40) and (50,15,70,35) give "10,15,70,40".
                        If CInt(boxlistnode.SelectSingleNode("tx").InnerText) < tmptx Then tmptx = CInt(boxlistnode.SelectSingleNode("tx").InnerText)
                        If CInt(boxlistnode.SelectSingleNode("ty").InnerText) < tmpty Then tmpty = CInt(boxlistnode.SelectSingleNode("ty").InnerText)

                        If CInt(boxlistnode.SelectSingleNode("bx").InnerText) > tmpbx Then tmpbx = CInt(boxlistnode.SelectSingleNode("bx").InnerText)
                        If CInt(boxlistnode.SelectSingleNode("by").InnerText) > tmpby Then tmpby = CInt(boxlistnode.SelectSingleNode("by").InnerText)

                    Next
                ElseIf listnode.SelectSingleNode("type").InnerText = "combine" Then

                    ' Combine items take the union of every box in every group but add no values
                    ' to boxvaluestr.
                    For Each boxlistnode In listnode.SelectNodes("grouplist/item")

                        For Each valuenode In boxlistnode.SelectNodes("boxlist/box")

                            If CInt(valuenode.SelectSingleNode("tx").InnerText) < tmptx Then tmptx = CInt(valuenode.SelectSingleNode("tx").InnerText)
                            If CInt(valuenode.SelectSingleNode("ty").InnerText) < tmpty Then tmpty = CInt(valuenode.SelectSingleNode("ty").InnerText)

                            If CInt(valuenode.SelectSingleNode("bx").InnerText) > tmpbx Then tmpbx = CInt(valuenode.SelectSingleNode("bx").InnerText)
                            If CInt(valuenode.SelectSingleNode("by").InnerText) > tmpby Then tmpby = CInt(valuenode.SelectSingleNode("by").InnerText)


                        Next
                    Next


                ElseIf listnode.SelectSingleNode("type").InnerText = "image" Or listnode.SelectSingleNode("type").InnerText = "ocr" Or listnode.SelectSingleNode("type").InnerText = "barcode" Then
                    ' Image, ocr and barcode items use their own single rectangle.
                    tmptx = CInt(listnode.SelectSingleNode("tx").InnerText)
                    tmpty = CInt(listnode.SelectSingleNode("ty").InnerText)

                    tmpbx = CInt(listnode.SelectSingleNode("bx").InnerText)
                    tmpby = CInt(listnode.SelectSingleNode("by").InnerText)

                End If
                ColCoor(i) = tmptx & "," & tmpty & "," & tmpbx & "," & tmpby

                i += 1
            Next
        Next


        ' The template smoothing setting is passed on to the viewer.
        If CurPaperConfig.MoveSmoothly = True Then
            SetflashVar("smoothmoving", "true", Nothing)
        Else
            SetflashVar("smoothmoving", "false", Nothing)


        End If

    End Function

    ''' <summary>
    ''' Returns False only for a negative column. Otherwise it sends the viewer the answers of every
    ''' question on the clicked column's page and the clicked column's box.
    ''' </summary>
    Function ViewPic(colindex As Integer, itsdeltax As Integer, itsdeltay As Integer, itsvalue As String) As Boolean
        If colindex < 0 Then
            Return False
        Else

            Dim iii As Integer  'ii as integer: serial no. of que in the page
            Dim deltai As Integer
            Dim pageid As Integer
            Dim startindex As Integer
            Dim endindex As Integer
            Dim aransstr As String
            Dim boxstr As String
            Dim queans As String
            Dim queansstr As String
            Dim i As Integer
            Dim tmpbhm As MyFLashPlayer

            ' Column 0 is treated as the first question column, column 4.
            If colindex = 0 Then
                colindex += 4
            End If

            iii = 0
            ' The page's questions occupy the columns from startindex up to startindex + TotalQue.
            pageid = GetAbsPageID(colindex)
            startindex = GetAbsStartIndex(pageid)

            deltai = startindex
            endindex = deltai + CurPaperConfig.Template(pageid - 1).TotalQue
            aransstr = ""

            If ColCoor(0) = "" Then InitColCoor()

            queans = ""

            While deltai <> endindex
                iii = 1
                queans = ""


                ' A combine answer comes from the cell Tag with ";" removed, or from
                ' GetCombineDefaultTag when there is no Tag.
                If CurPaperConfig.StructureRow.Cell(deltai - 4).Type = DataCell.DataType.combine Then
                    If mydatagrid.Rows(CurRowIndex).Cells(deltai).Tag IsNot Nothing Then
                        queans = Replace(mydatagrid.Rows(CurRowIndex).Cells(deltai).Tag.ToString, ";", "")
                    Else
                        queans = GetCombineDefaultTag(deltai, mydatagrid.Rows(CurRowIndex).Cells(deltai).Value.ToString())
                    End If

                Else    'not combined que

                    queansstr = mydatagrid.Rows(CurRowIndex).Cells(deltai).Value.ToString


                    ' Answers are encoded as 1-based box positions. Given boxes "A,B,C,D,", the
                    ' multi value "A,C" gives "1#3#", and the single value "C" gives "3".
                    For Each boxstr In Split(boxvaluestr(deltai - 4), ",")
                        If CurPaperConfig.StructureRow.Cell(deltai - 4).Type = DataCell.DataType.multi Then
                            If InStr("," & queansstr & ",", "," & boxstr & ",") > 0 Then
                                queans += iii & "#"
                            End If
                        Else
                            If boxstr = queansstr Then
                                queans = iii.ToString
                                Exit For
                            End If
                        End If
                        iii += 1


                    Next

                    ' A non-empty Tag on a non-combine cell replaces the encoding computed above.
                    If mydatagrid.Rows(CurRowIndex).Cells(deltai).Tag IsNot Nothing Then
                        If Not mydatagrid.Rows(CurRowIndex).Cells(deltai).Tag.ToString = "" Then
                            queans = mydatagrid.Rows(CurRowIndex).Cells(deltai).Tag.ToString
                        End If
                    End If
                End If


                ' Each question's encoding is followed by a comma, and the encodings are joined in
                ' column order.
                aransstr += queans & ","
                deltai += 1
            End While  'deltai
            SetflashVar("container", viewerscontainer.Panel1.Width & "," & viewerscontainer.Panel1.Height, Nothing)

            ' Offsets are sent relative to the page origin. For example, itsdeltax 120 with origin
            ' X 20 sends 100. The final field is the column's 1-based position on its page, so
            ' column 7 with startindex 5 gives 3.
            SetflashVar("boxrootstr", CInt(itsdeltax - CurPaperConfig.Template(pageid - 1).Origin.X) & "," & CInt(itsdeltay - CurPaperConfig.Template(pageid - 1).Origin.Y) & "$" & aransstr & "$" & CInt(colindex - startindex + 1), Nothing)
            ' ColCoor is indexed by colindex - 4, which is the question index.
            SetflashVar("viewcoor", ColCoor(colindex - 4) & "," & CInt(itsdeltax - CurPaperConfig.Template(pageid - 1).Origin.X) & "," & CInt(itsdeltay - CurPaperConfig.Template(pageid - 1).Origin.Y) & "," & itsdeltax & "," & itsdeltay, Nothing)

        End If
    End Function

    Public Sub CallInitSize()
        ' The current time is appended to the zoom so that each value sent differs from the last,
        ' even when the zoom is unchanged.
        SetflashVar("suitablesize", "100|" & Now.ToString(), Nothing)


    End Sub

    ''' <summary>
    ''' Zoom is the panel width as a percentage of the first page image's width, with a width of
    ''' 1000 assumed when that image is missing. For example, an 800 panel and a 1600 image give 50.
    ''' </summary>
    Public Sub CallFitSize()
        Dim imgwidth As Integer = 1000
        Dim tmppic As Bitmap

        If File.Exists(CurPaperConfig.PaperPath & "/image/temp_p1.jpg") Then
            tmppic = New Bitmap(CurPaperConfig.PaperPath & "/image/temp_p1.jpg")
            imgwidth = tmppic.Width
            ' Disposing the bitmap releases its hold on the image file.
            tmppic.Dispose()
        End If
        Dim zoom As Integer = CInt((viewerscontainer.Panel1.Width * 100) / imgwidth)

        SetflashVar("suitablesize", zoom & "|" & Now.ToString(), Nothing)

    End Sub

    ''' <summary>
    ''' Adds file lengths into the function's own return value and recurses into subfolders. If an
    ''' exception occurs, it is swallowed and the total summed so far is returned.
    ''' </summary>
    Function GetFolderSize(DirPath As String, Optional IncludeSubFolders As Boolean = True) As Long

        Dim dirinfo As New DirectoryInfo(DirPath)
        Try
            For Each FI As System.IO.FileInfo In dirinfo.GetFiles()

                GetFolderSize += FI.Length
            Next

            If IncludeSubFolders Then
                For Each subdir As System.IO.DirectoryInfo In dirinfo.GetDirectories
                    GetFolderSize += GetFolderSize(subdir.FullName, True)
                Next
            End If
        Catch e As Exception

        End Try
    End Function


End Class
