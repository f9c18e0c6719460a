' Stand-in for Microsoft SQL Server: runs the T-SQL batches received by Server.vb on one SQLite file
' (Mono.Data.Sqlite), after the small rewrite in Engine.Rewrite; stored procedures of one SELECT live in sysprocs.
Class Result
    Public Cols As String(), Kinds As Integer(), Rows As New List(Of Object())
    Public Count As Long, Cmd As Integer, ErrNum As Integer, ErrMsg As String
End Class

Class SqlError
    Inherits Exception
    Public Num As Integer
    Sub New(n As Integer, m As String)
        MyBase.New(m) : Num = n
    End Sub
End Class

Class Engine
    Public Const KInt = 1, KBig = 2, KFloat = 3, KDate = 4, KBin = 5, KStr = 6, KLongStr = 7
    Private ReadOnly Con As SqliteConnection
    Private Loading As Boolean ' schema.sql may create views
    Private Shared ReadOnly DateRe As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$")

    Sub New(path As String)
        For Each t As Type In GetType(Engine).Assembly.GetTypes()
            If t.IsSubclassOf(GetType(SqliteFunction)) Then SqliteFunction.RegisterFunction(t)
        Next
        Dim fresh As Boolean = Not File.Exists(path)
        Con = New SqliteConnection("Data Source=" & path & ";Version=3")
        Con.Open()
        Using c As New SqliteCommand("CREATE TABLE IF NOT EXISTS sysprocs(name TEXT COLLATE NOCASE PRIMARY KEY, params TEXT, body TEXT)", Con)
            c.ExecuteNonQuery()
        End Using
        If Not fresh Then Return
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory, schema As String = Nothing
        While dir IsNot Nothing AndAlso schema Is Nothing
            If File.Exists(IO.Path.Combine(dir, "schema.sql")) Then schema = IO.Path.Combine(dir, "schema.sql")
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        If schema Is Nothing Then Throw New FileNotFoundException("schema.sql not found beside the exe or above it")
        Console.WriteLine("creating " & path & " from " & schema)
        Loading = True
        For Each chunk As String In Regex.Split(File.ReadAllText(schema), "(?im)^\s*GO\s*$")
            chunk = Regex.Replace(chunk, "(?i)\b(DATETIME|DATE)\b(?!\s*\()", "$1 COLLATE FECHA")
            For Each r As Result In Run(chunk, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
                If r.ErrMsg IsNot Nothing Then Console.WriteLine("schema.sql: " & r.ErrMsg)
            Next
        Next
        Loading = False
    End Sub

    ' Runs one batch; the list ends at the first failed statement (its Result carries ErrNum/ErrMsg).
    Function Run(batch As String, prms As Dictionary(Of String, Object)) As List(Of Result)
        Dim res As New List(Of Result)
        SyncLock Me
            Try
                Dim sql As String = Rewrite(batch)
                Dim m As Match = Regex.Match(sql, "(?is)^\s*CREATE\s+PROC(?:EDURE)?\s+\[?(\w+)\]?\s*(.*?)\s*(?:WITH\s+ENCRYPTION\s+)?\bAS\s+(SELECT\b.*?)[\s;]*$")
                If m.Success Then
                    If Split(m.Groups(3).Value, ";"c).Count > 1 Then Throw New SqlError(50000, "The SQL Server stand-in only stores procedures whose body is a single SELECT.")
                    If ProcExists(m.Groups(1).Value) Then Throw New SqlError(2714, "There is already an object named '" & m.Groups(1).Value & "' in the database.")
                    Dim ps As New List(Of String)
                    For Each p As Match In Regex.Matches(m.Groups(2).Value, "@(\w+)") : ps.Add(p.Groups(1).Value) : Next
                    Sqlite("INSERT INTO sysprocs(name, params, body) VALUES (@n, @p, @b)", New Dictionary(Of String, Object) From {{"n", m.Groups(1).Value}, {"p", String.Join(",", ps)}, {"b", m.Groups(3).Value}})
                    res.Add(New Result()) : Return res
                End If
                m = Regex.Match(sql, "(?is)^\s*IF\s+EXISTS\s*\(\s*SELECT\s+\*\s+FROM\s+sysobjects\s+WHERE\s+name\s*=\s*N?'(\w+)'\s*\)\s*(?:BEGIN\s+)?DROP\s+PROC(?:EDURE)?\s+\[?(\w+)\]?[\s;]*(?:END)?[\s;]*$")
                If m.Success Then
                    If ProcExists(m.Groups(1).Value) Then Sqlite("DELETE FROM sysprocs WHERE name = @n", New Dictionary(Of String, Object) From {{"n", m.Groups(2).Value}})
                    res.Add(New Result()) : Return res
                End If
                For Each st As String In Split(sql, ";"c)
                    If st.Trim() <> "" Then res.Add(Statement(st.Trim(), prms))
                Next
            Catch ex As Exception
                Dim r As New Result()
                If TypeOf ex Is SqlError Then r.ErrNum = CType(ex, SqlError).Num Else r.ErrNum = 50000
                r.ErrMsg = ex.Message
                If TypeOf ex Is SqliteException Then MapError(r)
                res.Add(r)
            End Try
        End SyncLock
        Return res
    End Function

    Function Statement(st As String, prms As Dictionary(Of String, Object)) As Result
        Dim m As Match = Regex.Match(st, "(?is)^DROP\s+PROC(?:EDURE)?\s+\[?(\w+)\]?$")
        If m.Success Then
            If Not ProcExists(m.Groups(1).Value) Then Throw New SqlError(3701, "Cannot drop the procedure '" & m.Groups(1).Value & "', because it does not exist or you do not have permission.")
            Sqlite("DELETE FROM sysprocs WHERE name = @n", New Dictionary(Of String, Object) From {{"n", m.Groups(1).Value}})
            Return New Result()
        End If
        m = Regex.Match(st, "(?is)^EXEC(?:UTE)?\s+\[?(\w+)\]?\s*(.*)$")
        If m.Success Then Return ExecProc(m.Groups(1).Value, m.Groups(2).Value, prms)
        m = Regex.Match(st, "(?is)^(DECLARE|IF|WHILE|BEGIN|END|COMMIT|ROLLBACK|SAVE|MERGE|PRINT|RAISERROR|OPEN|FETCH|CLOSE|DEALLOCATE|GOTO|GRANT|(CREATE|ALTER)\s+(VIEW|TRIGGER|FUNCTION|PROC\w*))\b")
        If m.Success AndAlso Not (Loading AndAlso m.Groups(3).Value.ToUpperInvariant() = "VIEW") Then Throw New SqlError(156, "Incorrect syntax near the keyword '" & m.Groups(1).Value.ToUpperInvariant() & "' (the SQL Server stand-in runs only plain statements).")
        Return Sqlite(st, prms)
    End Function

    Function ProcExists(name As String) As Boolean
        Return Sqlite("SELECT name FROM sysprocs WHERE name = @n", New Dictionary(Of String, Object) From {{"n", name}}).Rows.Count > 0
    End Function

    ' EXEC name arg, ...: arguments are @variables of the batch, literals, or @param = value; bound by position or name.
    Function ExecProc(name As String, argText As String, prms As Dictionary(Of String, Object)) As Result
        Dim p As Result = Sqlite("SELECT params, body FROM sysprocs WHERE name = @n", New Dictionary(Of String, Object) From {{"n", name}})
        If p.Rows.Count = 0 Then Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
        Dim names As String() = CStr(p.Rows(0)(0)).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
        Dim args As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), i As Integer = 0
        For Each a As String In Split(argText, ","c)
            a = a.Trim()
            If a = "" Then Continue For
            Dim target As String = If(i < names.Length, names(i), "")
            Dim nm As Match = Regex.Match(a, "^@(\w+)\s*=\s*(.+)$", RegexOptions.Singleline)
            If nm.Success Then target = nm.Groups(1).Value : a = nm.Groups(2).Value.Trim()
            Dim v As Object = Nothing
            If a.StartsWith("@") Then
                If Not prms.TryGetValue(a.Substring(1), v) Then Throw New SqlError(137, "Must declare the scalar variable """ & a & """.")
            ElseIf a.ToUpperInvariant() = "NULL" Then
                v = DBNull.Value
            ElseIf a.EndsWith("'") AndAlso (a.StartsWith("'") OrElse a.StartsWith("N'")) Then
                v = a.Substring(a.IndexOf("'"c) + 1, a.Length - a.IndexOf("'"c) - 2).Replace("''", "'")
            Else
                v = Double.Parse(a, CultureInfo.InvariantCulture)
            End If
            args(target) = v : i += 1
        Next
        For Each n As String In names
            If Not args.ContainsKey(n) Then Throw New SqlError(201, "Procedure or function '" & name & "' expects parameter '@" & n & "', which was not supplied.")
        Next
        Return Sqlite(CStr(p.Rows(0)(1)), args)
    End Function

    ' Runs one statement on SQLite and collects its result set with SQL Server column kinds.
    Function Sqlite(st As String, prms As Dictionary(Of String, Object)) As Result
        Dim r As New Result()
        Using c As New SqliteCommand(st, Con)
            For Each pm As Match In Regex.Matches(st, "@(\w+)")
                Dim v As Object = Nothing
                If prms.TryGetValue(pm.Groups(1).Value, v) AndAlso Not c.Parameters.Contains("@" & pm.Groups(1).Value) Then c.Parameters.AddWithValue("@" & pm.Groups(1).Value, ToSqlite(v))
            Next
            Using rd As SqliteDataReader = c.ExecuteReader()
                Dim word As String = Regex.Match(st, "^\s*(\w+)").Groups(1).Value.ToUpperInvariant()
                r.Cmd = If(word = "INSERT", &HC3, If(word = "UPDATE", &HC5, If(word = "DELETE", &HC4, 0)))
                If rd.FieldCount > 0 Then
                    Dim n As Integer = rd.FieldCount
                    ReDim r.Cols(n - 1) : ReDim r.Kinds(n - 1)
                    For i As Integer = 0 To n - 1 : r.Cols(i) = rd.GetName(i) : Next
                    While rd.Read()
                        Dim row(n - 1) As Object
                        For i As Integer = 0 To n - 1
                            Try
                                row(i) = rd.GetValue(i)
                            Catch
                                row(i) = DBNull.Value
                            End Try
                        Next
                        r.Rows.Add(row)
                    End While
                    For i As Integer = 0 To n - 1 : SetKind(r, i, rd.GetDataTypeName(i)) : Next
                    r.Cmd = &HC1 : r.Count = r.Rows.Count
                Else
                    r.Count = Math.Max(0, rd.RecordsAffected)
                End If
            End Using
        End Using
        Return r
    End Function

    Shared Function ToSqlite(v As Object) As Object
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return CDbl(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Guid Then Return v.ToString()
        Return v
    End Function

    ' Column kind from the declared type, else from the values; values that do not fit fall back to nvarchar.
    Shared Sub SetKind(r As Result, i As Integer, decl As String)
        Dim d As String = If(decl, "").ToUpperInvariant(), k As Integer = 0
        If d <> "" Then
            If d.Contains("INT") OrElse d.StartsWith("BIT") Then
                k = KInt
            ElseIf Regex.IsMatch(d, "DEC|NUM|MONEY|FLOAT|REAL|DOUB") Then
                k = KFloat
            ElseIf d.Contains("DATE") OrElse d.Contains("TIME") Then
                k = KDate
            ElseIf Regex.IsMatch(d, "IMAGE|BINARY|BLOB") Then
                k = KBin
            ElseIf Not {"TEXT", "NULL"}.Contains(d) Then
                k = KStr
            End If
        End If
        If k = 0 Then
            For Each row As Object() In r.Rows
                Dim v As Object = row(i), vk As Integer = 0
                If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse TypeOf v Is Boolean Then
                    vk = KInt
                ElseIf TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single Then
                    vk = KFloat
                ElseIf TypeOf v Is DateTime OrElse (TypeOf v Is String AndAlso DateRe.IsMatch(CStr(v))) Then
                    vk = KDate
                ElseIf TypeOf v Is Byte() Then
                    vk = KBin
                ElseIf TypeOf v Is String Then
                    vk = KStr
                End If
                If vk = 0 OrElse vk = k Then Continue For
                k = If(k = 0, vk, If((k = KInt OrElse k = KFloat) AndAlso (vk = KInt OrElse vk = KFloat), KFloat, KStr))
            Next
            If k = 0 Then k = KStr
        End If
        Dim conv(r.Rows.Count - 1) As Object
        For j As Integer = 0 To r.Rows.Count - 1
            Dim v As Object = r.Rows(j)(i)
            If v Is Nothing OrElse TypeOf v Is DBNull Then conv(j) = DBNull.Value : Continue For
            Try
                Select Case k
                    Case KInt
                        If TypeOf v Is Double AndAlso CDbl(v) <> Math.Floor(CDbl(v)) Then k = KFloat : conv(j) = CDbl(v) : Exit Select
                        conv(j) = If(TypeOf v Is Boolean, If(CBool(v), 1L, 0L), Convert.ToInt64(v, CultureInfo.InvariantCulture))
                    Case KFloat : conv(j) = Convert.ToDouble(v, CultureInfo.InvariantCulture)
                    Case KDate : conv(j) = If(TypeOf v Is DateTime, v, DateTime.Parse(CStr(v), CultureInfo.InvariantCulture))
                    Case KBin : conv(j) = CType(v, Byte())
                    Case Else : conv(j) = Nothing
                End Select
            Catch
                k = KStr
            End Try
            If k = KStr Then Exit For
        Next
        If k = KInt AndAlso conv.Any(Function(x) TypeOf x Is Long AndAlso (CLng(x) > Integer.MaxValue OrElse CLng(x) < Integer.MinValue)) Then k = KBig
        If k = KStr Then
            For j As Integer = 0 To r.Rows.Count - 1
                Dim v As Object = r.Rows(j)(i)
                If v Is Nothing OrElse TypeOf v Is DBNull Then conv(j) = DBNull.Value : Continue For
                If TypeOf v Is DateTime Then
                    conv(j) = CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                ElseIf TypeOf v Is Byte() Then
                    conv(j) = Encoding.UTF8.GetString(CType(v, Byte()))
                ElseIf TypeOf v Is Boolean Then
                    conv(j) = If(CBool(v), "1", "0")
                Else
                    conv(j) = Convert.ToString(v, CultureInfo.InvariantCulture)
                End If
                If CStr(conv(j)).Length > 4000 Then k = KLongStr
            Next
        End If
        If k = KFloat Then
            For j As Integer = 0 To r.Rows.Count - 1
                If conv(j) IsNot Nothing AndAlso Not TypeOf conv(j) Is DBNull Then conv(j) = Convert.ToDouble(If(conv(j), r.Rows(j)(i)), CultureInfo.InvariantCulture)
            Next
        End If
        r.Kinds(i) = k
        For j As Integer = 0 To r.Rows.Count - 1 : r.Rows(j)(i) = conv(j) : Next
    End Sub

    Shared Sub MapError(r As Result)
        Dim msg As String = r.ErrMsg.Split(New Char() {ChrW(10), ChrW(13)}, StringSplitOptions.RemoveEmptyEntries).Last().Trim()
        Dim m As Match = Regex.Match(msg, "no such (table|column): (\S+)")
        If m.Success Then
            r.ErrNum = If(m.Groups(1).Value = "table", 208, 207)
            r.ErrMsg = "Invalid " & If(r.ErrNum = 208, "object", "column") & " name '" & m.Groups(2).Value & "'."
        ElseIf msg.Contains("UNIQUE constraint failed") Then
            r.ErrNum = 2627 : r.ErrMsg = "Violation of PRIMARY KEY constraint. Cannot insert duplicate key (" & msg & ")."
        ElseIf msg.Contains("syntax error") Then
            r.ErrNum = 102 : r.ErrMsg = "Incorrect syntax (" & msg & ")."
        Else
            r.ErrMsg = msg
        End If
    End Sub

    ' Splits at depth-0 occurrences of sep, outside 'strings', [names] and comments.
    Shared Function Split(s As String, sep As Char) As List(Of String)
        Dim parts As New List(Of String), depth As Integer = 0, start As Integer = 0, j As Integer = 0
        While j < s.Length
            j = SkipLiteral(s, j)
            Dim c As Char = s(j)
            If c = "("c Then depth += 1
            If c = ")"c Then depth -= 1
            If c = sep AndAlso depth = 0 Then parts.Add(s.Substring(start, j - start)) : start = j + 1
            j += 1
        End While
        parts.Add(s.Substring(start))
        Return parts
    End Function

    ' Index of the last character of the literal/comment starting at j (or j itself).
    Shared Function SkipLiteral(s As String, j As Integer) As Integer
        Dim c As Char = s(j)
        If c = "'"c Then
            j += 1
            While j < s.Length - 1 AndAlso Not (s(j) = "'"c AndAlso s(j + 1) <> "'"c)
                j += If(s(j) = "'"c, 2, 1)
            End While
            Return Math.Min(j, s.Length - 1)
        End If
        If c = "["c Then Dim k As Integer = s.IndexOf("]"c, j) : Return If(k < 0, s.Length - 1, k)
        If c = "-"c AndAlso j + 1 < s.Length AndAlso s(j + 1) = "-"c Then Dim k As Integer = s.IndexOf(ChrW(10), j) : Return If(k < 0, s.Length - 1, k)
        If c = "/"c AndAlso j + 1 < s.Length AndAlso s(j + 1) = "*"c Then Dim k As Integer = s.IndexOf("*/", j + 2) : Return If(k < 0, s.Length - 1, k + 1)
        Return j
    End Function

    ' End of the expression scope starting at j: the ')' closing it, a depth-0 ';' (or ',' when stopAtComma), or the end.
    Shared Function ScopeEnd(s As String, j As Integer, stopAtComma As Boolean) As Integer
        Dim depth As Integer = 0
        While j < s.Length
            j = SkipLiteral(s, j)
            Dim c As Char = s(j)
            If c = "("c Then depth += 1
            If c = ")"c Then
                If depth = 0 Then Return j
                depth -= 1
            End If
            If depth = 0 AndAlso (c = ";"c OrElse (stopAtComma AndAlso c = ","c)) Then Return j
            j += 1
        End While
        Return s.Length
    End Function

    ' The one place where T-SQL is turned into SQLite: only what SQLite lacks for otherwise plain statements.
    Shared Function Rewrite(s As String) As String
        s = Regex.Replace(s, "(?i)\bWITH\s*\(\s*NOLOCK\s*\)|\(\s*NOLOCK\s*\)", "")
        s = Regex.Replace(s, "(?i)(\[?\w+\]?\.)?(\[dbo\]|\bdbo)\.|\[?\b\w+\]?\.\.(?=[\[\w])", "")
        s = Regex.Replace(s, "(?im)^\s*USE\s+\[?\w+\]?\s*;?", "")
        s = Regex.Replace(s, "(?i)\bSET\s+(DATEFORMAT|NOCOUNT|LANGUAGE|ANSI_\w+|QUOTED_IDENTIFIER|ARITHABORT|XACT_ABORT|CONCAT_NULL_YIELDS_NULL|LOCK_TIMEOUT)\s+\w+\s*;?|\bSET\s+TRANSACTION\s+ISOLATION\s+LEVEL\s+(READ\s+\w+|REPEATABLE\s+READ|SNAPSHOT|SERIALIZABLE)\s*;?", "")
        s = Regex.Replace(s, "(?i)\bISNULL\s*\(", "IFNULL(")
        s = Regex.Replace(s, "(?i)\b(LEFT|RIGHT)\s*\(", "T_$1(")
        s = Regex.Replace(s, "(?i)\b(DATEADD|DATEDIFF)\s*\(\s*(\w+)\s*,", "$1('$2',")
        Dim cv As New Regex("(?i)\bCONVERT\s*\(\s*(N?VARCHAR|N?CHAR|INT|BIGINT|SMALLINT|TINYINT|BIT|DECIMAL|NUMERIC|MONEY|FLOAT|REAL|DATETIME|DATE)\s*(\(\s*(\d+|MAX)\s*(,\s*\d+\s*)?\))?\s*,")
        Dim m As Match = cv.Match(s)
        While m.Success
            Dim e As Integer = ScopeEnd(s, m.Index + m.Length, True), e2 As Integer = ScopeEnd(s, m.Index + m.Length, False)
            Dim t As String = m.Groups(1).Value.ToUpperInvariant()
            t = If(t.Contains("INT") OrElse t = "BIT", "INTEGER", If(t.Contains("CHAR") OrElse t.StartsWith("DATE"), "TEXT", "REAL"))
            s = s.Substring(0, m.Index) & "CAST(" & s.Substring(m.Index + m.Length, e - m.Index - m.Length) & " AS " & t & s.Substring(e2)
            m = cv.Match(s)
        End While
        ' "+" beside a string literal joins text in T-SQL; SQLite joins with "||". Literals are skipped whole.
        Dim src As String = s
        s = Regex.Replace(src, "'(?:[^']|'')*'|\+", Function(x As Match)
                                                          If x.Value <> "+" Then Return x.Value
                                                          Dim antes As String = src.Substring(0, x.Index).TrimEnd(), despues As String = src.Substring(x.Index + 1).TrimStart()
                                                          Return If(antes.EndsWith("'") OrElse despues.StartsWith("'") OrElse despues.StartsWith("N'"), "||", "+")
                                                      End Function)
        Dim ms As MatchCollection = Regex.Matches(s, "(?i)\bSELECT\s+(DISTINCT\s+)?TOP\s*\(?\s*(\d+)\s*\)?\s+")
        For i As Integer = ms.Count - 1 To 0 Step -1
            Dim e As Integer = ScopeEnd(s, ms(i).Index + ms(i).Length, False)
            s = s.Substring(0, e).TrimEnd() & " LIMIT " & ms(i).Groups(2).Value & " " & s.Substring(e)
            s = s.Substring(0, ms(i).Index) & "SELECT " & ms(i).Groups(1).Value & s.Substring(ms(i).Index + ms(i).Length)
        Next
        Return s
    End Function
End Class
