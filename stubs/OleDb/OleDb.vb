' Stands in for System.Data.OleDb with the Jet 4.0 provider (Microsoft.Jet.OLEDB.4.0), which Mono
' does not have. The .mdb files are SQLite databases: these types take Jet's connection string
' (its Data Source; the password is not used), run the Jet SQL the program sends through
' JetSql.vb on SQLite, and return the rows as Jet would.
Namespace OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private Db As SqliteConnection

        Public Property ConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Db Is Nothing, ConnectionState.Closed, Db.State)
            End Get
        End Property

        ''' <summary>
        ''' Opens the Data Source file, which must exist, unpooled so that a file replaced after
        ''' Close is read anew.
        ''' </summary>
        Public Sub Open()
            ' Calling Open on a connection that is already open does not throw here, unlike
            ' System.Data.OleDb, which raises InvalidOperationException; this stub opens a second
            ' SqliteConnection and replaces Db with it, leaving the first one undisposed.
            Dim path As String = ""
            For Each pair As String In ConnectionString.Split(";"c)
                Dim kv() As String = pair.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim.Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then path = kv(1).Trim
            Next
            If IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\", "/")
            Dim b As New SqliteConnectionStringBuilder With {.DataSource = path, .Mode = SqliteOpenMode.ReadWrite, .Pooling = False}
            Dim con As New SqliteConnection(b.ToString)
            con.Open()
            con.CreateFunction(Of Object, Integer)("IsNumeric", AddressOf JetSql.IsNumericValue, True)
            con.CreateFunction(Of Object, Object)("cint", AddressOf JetSql.CIntValue, True)
            Db = con
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Friend Function OpenDb() As SqliteConnection
            If Db Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Return Db
        End Function

        ''' <summary>Columns: TABLE_NAME and COLUMN_NAME of every table, as restricted.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' This stub answers only the Columns schema and throws ArgumentException for every
            ' other Guid, whereas the real OleDbConnection also serves Tables, Indexes and other
            ' schema rowsets. Its Columns table also has only these two columns, where the real
            ' one has many more, such as DATA_TYPE and ORDINAL_POSITION.
            If schema <> OleDbSchemaGuid.Columns Then Throw New ArgumentException(schema.ToString)
            Dim dt As New DataTable("Columns")
            dt.Columns.Add("TABLE_NAME", GetType(String))
            dt.Columns.Add("COLUMN_NAME", GetType(String))
            Dim tables As OleDbDataReader = New OleDbCommand("select name from sqlite_master where type='table' and name not like 'sqlite\_%' escape '\' order by name", Me).ExecuteReader
            While tables.Read
                Dim table As String = tables(0).ToString
                Dim cols As OleDbDataReader = New OleDbCommand("pragma table_info(""" & table.Replace("""", """""") & """)", Me).ExecuteReader
                While cols.Read
                    If Matches(restrictions, 2, table) And Matches(restrictions, 3, cols("name").ToString) Then dt.Rows.Add(table, cols("name"))
                End While
            End While
            Return dt
        End Function

        Private Shared Function Matches(ByVal restrictions As Object(), ByVal index As Integer, ByVal value As String) As Boolean
            If restrictions Is Nothing OrElse restrictions.Length <= index OrElse restrictions(index) Is Nothing Then Return True
            Return String.Equals(restrictions(index).ToString, value, StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>Values bound to the ? markers in the order added; the names are not used.</summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' AddWithValue here is a Sub that returns nothing, while System.Data.OleDb returns the
        ''' OleDbParameter it added.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return CInt(Execute(False))
        End Function

        Public Function ExecuteScalar() As Object
            Return Execute(True)
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using cmd As SqliteCommand = Build(JetSql.Prepare(CommandText), Nothing)
                Using r As SqliteDataReader = cmd.ExecuteReader
                    Return New OleDbDataReader(r)
                End Using
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>Runs the statement: the row count, or for a scalar the first value.</summary>
        Private Function Execute(ByVal scalar As Boolean) As Object
            Dim sql As String = JetSql.Prepare(CommandText)
            Dim table As String = Nothing, query As String = Nothing
            If JetSql.MatchSelectInto(sql, table, query) Then
                Dim count As Integer = SelectInto(table, query)
                Return If(scalar, Nothing, CObj(count))
            End If
            Dim alters As List(Of String) = JetSql.SplitAlter(sql)
            If alters IsNot Nothing Then
                Using tx As SqliteTransaction = Connection.OpenDb.BeginTransaction
                    For Each statement As String In alters
                        Using cmd As SqliteCommand = Build(statement, tx)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    tx.Commit()
                End Using
                Return If(scalar, Nothing, CObj(0))
            End If
            Using cmd As SqliteCommand = Build(sql, Nothing)
                If scalar Then Return cmd.ExecuteScalar
                Return cmd.ExecuteNonQuery
            End Using
        End Function

        ''' <summary>Jet's SELECT ... INTO: a new table with the query's columns and rows.</summary>
        Private Function SelectInto(ByVal table As String, ByVal query As String) As Integer
            Dim rows As OleDbDataReader
            Using cmd As SqliteCommand = Build(query, Nothing)
                Using r As SqliteDataReader = cmd.ExecuteReader
                    rows = New OleDbDataReader(r)
                End Using
            End Using
            Dim cols As New List(Of String)
            Dim marks As New List(Of String)
            For i As Integer = 0 To rows.FieldCount - 1
                cols.Add("""" & rows.GetName(i).Replace("""", """""") & """ " & JetSql.CopyType(rows.DeclaredTypes(i)))
                marks.Add("@c" & i)
            Next
            Dim db As SqliteConnection = Connection.OpenDb
            Using tx As SqliteTransaction = db.BeginTransaction
                Using create As New SqliteCommand("CREATE TABLE " & table & " (" & String.Join(",", cols) & ")", db, tx)
                    create.ExecuteNonQuery()
                End Using
                For Each row As Object() In rows.Rows
                    Using insert As New SqliteCommand("INSERT INTO " & table & " VALUES (" & String.Join(",", marks) & ")", db, tx)
                        For i As Integer = 0 To row.Length - 1
                            insert.Parameters.AddWithValue("@c" & i, row(i))
                        Next
                        insert.ExecuteNonQuery()
                    End Using
                Next
                tx.Commit()
            End Using
            Return rows.Rows.Count
        End Function

        Private Function Build(ByVal sql As String, ByVal tx As SqliteTransaction) As SqliteCommand
            If Connection Is Nothing Then Throw New InvalidOperationException("The command has no connection.")
            Dim cmd As New SqliteCommand(sql, Connection.OpenDb, tx)
            For i As Integer = 0 To Parameters.Values.Count - 1
                cmd.Parameters.AddWithValue("@p" & (i + 1), If(Parameters.Values(i), DBNull.Value))
            Next
            Return cmd
        End Function

    End Class

    ''' <summary>The rows of a query, read whole when the command runs.</summary>
    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly Names As New List(Of String)
        Friend ReadOnly DeclaredTypes As New List(Of String)
        Friend ReadOnly Rows As New List(Of Object())
        Private Position As Integer = -1
        Private Closed As Boolean

        Friend Sub New(ByVal r As SqliteDataReader)
            For i As Integer = 0 To r.FieldCount - 1
                Names.Add(r.GetName(i))
                DeclaredTypes.Add(r.GetDataTypeName(i))
            Next
            While r.Read
                Dim row(r.FieldCount - 1) As Object
                r.GetValues(row)
                Rows.Add(row)
            End While
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Names.Count
            End Get
        End Property

        Public Function Read() As Boolean
            If Closed Then Throw New InvalidOperationException("The reader is closed.")
            If Position < Rows.Count Then Position += 1
            Return Position < Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                If Closed Or Position < 0 Or Position >= Rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return Rows(Position)(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim i As Integer = Names.IndexOf(name)
                If i < 0 Then i = Names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then Throw New IndexOutOfRangeException(name)
                Return Item(i)
            End Get
        End Property

        Public Function GetName(ByVal ordinal As Integer) As String
            Return Names(ordinal)
        End Function

        Public Sub Close()
            Closed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly SelectCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        ''' <summary>Adds the query's columns and rows to the table; returns the row count.</summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim r As OleDbDataReader = SelectCommand.ExecuteReader
            Dim cols(r.FieldCount - 1) As DataColumn
            For i As Integer = 0 To r.FieldCount - 1
                Dim type As Type = JetSql.ClrType(r.DeclaredTypes(i))
                For Each row As Object() In r.Rows
                    If Not IsDBNull(row(i)) AndAlso row(i).GetType IsNot type Then
                        type = If(type Is Nothing, row(i).GetType, GetType(Object))
                    End If
                Next
                cols(i) = If(dataTable.Columns(r.GetName(i)), dataTable.Columns.Add(r.GetName(i), If(type, GetType(Object))))
            Next
            ' Every source row is added as a new DataRow, even when the table has a primary key. A
            ' real DbDataAdapter.Fill refreshes the row with a matching key instead, so a repeated
            ' key that the real adapter would merge throws ConstraintException here.
            For Each row As Object() In r.Rows
                Dim dr As DataRow = dataTable.NewRow
                For i As Integer = 0 To cols.Length - 1
                    dr(cols(i)) = row(i)
                Next
                dataTable.Rows.Add(dr)
            Next
            Return r.Rows.Count
        End Function
    End Class

End Namespace
