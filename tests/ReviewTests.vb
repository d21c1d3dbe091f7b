Imports System.Xml

''' <summary>
''' A one-page paper with three read sheets in the program's questionaire folder: q1 (choice) and
''' q2 (multi), boxes A, B, C of 30x20 at x 100, 150, 200 and y 100 (q1) and 160 (q2), origin
''' (20, 20). Sheet 1 reads A and A,C; sheet 2 Blank and B; sheet 3 Duplicate and C.
''' </summary>
Friend Module ReviewPaper
    ''' <summary>
    ''' Every helper and test below reads and writes the paper here, so a test sees the files,
    ''' images and database that Open last wrote.
    ''' </summary>
    Public ReadOnly Dir As String = Path.Combine(Ui.Startup, "questionaire", "review")

    ''' <summary>Writes the paper and opens it behind the licence check.</summary>
    Sub Open(ByVal mf As MainForm)
        ' The sheet images saved in the loop below go into this subfolder, and later tests look
        ' there for img_<ID>_p1.jpg, temp_p1.jpg and the ErrList folder.
        Directory.CreateDirectory(Path.Combine(Dir, "image"))
        ' The critical values 1.2,20,10 are the ones the reset button is expected to bring back.
        ' The five option flags start false, so one click on each toggle in the options test turns
        ' them true.
        File.WriteAllText(Path.Combine(Dir, "info.pap"), "<?xml version=""1.0"" encoding=""utf-8""?><papaerinfo><title>review</title><validpage>1</validpage><databaseready>true</databaseready><specialsetting>1.2,20,10</specialsetting><boxstyle>solid</boxstyle>" &
            String.Concat({"autorotate", "autocorrect", "deleteborder", "subtractsample", "autotrace"}.Select(Function(k) "<" & k & ">false</" & k & ">")) & "</papaerinfo>")
        ' Builds the three boxes of one question, one per letter: box k spans x 100+50k to 130+50k
        ' and y to y+20. With y 160, box C (k 2) runs from (200,160) to (230,180).
        Dim boxes = Function(y As Integer) String.Concat("ABC".Select(Function(v, k) String.Format("<box><tx>{0}</tx><ty>{1}</ty><bx>{2}</bx><by>{3}</by><value>{4}</value></box>", 100 + 50 * k, y, 130 + 50 * k, y + 20, v)))
        ' The pointer (20,20) is the same origin the rows store as start_x and start_y. Only q2 is
        ' marked ismulti.
        File.WriteAllText(Path.Combine(Dir, "template_p1.tmp"), "<itemlist><totalitem>2</totalitem><pointer><x>20</x><y>20</y></pointer>" &
            "<item><id>1</id><title>q1</title><type>choice</type><boxlist>" & boxes(100) & "</boxlist></item>" &
            "<item><id>2</id><title>q2</title><type>choice</type><ismulti>true</ismulti><boxlist>" & boxes(160) & "</boxlist></item></itemlist>")
        ' Overwriting gives each run a fresh copy of the template database, replacing whatever an
        ' earlier run saved in data.mdb.
        File.Copy(Path.Combine(Ui.Startup, "template", "db.mdb"), Path.Combine(Dir, "data.mdb"), True)
        Using con As New OleDb.OleDbConnection("Data Source=" & Path.Combine(Dir, "data.mdb"))
            con.Open()
            ' The columns follow the layout the grid shows: ID, start_x, start_y, isanswer, then
            ' one answer column per question (cho1 for q1, cho2 for q2).
            Sql(con, "ALTER TABLE [data]  ADD [ID] varchar ,[start_x] varchar ,[start_y] varchar ,[isanswer] varchar ,[AbsID_P_1_cho1] varchar ,[AbsID_P_1_cho2] varchar ,[score] number,[rank] number """)
            ' Each array holds the ID, the stored q1, the stored q2, then the letters drawn for q1
            ' and q2. Sheet 2 stores Blank with no q1 drawn, and sheet 3 stores Duplicate with A
            ' and B drawn, so each image agrees with what its row records.
            For Each r As String() In {({"1", "A", "A,C", "A", "AC"}), ({"2", "Blank", "B", "", "B"}), ({"3", "Duplicate", "C", "AB", "C"})}
                ' OleDb binds ? markers by position, so the three values fill ID, cho1 and cho2 in
                ' that order. The origin and isanswer are fixed at '20', '20' and '0'.
                Sql(con, "Insert into [data] ([ID],[start_x],[start_y],[isanswer],[AbsID_P_1_cho1],[AbsID_P_1_cho2]) values (?,'20','20','0',?,?)", r(0), r(1), r(2))
                ' The file name ties the image to its row by ID, as the viewer test expects
                ' img_2_p1.jpg for the second row.
                Marked(r(3), r(4)).Save(Path.Combine(Dir, "image", "img_" & r(0) & "_p1.jpg"), Imaging.ImageFormat.Jpeg)
            Next
        End Using
        Ui.BehindLicence(mf)
        ' The tabs' handlers run on SelectedIndexChanged, which needs the control's handle.
        mf.MainTabControl.Handle.ToInt32()
        ' Loading comes last, after every file it reads has been written.
        mf.loadpaper(Path.Combine(Dir, "info.pap"))
    End Sub

    ''' <summary>A 400x300 sheet with the boxes named in q1 and q2 filled, moved by (dx, dy).</summary>
    Function Marked(ByVal q1 As String, ByVal q2 As String, Optional ByVal dx As Integer = 0, Optional ByVal dy As Integer = 0) As Bitmap
        ' The 400-pixel width is the base that the fit-size check divides by.
        Dim bmp As New Bitmap(400, 300)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            For k = 0 To 2
                ' Contains on a Char ignores commas, so "A,C" and "AC" fill the same boxes. With
                ' dx 30 and dy 15, box C of q1 is drawn at (230,115).
                If q1.Contains("ABC"(k)) Then g.FillRectangle(Brushes.Black, 100 + 50 * k + dx, 100 + dy, 30, 20)
                If q2.Contains("ABC"(k)) Then g.FillRectangle(Brushes.Black, 100 + 50 * k + dx, 160 + dy, 30, 20)
            Next
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Runs text on con with the values bound in order. A statement that does not start with
    ''' lowercase "select" is executed and returns "". A query returns its rows joined by ";" and
    ''' its fields joined by "|", e.g. "1|0|Blank|A,B,C;2|1|Blank|B", and no rows give "".
    ''' </summary>
    Function Sql(ByVal con As OleDb.OleDbConnection, ByVal text As String, ByVal ParamArray values() As Object) As String
        Dim cmd As New OleDb.OleDbCommand(text, con)
        For Each v As Object In values
            cmd.Parameters.AddWithValue("?", v)
        Next
        If Not text.StartsWith("select") Then cmd.ExecuteNonQuery() : Return ""
        Dim rows As New List(Of String)
        Using r = cmd.ExecuteReader()
            While r.Read()
                rows.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r(i).ToString())))
            End While
        End Using
        Return String.Join(";", rows)
    End Function

    ''' <summary>
    ''' Reloads info.pap from disk on each call, so it sees what the program saved. A key with no
    ''' node makes SelectSingleNode return Nothing and InnerText throw.
    ''' </summary>
    Function Info(ByVal key As String) As String
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(Dir, "info.pap"))
        Return doc.SelectSingleNode("//papaerinfo/" & key).InnerText
    End Function

    ''' <summary>Presses Ctrl and key on the main tabs, where the shortcuts are handled.</summary>
    Sub Key(ByVal mf As MainForm, ByVal k As Keys)
        ' Keys.Control Or k builds the key data of a chord, e.g. Ctrl+S for Keys.S.
        Raise(mf.MainTabControl, "OnKeyDown", New KeyEventArgs(Keys.Control Or k))
    End Sub

    Function Viewer(ByVal mf As MainForm) As MyFLashPlayer
        ' Assumes the viewer is the first control of the upper panel; anything else there makes
        ' the cast throw.
        Return CType(mf.viewerscontainer.Panel1.Controls(0), MyFLashPlayer)
    End Function
End Module

''' <summary>The review tabs: grid, viewer, error list, play modes, settings, conditions, indexing.</summary>
Public Class ReviewTests

    <Fact>
    Public Sub GridEditsColourTheCellsAndSaveWithTheKey()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   Dim g As DataGridView = mf.mydatagrid
                   ' The columns are ID, start_x, start_y, isanswer, q1, q2. The Blank q1 of sheet
                   ' 2 loads yellow and the Duplicate q1 of sheet 3 loads yellow-green.
                   Assert.Equal(Color.Yellow, g.Rows(1).Cells(4).Style.BackColor)
                   Assert.Equal(Color.YellowGreen, g.Rows(2).Cells(4).Style.BackColor)
                   ' Writing the blank text into a cell recolours it at once, without a reload.
                   g.Rows(0).Cells(4).Value = mf.blankString
                   Assert.Equal(Color.Yellow, g.Rows(0).Cells(4).Style.BackColor)

                   ' Clicking the q2 cell of sheet 1 fills the option list from the template's
                   ' boxes and ticks the stored A and C.
                   g.CurrentCell = g.Rows(0).Cells(5)
                   Raise(g, "OnCellClick", New DataGridViewCellEventArgs(5, 0))
                   Assert.Equal({"A", "B", "C"}, mf.MultiOptionList.Items.Cast(Of String)())
                   Assert.Equal({"A", "C"}, mf.MultiOptionList.CheckedItems.Cast(Of String)())
                   ' Ticking B and then selecting it writes the ticked letters back in box order
                   ' as A,B,C.
                   mf.MultiOptionList.SetItemChecked(1, True)
                   mf.MultiOptionList.SelectedIndex = 1
                   Assert.Equal("A,B,C", g.Rows(0).Cells(5).Value)

                   ' Ctrl+K acts on the selected rows, so only sheet 2 is selected first. It gets
                   ' isanswer 1 and its q1 cell turns pink.
                   g.ClearSelection()
                   g.Rows(1).Selected = True
                   Key(mf, Keys.K)
                   Assert.Equal("1", g.Rows(1).Cells(3).Value)
                   Assert.Equal(Color.Pink, g.Rows(1).Cells(4).Style.BackColor)

                   ' Only sheet 3 is deleted, as the saved rows below show, and its image goes
                   ' with it. A count of three for two data rows means RowCount includes one row
                   ' beyond the data.
                   g.Rows(2).Selected = True
                   mf.DelToolStripMenuItem.PerformClick()
                   Assert.Equal(3, g.RowCount)
                   Assert.False(File.Exists(Path.Combine(Dir, "image", "img_3_p1.jpg")))

                   ' Ctrl+S writes the grid to data.mdb: sheet 1 keeps the Blank and the A,B,C set
                   ' above, sheet 2 keeps the isanswer from Ctrl+K, and datarow in info.pap
                   ' becomes the two rows left.
                   Key(mf, Keys.S)
                   Using con As New OleDb.OleDbConnection("Data Source=" & Path.Combine(Dir, "data.mdb"))
                       con.Open()
                       Assert.Equal("1|0|Blank|A,B,C;2|1|Blank|B", Sql(con, "select ID,isanswer,AbsID_P_1_cho1,AbsID_P_1_cho2 from [data] order by ID"))
                   End Using
                   Assert.Equal("2", Info("datarow"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ASheetReadIntoAPaperOpenedOnTheShownWindowTakesTheNextID()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Ui.Show(mf)
                   ReviewPaper.Open(mf)
                   ' The form is shown before the paper opens. Two of the three sheets (Blank and
                   ' Duplicate) count as errors, hence 2/3.
                   Assert.Equal("2/3", mf.ErrorRowDisplay.Text)
                   Dim old As Byte() = File.ReadAllBytes(Path.Combine(Dir, "image", "img_3_p1.jpg"))
                   RecognitionTests.Load(mf, RecognitionTests.Saved(Marked("B", "C"), "new.jpg"))
                   ' Four sheets make more than four grid rows once the extra row is counted, and
                   ' an empty WorkerList means reading has finished.
                   Assert.True(Ui.WaitFor(Function() mf.mydatagrid.RowCount > 4 AndAlso mf.WorkerList.Count = 0))
                   ' The new sheet takes the next ID, 4, and gets its own image, leaving the bytes
                   ' of sheet 3's image untouched.
                   Assert.Equal({"1", "2", "3", "4"}, mf.mydatagrid.Rows.Cast(Of DataGridViewRow).Take(4).Select(Function(r) r.Cells(0).Value.ToString))
                   Assert.Equal(old, File.ReadAllBytes(Path.Combine(Dir, "image", "img_3_p1.jpg")))
                   Assert.True(File.Exists(Path.Combine(Dir, "image", "img_4_p1.jpg")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ShowErrorRowsKeepsARowWhoseOnlyErrorIsInTheFirstQuestion()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   ' Sheet 1 has no error and is hidden. Sheet 2's q2 (B) is valid, so its Blank
                   ' q1 alone keeps it visible.
                   mf.ShowErrorRowToolStripMenuItem.PerformClick()
                   Assert.Equal({False, True, True}, mf.mydatagrid.Rows.Cast(Of DataGridViewRow).Take(3).Select(Function(r) r.Visible))
               End Sub)
    End Sub

    <Fact>
    Public Sub ThePlayModeMenuTicksTheModeChosen()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   ' The chosen mode is the one whose item carries an image, and choosing the
                   ' other mode moves the image to it.
                   mf.ShowWholePaperToolStripMenuItem.PerformClick()
                   Assert.Equal({True, False}, {mf.ShowWholePaperToolStripMenuItem.Image IsNot Nothing, mf.ShowErrorsOnlyToolStripMenuItem.Image IsNot Nothing})
                   mf.ShowErrorsOnlyToolStripMenuItem.PerformClick()
                   Assert.Equal({False, True}, {mf.ShowWholePaperToolStripMenuItem.Image IsNot Nothing, mf.ShowErrorsOnlyToolStripMenuItem.Image IsNot Nothing})
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewerShowsTheCellAndItsCommandsEditTheGrid()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   Dim v As MyFLashPlayer = Viewer(mf)
                   ' Paths handed to the viewer use forward slashes after the startup or paper
                   ' folder.
                   Assert.Equal(Ui.Startup & "/viewer.dll", v.Movie)
                   mf.mydatagrid.CurrentCell = mf.mydatagrid.Rows(1).Cells(5)
                   Assert.Equal(Dir & "/image/img_2_p1.jpg", v.Variables("pic_path"))
                   Assert.Equal(Dir & "/template_p1.tmp", v.Variables("templatepath"))
                   Assert.Equal("0,0$,2#,$2", v.Variables("boxrootstr"))
                   ' With the q2 cell current, 100,160,230,180 is the extent of the q2 boxes, from
                   ' the first box's top-left to the last box's bottom-right. The closing 20,20 is
                   ' the paper origin.
                   Assert.Equal("100,160,230,180,0,0,20,20", v.Variables("viewcoor"))

                   ' With these arguments SetValue sets sheet 2's q1 to C, and JumpRow 1 then
                   ' moves the current cell to the third row.
                   v.RaiseFSCommand("SetValue", "-1,C;,1")
                   Assert.Equal("C", mf.mydatagrid.Rows(1).Cells(4).Value)
                   v.RaiseFSCommand("JumpRow", "1")
                   Assert.Equal(2, mf.mydatagrid.CurrentCell.RowIndex)
                   ' ReRead 50,35 gives a new origin: dx and dy show its offset from the stored
                   ' (20,20), that is 30 and 15. Once reading ends, the third row, current after
                   ' JumpRow, stores start_x 50.
                   v.RaiseFSCommand("ReRead", "50,35")
                   Assert.Equal("30", mf.dx.Text)
                   Assert.Equal("15", mf.dy.Text)
                   Assert.True(Ui.WaitFor(Function() mf.WorkerList.Count = 0))
                   Assert.Equal("50", mf.mydatagrid.Rows(2).Cells(1).Value)

                   mf.InitErrorModeViewer()
                   ' The splitter distances are recorded first. Closing the error viewer must
                   ' collapse the lower panel, drop its player and leave both splitters where they
                   ' were.
                   Dim splitters As Integer() = {mf.viewerscontainer.SplitterDistance, mf.SplitContainer1.SplitterDistance}
                   CType(mf.viewerscontainer.Panel2.Controls(0), MyFLashPlayer).RaiseFSCommand("CloseErrorViewer", "")
                   Assert.True(mf.viewerscontainer.Panel2Collapsed)
                   Assert.Equal(0, mf.viewerscontainer.Panel2.Controls.Count)
                   Assert.Equal(splitters, {mf.viewerscontainer.SplitterDistance, mf.SplitContainer1.SplitterDistance})
               End Sub)
    End Sub

    <Fact>
    Public Sub ErrorListWritesTheListAndCropsForTheErrorViewer()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   mf.mydatagrid.CurrentCell = mf.mydatagrid.Rows(0).Cells(5)
                   ' Ctrl+X writes the error list for all sheets: sheet 1 gets an empty row, and
                   ' sheets 2 and 3 each get a q1 item with its crop.
                   Key(mf, Keys.X)
                   Dim errlist As String = Path.Combine(Dir, "image", "ErrList")
                   ' Width 130 and height 20 are the extent of the q1 boxes, x 100 to 230 and y
                   ' 100 to 120. The saved crop is one pixel larger each way, 131 by 21.
                   Assert.Equal("<?xml version=""1.0""?><errorlist><row></row>" &
                                "<row><rowid>2</rowid><item><queid>0</queid><queheader><![CDATA[q1]]></queheader><preview><![CDATA[Err_2_AbsID_P_1_cho1.jpg]]></preview><width>130</width><height>20</height><atpage>1</atpage></item></row>" &
                                "<row><rowid>3</rowid><item><queid>0</queid><queheader><![CDATA[q1]]></queheader><preview><![CDATA[Err_3_AbsID_P_1_cho1.jpg]]></preview><width>130</width><height>20</height><atpage>1</atpage></item></row>" &
                                "<firstpagesize>2</firstpagesize></errorlist>", File.ReadAllText(Path.Combine(errlist, "list.xml")))
                   Using crop As New Bitmap(Path.Combine(errlist, "Err_3_AbsID_P_1_cho1.jpg"))
                       Assert.Equal(New Size(131, 21), crop.Size)
                   End Using
                   Dim ev As MyFLashPlayer = CType(mf.viewerscontainer.Panel2.Controls(0), MyFLashPlayer)
                   Assert.Equal(Dir & "/image/ErrList/", ev.Variables("errorlistpath"))
                   Assert.StartsWith("2?", ev.Variables("showlistmode"))
                   ' SetValue from the error viewer with these arguments sets the q2 of sheet 2 to
                   ' A,C, and the form is enabled again afterwards.
                   ev.RaiseFSCommand("SetValue", "2,A;C;,1")
                   Assert.Equal("A,C", mf.mydatagrid.Rows(1).Cells(5).Value)
                   Assert.True(mf.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub BlankModeSelectsTheBlankCellsInTurn()
        Ui.Fresh()
        ' When the DataDialog is shown it is given 300 and confirmed.
        Ui.WhenShown(Of DataDialog)(Sub(f)
                                        f.DialogValue.Text = "300"
                                        f.OK_Button.PerformClick()
                                    End Sub)
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   mf.BlankItemsToolStripMenuItem.PerformClick()
                   ' The mode steps through the cells on a timer. Once it stops, only the Blank q1
                   ' of sheet 2 is red, not the Duplicate q1 or the valid q2.
                   Assert.True(Ui.WaitFor(Function() Not mf.TimerForAutoSelection.Enabled))
                   Assert.Equal(Color.Red, mf.mydatagrid.Rows(1).Cells(4).Style.BackColor)
                   Assert.NotEqual(Color.Red, mf.mydatagrid.Rows(2).Cells(4).Style.BackColor)
                   Assert.NotEqual(Color.Red, mf.mydatagrid.Rows(1).Cells(5).Style.BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub ZoomAndLayoutReachTheViewerAndPanels()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   Marked("", "").Save(Path.Combine(Dir, "image", "temp_p1.jpg"), Imaging.ImageFormat.Jpeg)
                   Dim v As MyFLashPlayer = Viewer(mf)
                   mf.ToolStripButton16.PerformClick()
                   Assert.True(v.Variables.ContainsKey("zoomintime"))
                   mf.fitsize.PerformClick()
                   ' Fit size scales the 400-pixel sheet to the panel width, so a 600-pixel panel
                   ' gives 150. The initial size gives 100.
                   Assert.StartsWith(CInt(mf.viewerscontainer.Panel1.Width * 100 / 400) & "|", v.Variables("suitablesize"))
                   mf.initalsize.PerformClick()
                   Assert.StartsWith("100|", v.Variables("suitablesize"))
                   ' Pressing ud then lr leaves the split vertical, and pressing ud alone brings
                   ' it back to horizontal.
                   mf.udToolStripMenuItem.PerformClick()
                   mf.lrToolStripMenuItem.PerformClick()
                   Assert.Equal(Orientation.Vertical, mf.SplitContainer1.Orientation)
                   mf.udToolStripMenuItem.PerformClick()
                   Assert.Equal(Orientation.Horizontal, mf.SplitContainer1.Orientation)
               End Sub)
    End Sub

    <Fact>
    Public Sub OptionTogglesAreSavedAndReadBack()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   ' Each of the six items is clicked once. The five flags written false at open
                   ' are saved true, while smoothmoving is saved false and the viewer gets the
                   ' same. Reloading the paper reads them back into CurPaperConfig, where
                   ' deleteborder appears as CheckVariety.
                   For Each item As ToolStripItem In {mf.AutoRotateToolStripMenuItem, mf.AutoCorrectToolStripMenuItem, mf.DeleteBordersToolStripMenuItem, mf.subtractsample_bt, mf.autotraceToolStripMenuItem, mf.MoveSmoothlyToolStripMenuItem}
                       item.PerformClick()
                   Next
                   Assert.Equal("true,true,true,true,true,false", String.Join(",", {"autorotate", "autocorrect", "deleteborder", "subtractsample", "autotrace", "smoothmoving"}.Select(AddressOf Info)))
                   Assert.Equal("false", Viewer(mf).Variables("smoothmoving"))
                   mf.loadpaper(Path.Combine(Dir, "info.pap"))
                   Dim c As PaperConfig = mf.CurPaperConfig
                   Assert.Equal({True, True, True, True, True, False}, {c.AutoRotate, c.AutoCorrect, c.CheckVariety, c.SubtractSample, c.AutoTrace, c.MoveSmoothly})
               End Sub)
    End Sub

    <Fact>
    Public Sub StopConditionsAreListedParsedAndRemoved()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   mf.condition_que.SelectedIndex = 1
                   ' The condition reads "q1 Spe7 A" with the first event. Its list text is built
                   ' from the resource strings, and DoEventFiltering for q1 with A then gives 1.
                   mf.condition_logic.Text = Dordatec.My.Resources.Resources.Spe7
                   mf.condition_value.Text = "A"
                   mf.Condtion_event.SelectedIndex = 0
                   Press(mf.add_cdt_b)
                   Assert.Equal("1." & Dordatec.My.Resources.Resources.Spe16 & " q1 " & Dordatec.My.Resources.Resources.Spe7 & " A " & Dordatec.My.Resources.Resources.Spe17 & " " & mf.Condtion_event.Text, mf.conditionlist.Items(0))
                   Assert.Equal("1", mf.validcdt_no.Text)
                   Assert.Equal(1, mf.DoEventFiltering("q1", "A", 0))
                   ' Deleting the selected condition empties the list and sets the count back to
                   ' 0.
                   mf.conditionlist.SelectedIndex = 0
                   Press(mf.condition_del)
                   Assert.Equal(0, mf.conditionlist.Items.Count)
                   Assert.Equal("0", mf.validcdt_no.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CriticalValuesAreSavedShownAndReset()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   mf.inputnoofmean.Text = "1.5"
                   mf.inputMinPercent.Text = "30"
                   mf.inputminlength.Text = "8"
                   ' Button16 saves the three values to specialsetting and to the track bars,
                   ' where the mean is held times ten (1.5 becomes 15).
                   Press(mf.Button16)
                   Assert.Equal("1.5,30,8", Info("specialsetting"))
                   Assert.Equal({15, 30, 8}, {mf.Tracknoofmean.Value, mf.TrackMinPercent.Value, mf.Trackminlength.Value})
                   Assert.Equal(8, mf.CurPaperConfig.CriticalValue.NoiseReductionMaxLength)

                   Press(mf.Button1)
                   ' Scrolling the mean bar to 17 shows 1.7 in the box and passes the same value
                   ' to the player in Panel8.
                   mf.Tracknoofmean.Value = 17
                   Raise(mf.Tracknoofmean, "OnScroll", EventArgs.Empty)
                   Assert.Equal("1.7", mf.inputnoofmean.Text)
                   Assert.Equal("1.7", CType(mf.Panel8.Controls(0), MyFLashPlayer).Variables("mean"))

                   ' Reset returns 1.2,20,10, the values written at open, not the 1.5,30,8 just
                   ' saved.
                   Press(mf.crit_reset)
                   Assert.Equal({"1.2", "20", "10"}, {mf.inputnoofmean.Text, mf.inputMinPercent.Text, mf.inputminlength.Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub RereadingAPageReadsItAtTheShiftedOrigin()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   ' Sheet 2's image is redrawn 30 right and 15 down with C and A,B, so a read at
                   ' the shifted origin (50,35), from 20+30 and 20+15, finds the new marks.
                   Marked("C", "AB", 30, 15).Save(Path.Combine(Dir, "image", "img_2_p1.jpg"), Imaging.ImageFormat.Jpeg)
                   mf.mydatagrid.CurrentCell = mf.mydatagrid.Rows(1).Cells(5)
                   mf.dx.Text = "30"
                   mf.dy.Text = "15"
                   ' Button15 rereads the current sheet with dx and dy; the row then stores the
                   ' new origin and letters.
                   Press(mf.Button15)
                   Assert.True(Ui.WaitFor(Function() mf.WorkerList.Count = 0))
                   Dim cells = mf.mydatagrid.Rows(1).Cells
                   Assert.Equal({"50", "35", "C", "A,B"}, {cells(1).Value, cells(2).Value, cells(4).Value, cells(5).Value})
               End Sub)
    End Sub

    <Fact>
    Public Sub IndexingSkipsAPageWithoutNamingThenSavesTheNamingAndCopiesTheScans()
        Ui.Fresh()
        Dim target As String = Path.Combine(Ui.Startup, "questionaire", "named")
        Ui.Run(Sub(mf)
                   ReviewPaper.Open(mf)
                   ' Tab 2 holds the naming setup, whose item list offers ID and each question
                   ' title.
                   mf.MainTabControl.SelectTab(2)
                   Dim ds As DynamicString = mf.DsSet.TabPages(0).Controls(0)
                   Assert.Equal({"ID", "q1", "q2"}, ds.queitemlist.Items.Cast(Of String)())
                   ' Without a naming config, each of the three sheets logs "Empty config" once.
                   Press(mf.Button7)
                   Assert.Equal(3, Split(mf.indexinglog.Text, "Empty config").Length - 1)
                   ' The restored config names files [$ID]_[$q2].jpg in target. Saved to info.pap
                   ' it gains a trailing |*|, and the next run copies each scan under that name.
                   ds.RestoreConfig(target & "*|[$ID]*_*[$q2]*|jpg")
                   Press(mf.Button8)
                   Assert.Equal(target & "*|[$ID]*_*[$q2]*|jpg|*|", Info("indexingconfig"))
                   Press(mf.Button7)
               End Sub)
        ' The copies are checked after the form closes. The q2 answers A,C, B and C give
        ' 1_A,C.jpg, 2_B.jpg and 3_C.jpg.
        Assert.Equal({"1_A,C.jpg", "2_B.jpg", "3_C.jpg"}, Directory.GetFiles(target).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
    End Sub
End Class
