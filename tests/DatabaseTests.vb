Imports Dordatec
Imports Res = Dordatec.My.Resources.Resources

''' <summary>A paper's answer database: save, load, rebuild, filter, scores and ranks.</summary>
Public Class DatabaseTests

    ''' <summary>Opens a new paper of two questions, fills its grid with the rows and saves it.</summary>
    Private Shared Function Saved(ByVal mf As MainForm, ByVal ParamArray rows()() As String) As String
        ' Each grid row the tests pass holds six cells that line up with the saved table's ID,
        ' start_x, start_y, isanswer and the two choice columns. The loaded-back row and the
        ' column list compare them in that order.
        Dim folder As String = MakePaper("Db", "Q1:A,B,C", "Q2:A,B,C")
        Ui.BehindLicence(mf)
        mf.loadpaper(folder & "/info.pap")
        For Each r As String() In rows
            mf.mydatagrid.Rows.Add(r)
        Next
        ' Saving through this toolbar button writes data.mdb and the databaseready and datarow
        ' entries that the tests read back.
        mf.ToolStripButton11.PerformClick()
        Return folder
    End Function

    Private Shared Function Query(ByVal folder As String, ByVal sql As String) As String
        ' Opens the paper's data.mdb through the Jet OLE DB provider, apart from the form, so the
        ' checks see what was actually stored.
        Using con As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & "/data.mdb")
            con.Open()
            Dim dt As New System.Data.DataTable
            ' Call is needed to invoke Fill on a New expression as a statement.
            Call New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand(sql, con)).Fill(dt)
            ' Fields are joined by commas and rows by semicolons. A count query comes back as "0",
            ' and the ranking query as "2,2,1;3,1,2;...".
            Return String.Join(";", dt.Rows.Cast(Of System.Data.DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
        End Using
    End Function

    Private Shared Function Columns(ByVal folder As String) As String
        Using con As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & "/data.mdb")
            con.Open()
            ' Four Nothing restrictions return every column of every table, and the filter keeps
            ' table "data". The assertions compare the names in the order the schema rows come
            ' back.
            Return String.Join(",", con.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Columns, {Nothing, Nothing, Nothing, Nothing}).Rows.Cast(Of System.Data.DataRow).Where(Function(r) r("TABLE_NAME") = "data").Select(Function(r) r("COLUMN_NAME")))
        End Using
    End Function

    <Fact>
    Public Sub SaveAddsTheColumnsAndOpenLoadsTheRowsBack()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ' The second sheet's blank Q2 answer goes in as Res.BlankString, and it must
                   ' come back as the same string.
                   Dim folder As String = Saved(mf, {"1", "5", "6", "0", "A", "B"}, {"2", "7", "8", "0", "C", Res.BlankString})
                   Assert.Equal(Res.Msg15, Ui.Messages.Last())
                   Assert.Equal("AutoID,ID,start_x,start_y,isanswer,AbsID_P_1_cho1,AbsID_P_1_cho2,score,rank", Columns(folder))
                   Assert.Contains("<databaseready>true</databaseready>", File.ReadAllText(folder & "/info.pap"))
                   Assert.Contains("<datarow>2</datarow>", File.ReadAllText(folder & "/info.pap"))
                   mf.loadpaper(folder & "/info.pap")
                   ' RowCount is one more than the stored rows: two saved rows give 3, and the
                   ' emptied table after a rebuild gives 1.
                   Assert.Equal(3, mf.mydatagrid.RowCount)
                   Assert.Equal({"2", "7", "8", "0", "C", Res.BlankString}, mf.mydatagrid.Rows(1).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAfterTheTemplateGainsAQuestionAddsOnlyItsColumn()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Dim folder As String = Saved(mf, {"1", "0", "0", "0", "A", "B"})
                   Dim tmp As String = folder & "/template_p1.tmp"
                   ' Raises the template's totalitem from 2 to 3 and appends an ocr item with id
                   ' 3, so the reload sees a third question that has no column yet.
                   File.WriteAllText(tmp, File.ReadAllText(tmp).Replace("<totalitem>2", "<totalitem>3").Replace("</itemlist>", "<item><type>ocr</type><id>3</id><title>Q3</title></item></itemlist>"))
                   mf.loadpaper(folder & "/info.pap")
                   ' Index 6 is the new question's cell, after ID, the three position and flag
                   ' cells, and the two choices (indexes 0 to 5).
                   mf.mydatagrid.Rows(0).Cells(6).Value = "x"
                   mf.ToolStripButton11.PerformClick()
                   ' The existing columns stay as they were, and only AbsID_P_1_ocr3 is added
                   ' after rank.
                   Assert.Equal("AutoID,ID,start_x,start_y,isanswer,AbsID_P_1_cho1,AbsID_P_1_cho2,score,rank,AbsID_P_1_ocr3", Columns(folder))
                   ' The first sheet's earlier answers A and B survive the column change next to
                   ' the new value x.
                   Assert.Equal("1,A,B,x", Query(folder, "select ID,AbsID_P_1_cho1,AbsID_P_1_cho2,AbsID_P_1_ocr3 from [data]"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RebuildLeavesAnEmptyReadyDatabase()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Dim folder As String = Saved(mf, {"1", "0", "0", "0", "A", "B"})
                   mf.RemoveDataToolStripMenuItem.PerformClick()
                   Assert.Equal(1, mf.mydatagrid.RowCount)
                   Assert.Equal("0", Query(folder, "select count(*) from [data]"))
                   Assert.Equal("AutoID,ID,start_x,start_y,isanswer,AbsID_P_1_cho1,AbsID_P_1_cho2,score,rank", Columns(folder))
                   ' The rebuild empties the table but keeps the paper marked as having a
                   ' database.
                   Assert.True(mf.CurPaperConfig.DatabaseIsReady)
               End Sub)
    End Sub

    <Fact>
    Public Sub RebuildWithNoPaperOpenAsksForOne()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   Ui.BehindLicence(mf)
                   ' Were the rebuild to ask its question, Cancel keeps it from touching any file.
                   Ui.MessageAnswers.Enqueue(DialogResult.Cancel)
                   mf.RemoveDataToolStripMenuItem.PerformClick()
                   ' Msg7 is the only message, so with no paper open the rebuild stops before
                   ' asking anything.
                   Assert.Equal({Res.Msg7}, Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub FilterKeepsTheRowsOfTheBuiltCondition()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ' Sheet 3 is flagged isanswer 1, and the other three are answer sheets.
                   Saved(mf, {"1", "0", "0", "0", "A", "B"}, {"2", "0", "0", "0", "A", "C"}, {"3", "0", "0", "1", "B", "C"}, {"4", "0", "0", "0", "C", "C"})
                   ShowTab(mf, 4)
                   mf.sqlinput1.Text = "Q2"
                   mf.sqlinput2.Text = "="
                   mf.sqlinput3.Text = "C"
                   Press(mf.Button17)
                   ' The condition is built as the column name in brackets, the operator, and the
                   ' value in single quotes, followed by a trailing space.
                   Assert.Equal("[Q2] = 'C' ", mf.sqlstep2.Items(0))
                   ' dofiltering builds from the condition list only while that list is Visible, which
                   ' a form that is not shown never is; it then runs the query box, given here the same.
                   mf.sql.Text = "Select * from [database] where " & mf.sqlstep2.Items(0)
                   Press(mf.Button18)
                   ' Sheets 2, 3 and 4 all hold C for Q2, but sheet 3, flagged isanswer 1, is
                   ' absent, leaving 2 and 4.
                   Assert.Equal({"2", "4"}, mf.reportdatalist.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ID").Value.ToString))
                   ' The sixth column is headed by the question's title Q1.
                   Assert.Equal("Q1", mf.reportdatalist.Columns(5).HeaderText)
               End Sub)
    End Sub

    <Fact>
    Public Sub ScoresCountMatchesWithTheKeyAndTiesShareARank()
        Ui.Fresh()
        Ui.Run(Sub(mf)
                   ' Sheet 1 is the key (A, B). The matches are: sheet 2 (A, B) 2, sheets 3 (A, C)
                   ' and 4 (C, B) 1 each, and sheet 5 (C, C) 0.
                   Dim folder As String = Saved(mf, {"1", "0", "0", "1", "A", "B"}, {"2", "0", "0", "0", "A", "B"}, {"3", "0", "0", "0", "A", "C"}, {"4", "0", "0", "0", "C", "B"}, {"5", "0", "0", "0", "C", "C"})
                   mf.loadpaper(folder & "/info.pap")
                   ShowTab(mf, 4)
                   Press(mf.Button18)
                   mf.CountScore()
                   ' isanswer is compared as the string '0'. The tie at score 1 shares rank 2, and
                   ' the next rank skips to 4.
                   Assert.Equal("2,2,1;3,1,2;4,1,2;5,0,4", Query(folder, "select ID,score,rank from [data] where isanswer='0' order by autoid"))
                   Assert.Equal(4, mf.GetRank(5))
               End Sub)
    End Sub

End Class
