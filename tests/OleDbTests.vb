''' <summary>The Jet SQL rules the answer database jobs rest on, run on copies of the templates.</summary>
Public Class OleDbTests

    Private Shared Function CopyOf(ByVal template As String) As String
        ' GetTempFileName creates an empty file, so the copy must overwrite it; each test works on
        ' its own copy and leaves the template unchanged.
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "template", template), path, True)
        Return path
    End Function

    Private Shared Function Open(ByVal path As String) As OleDb.OleDbConnection
        Dim con As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path & ";Jet OLEDB:Database Password=DATA_DB_PASSWORD;")
        con.Open()
        Return con
    End Function

    Private Shared Sub Exec(ByVal con As OleDb.OleDbConnection, ByVal sql As String, ByVal ParamArray values() As Object)
        Dim cmd As New OleDb.OleDbCommand(sql, con)
        For Each v As Object In values
            ' Every parameter is named @v: OLE DB ignores the names and binds in order, so values
            ' must follow the order of the ? marks.
            cmd.Parameters.AddWithValue("@v", v)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    Private Shared Function ColumnList(ByVal con As OleDb.OleDbConnection) As String
        ' Starting and ending with a comma, the list reads ,table.column, for every column in
        ' schema order, and a database without columns gives a lone comma.
        Dim names As String = ","
        ' Four Nothing restrictions ask for the columns of every table.
        For Each row As System.Data.DataRow In con.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, Nothing, Nothing}).Rows
            names &= row("TABLE_NAME") & "." & row("Column_Name") & ","
        Next
        Return names
    End Function

    <Fact>
    Public Sub AlterWithLoneQuoteAddsEveryColumnListedInTheSchema()
        Using con = Open(CopyOf("db.mdb"))
            ' Each ALTER ends in a lone double quote; the expected list shows each named column
            ' added anyway, after the template's AutoID.
            Exec(con, "ALTER TABLE [data]  ADD [ID] varchar """)
            Exec(con, "ALTER TABLE [data]  ADD [q1] varchar ,[q1_tag] varchar """)
            Exec(con, "ALTER TABLE [data]  ADD [score] number,[rank] number """)
            Assert.Equal(",data.AutoID,data.ID,data.q1,data.q1_tag,data.score,data.rank,", ColumnList(con))
        End Using
    End Sub

    <Fact>
    Public Sub ParametersBindByPositionAndTextComparesWithoutCase()
        Using con = Open(CopyOf("system.mdb"))
            Dim cmd As New OleDb.OleDbCommand("insert into [SS_Account] (un,psw)values(?,?)", con)
            ' Named @psw but bound first, "AB" goes into un and "cd" into psw.
            cmd.Parameters.AddWithValue("@psw", "AB")
            cmd.Parameters.AddWithValue("@un", "cd")
            cmd.ExecuteNonQuery()
            cmd = New OleDb.OleDbCommand("select psw from [SS_Account] where un=?", con)
            ' Comparing "ab" with the stored "AB" matches because Jet text comparison ignores
            ' case.
            cmd.Parameters.AddWithValue("@un", "ab")
            Assert.Equal("cd", cmd.ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub SelectIntoKeepsNumericAnswerlessRowsForCintAndLike()
        Using con = Open(CopyOf("db.mdb"))
            Exec(con, "ALTER TABLE [data]  ADD [ID] varchar ,[isanswer] varchar ,[q] varchar ,[t] varchar """)
            ' Only IDs 3 to 6 are answerless with a numeric q (7, 3, 1, 9); ID 1 is an answer and
            ' ID 2 has "abc".
            For Each r As String() In {({"1", "1", "5", "a"}), ({"2", "0", "abc", "a"}), ({"3", "0", "7", "xAy"}), ({"4", "0", "3", "ab"}), ({"5", "0", "1", "a"}), ({"6", "0", "9", "zz"})}
                Exec(con, "Insert into [data] ([ID],[isanswer],[q],[t]) values (?,?,?,?)", r)
            Next
            ' The copy starts with no [database] table, so dropping it fails.
            Assert.ThrowsAny(Of Exception)(Sub() Call New OleDb.OleDbCommand("Drop table [database]", con).ExecuteScalar())
            Call New OleDb.OleDbCommand("Select * into [database] from [data]  where  IsNumeric([q]) and  Autoid<>0 and isanswer='0'", con).ExecuteScalar()
            Dim dt As New System.Data.DataTable
            ' Of IDs 3 to 6, cint(q) > 2 keeps 3, 4 and 6, and like '%A%', case-blind with the %
            ' wildcard under OLE DB, keeps xAy and ab, leaving 3 and 4.
            Call New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("Select ID from [database] where cint([q]) > cint('2') and [t] like '%A%' order by [ID]", con)).Fill(dt)
            Dim ids As String = ""
            For Each row As System.Data.DataRow In dt.Rows
                ids &= row("ID") & ","
            Next
            Assert.Equal("3,4,", ids)
        End Using
    End Sub

    <Fact>
    Public Sub ReopenReadsTheFileThatReplacedIt()
        Dim path As String = CopyOf("db.mdb")
        Using con = Open(path)
            Exec(con, "ALTER TABLE [data]  ADD [ID] varchar """)
            ' Closing releases the file so it can be deleted and replaced while the same
            ' connection object is kept.
            con.Close()
            IO.File.Delete(path)
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "template", "db.mdb"), path)
            con.Open()
            ' The reopened connection sees the fresh template, with only AutoID.
            Assert.Equal(",data.AutoID,", ColumnList(con))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningAMissingFileFails()
        ' The folder "none" does not exist under the temp path.
        Assert.ThrowsAny(Of Exception)(Sub() Open(IO.Path.Combine(IO.Path.GetTempPath(), "none", "system.mdb")))
    End Sub

End Class
