' Part of the stand-in for the Jet 4.0 OLE DB provider (see OleDb.vb): the Jet SQL dialect that
' the program sends, rewritten into statements SQLite runs.
Namespace OleDb

    Friend Module JetSql

        ''' <summary>
        ''' Numbers the positional ? markers outside quotes and brackets as @p1, @p2 ... (Jet binds
        ''' by position, whatever name a parameter was given) and drops the lone " that ends a
        ''' statement.
        ''' </summary>
        Function Prepare(ByVal sql As String) As String
            Dim sb As New StringBuilder
            Dim n As Integer = 0
            Dim i As Integer = 0
            Do While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c Or c = """"c Or c = "["c Then
                    Dim j As Integer = sql.IndexOf(If(c = "["c, "]"c, c), i + 1)
                    If j < 0 Then
                        If c = """"c And sql.Substring(i + 1).Trim() = "" Then Exit Do
                        j = sql.Length - 1
                    End If
                    sb.Append(sql, i, j - i + 1)
                    i = j + 1
                ElseIf c = "?"c Then
                    n += 1
                    sb.Append("@p" & n)
                    i += 1
                Else
                    sb.Append(c)
                    i += 1
                End If
            Loop
            Return sb.ToString
        End Function

        ''' <summary>
        ''' ALTER TABLE t ADD a type, b type: one SQLite ALTER per column. Jet's number is a
        ''' Double, and its text compares without case, so varchar columns get NOCASE. Nothing for
        ''' other statements.
        ''' </summary>
        Function SplitAlter(ByVal sql As String) As List(Of String)
            Dim m As Match = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+(\[[^\]]*\]|\S+)\s+ADD\s+(?:COLUMN\s+)?(.+?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return Nothing
            Dim result As New List(Of String)
            For Each part As String In SplitTopLevel(m.Groups(2).Value)
                Dim col As Match = Regex.Match(part, "^\s*(\[[^\]]*\]|\S+)\s*(.*?)\s*$", RegexOptions.Singleline)
                Dim type As String = col.Groups(2).Value
                If Regex.IsMatch(type, "^number\b", RegexOptions.IgnoreCase) Then
                    type = "double" & type.Substring(6)
                ElseIf Regex.IsMatch(type, "^varchar\b", RegexOptions.IgnoreCase) Then
                    type &= " COLLATE NOCASE"
                End If
                result.Add("ALTER TABLE " & m.Groups(1).Value & " ADD COLUMN " & col.Groups(1).Value & " " & type)
            Next
            Return result
        End Function

        ''' <summary>SELECT list INTO t FROM ...: gives t and the SELECT without INTO.</summary>
        Function MatchSelectInto(ByVal sql As String, ByRef table As String, ByRef query As String) As Boolean
            Dim m As Match = Regex.Match(sql, "^\s*SELECT\s+(.+?)\s+INTO\s+(\[[^\]]*\]|\w+)\s+(FROM\b.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return False
            table = m.Groups(2).Value
            query = "SELECT " & m.Groups(1).Value & " " & m.Groups(3).Value
            Return True
        End Function

        ''' <summary>The column type of a SELECT INTO copy: the source's, text keeping NOCASE.</summary>
        Function CopyType(ByVal declared As String) As String
            If Regex.IsMatch(declared, "CHAR|CLOB|TEXT", RegexOptions.IgnoreCase) Then Return declared & " COLLATE NOCASE"
            Return declared
        End Function

        ''' <summary>The .NET type of values in a column of this declared type (SQLite affinity).</summary>
        Function ClrType(ByVal declared As String) As Type
            Dim t As String = declared.ToUpperInvariant
            If t.Contains("INT") Then Return GetType(Long)
            If t.Contains("CHAR") Or t.Contains("CLOB") Or t.Contains("TEXT") Then Return GetType(String)
            If t.Contains("REAL") Or t.Contains("FLOA") Or t.Contains("DOUB") Then Return GetType(Double)
            Return Nothing
        End Function

        Private Function SplitTopLevel(ByVal list As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim depth As Integer = 0
            Dim quote As Char = Nothing
            Dim start As Integer = 0
            For i As Integer = 0 To list.Length - 1
                Dim c As Char = list(i)
                If quote <> Nothing Then
                    If c = quote Then quote = Nothing
                ElseIf c = "'"c Or c = """"c Then
                    quote = c
                ElseIf c = "["c Then
                    quote = "]"c
                ElseIf c = "("c Then
                    depth += 1
                ElseIf c = ")"c Then
                    depth -= 1
                ElseIf c = ","c And depth = 0 Then
                    parts.Add(list.Substring(start, i - start))
                    start = i + 1
                End If
            Next
            parts.Add(list.Substring(start))
            Return parts
        End Function

        ''' <summary>Jet's IsNumeric: True (-1) when VB would read the value as a number.</summary>
        Function IsNumericValue(ByVal value As Object) As Integer
            Return If(Information.IsNumeric(value), -1, 0)
        End Function

        ''' <summary>Jet's cint: a 16-bit integer, rounding half to even, failing on text.</summary>
        Function CIntValue(ByVal value As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            Return CInt(CShort(value))
        End Function

    End Module

End Namespace
