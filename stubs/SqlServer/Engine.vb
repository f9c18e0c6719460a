' Stand-in for Microsoft SQL Server: keeps the databases in one SQLite file (Mono.Data.Sqlite). Interpreter runs each
' batch; plain queries come here as SQLite text, finished by Rewrite; the catalog (sys.objects, INFORMATION_SCHEMA …)
' is answered from SQLite's own, and the stand-in keeps its modules, databases, dump devices and linked servers.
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
    Public Shared Current As Engine
    Private ReadOnly Con As SqliteConnection
    Private ReadOnly Interp As Interpreter
    Private Shared ReadOnly DateRe As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$")
    ' The stand-in's own tables, and the catalog views of SQL Server built on them and on SQLite's catalog.
    Private Shared ReadOnly Catalog As String() = {
        "CREATE TABLE IF NOT EXISTS sysmodules(name TEXT COLLATE NOCASE PRIMARY KEY, type TEXT, tbl TEXT COLLATE NOCASE, events TEXT, body TEXT)",
        "CREATE TABLE IF NOT EXISTS sysdatabases(name TEXT COLLATE NOCASE PRIMARY KEY, crdate TEXT COLLATE FECHA)",
        "CREATE TABLE IF NOT EXISTS sysdevices(name TEXT COLLATE NOCASE PRIMARY KEY, phyname TEXT)",
        "CREATE TABLE IF NOT EXISTS sysservers(srvname TEXT COLLATE NOCASE PRIMARY KEY, srvproduct TEXT, providername TEXT, datasource TEXT)",
        "INSERT OR IGNORE INTO sysdatabases(name, crdate) VALUES ('master', GETDATE()), ('tempdb', GETDATE()), ('model', GETDATE()), ('msdb', GETDATE())",
        "CREATE TEMP VIEW [sys.objects] AS SELECT name COLLATE NOCASE AS name, rowid AS object_id, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS type, CASE type WHEN 'table' THEN 'USER_TABLE' ELSE 'VIEW' END AS type_desc, 1 AS schema_id, 0 AS parent_object_id FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sys%' AND name NOT LIKE 'sqlite%' " &
        "UNION ALL SELECT name, 1000000 + rowid, type, CASE type WHEN 'P' THEN 'SQL_STORED_PROCEDURE' WHEN 'FN' THEN 'SQL_SCALAR_FUNCTION' ELSE 'SQL_TRIGGER' END, 1, IFNULL((SELECT rowid FROM main.sqlite_master WHERE name = tbl), 0) FROM main.sysmodules " &
        "UNION ALL SELECT name, 2000000 + rowid, 'U', 'USER_TABLE', 1, 0 FROM temp.sqlite_master WHERE type = 'table' AND name LIKE '#%'",
        "CREATE TEMP VIEW sysobjects AS SELECT name, object_id AS id, type AS xtype, type, parent_object_id AS parent_obj FROM [sys.objects]",
        "CREATE TEMP VIEW [sys.tables] AS SELECT * FROM [sys.objects] WHERE type = 'U'",
        "CREATE TEMP VIEW [sys.columns] AS SELECT m.rowid AS object_id, p.name COLLATE NOCASE AS name, p.cid + 1 AS column_id, 1 - p.""notnull"" AS is_nullable, " &
        "CASE upper(rtrim(substr(p.type, 1, instr(p.type || '(', '(') - 1))) WHEN 'INT' THEN 56 WHEN 'INTEGER' THEN 56 WHEN 'SMALLINT' THEN 52 WHEN 'TINYINT' THEN 48 WHEN 'BIGINT' THEN 127 WHEN 'BIT' THEN 104 " &
        "WHEN 'DECIMAL' THEN 106 WHEN 'NUMERIC' THEN 108 WHEN 'FLOAT' THEN 62 WHEN 'MONEY' THEN 60 WHEN 'VARCHAR' THEN 167 WHEN 'CHAR' THEN 175 WHEN 'NVARCHAR' THEN 231 WHEN 'NCHAR' THEN 239 " &
        "WHEN 'DATETIME' THEN 61 WHEN 'DATE' THEN 40 WHEN 'SMALLDATETIME' THEN 58 WHEN 'TEXT' THEN 35 WHEN 'NTEXT' THEN 99 WHEN 'IMAGE' THEN 34 WHEN 'VARBINARY' THEN 165 END AS system_type_id " &
        "FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table', 'view')",
        "CREATE TEMP VIEW syscolumns AS SELECT object_id AS id, name, column_id AS colid, system_type_id AS xtype FROM [sys.columns]",
        "CREATE TEMP VIEW [INFORMATION_SCHEMA.TABLES] AS SELECT 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'U' THEN 'BASE TABLE' ELSE 'VIEW' END AS TABLE_TYPE FROM [sys.objects] WHERE type IN ('U', 'V')",
        "CREATE TEMP VIEW [INFORMATION_SCHEMA.COLUMNS] AS SELECT 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, lower(rtrim(substr(p.type, 1, instr(p.type || '(', '(') - 1))) AS DATA_TYPE, CASE WHEN instr(p.type, '(') > 0 THEN CAST(substr(p.type, instr(p.type, '(') + 1) AS INTEGER) END AS CHARACTER_MAXIMUM_LENGTH, CASE p.""notnull"" WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, p.dflt_value AS COLUMN_DEFAULT " &
        "FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table', 'view') AND m.name NOT LIKE 'sys%' AND m.name NOT LIKE 'sqlite%'",
        "CREATE TEMP VIEW [sys.databases] AS SELECT name, rowid AS database_id, crdate AS create_date, 0 AS snapshot_isolation_state, 0 AS state FROM main.sysdatabases",
        "CREATE TEMP VIEW [sys.servers] AS SELECT rowid AS server_id, srvname AS name, srvproduct AS product, providername AS provider, datasource AS data_source, 1 AS is_linked FROM main.sysservers"}

    Sub New(path As String)
        For Each t As Type In GetType(Engine).Assembly.GetTypes()
            If t.IsSubclassOf(GetType(SqliteFunction)) AndAlso Not t.IsAbstract Then SqliteFunction.RegisterFunction(t)
        Next
        Current = Me
        Interp = New Interpreter(Me)
        Dim fresh As Boolean = Not File.Exists(path)
        Con = New SqliteConnection("Data Source=" & path & ";Version=3")
        Con.Open()
        Sqlite("PRAGMA synchronous = OFF", New Dictionary(Of String, Object)) ' a stand-in's file: no wait for the disk on each statement
        For Each c As String In Catalog : Sqlite(c, New Dictionary(Of String, Object)) : Next
        If Not fresh Then Return
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory, schema As String = Nothing
        While dir IsNot Nothing AndAlso schema Is Nothing
            If File.Exists(IO.Path.Combine(dir, "schema.sql")) Then schema = IO.Path.Combine(dir, "schema.sql")
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        If schema Is Nothing Then Throw New FileNotFoundException("schema.sql not found beside the exe or above it")
        Console.WriteLine("creating " & path & " from " & schema)
        For Each chunk As String In Regex.Split(File.ReadAllText(schema), "(?im)^\s*GO\s*$")
            For Each r As Result In Run(chunk, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
                If r.ErrMsg IsNot Nothing Then Console.WriteLine("schema.sql: " & r.ErrMsg)
            Next
        Next
    End Sub

    ' Runs one batch; a failed statement leaves a Result with ErrNum/ErrMsg in the list and the batch goes on.
    Function Run(batch As String, prms As Dictionary(Of String, Object)) As List(Of Result)
        SyncLock Me
            Return Interp.Run(batch, prms)
        End SyncLock
    End Function

    ' A database that a client logs into or that CREATE DATABASE names (all of them live in the one file).
    Sub Register(db As String)
        SyncLock Me
            Sqlite("INSERT OR IGNORE INTO sysdatabases(name, crdate) VALUES (@n, GETDATE())", New Dictionary(Of String, Object) From {{"n", db}})
        End SyncLock
    End Sub

    Shared Function Failure(ex As Exception) As Result
        Dim r As New Result()
        If TypeOf ex Is SqlError Then r.ErrNum = CType(ex, SqlError).Num Else r.ErrNum = 50000
        r.ErrMsg = ex.Message
        If TypeOf ex Is SqliteException Then MapError(r)
        Return r
    End Function

    ' Runs one statement on SQLite and collects its result set with SQL Server column kinds (a column's type given in
    ' types decides its kind, else the declared type SQLite knows, else its values).
    Function Sqlite(st As String, prms As Dictionary(Of String, Object), Optional types As String() = Nothing) As Result
        Dim r As New Result()
        TFunction.Pending = Nothing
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
                    For i As Integer = 0 To n - 1 : SetKind(r, i, If(types?.ElementAtOrDefault(i), rd.GetDataTypeName(i))) : Next
                    r.Cmd = &HC1 : r.Count = r.Rows.Count
                Else
                    r.Count = Math.Max(0, rd.RecordsAffected)
                End If
            End Using
        End Using
        Dim failed As Exception = TFunction.Pending
        TFunction.Pending = Nothing
        If failed IsNot Nothing Then Throw failed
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

    ' The last step from T-SQL to SQLite, on the text of a plain statement: built-ins that SQLite names otherwise and TOP.
    ' String literals are set aside first, so that text inside them is never rewritten.
    Shared Function Rewrite(sql As String) As String
        Dim lits As New List(Of String)
        Dim s As String = Regex.Replace(sql, "'(?:[^']|'')*'", Function(m As Match)
                                                                     lits.Add(m.Value)
                                                                     Return ChrW(&HE000) & (lits.Count - 1) & ChrW(&HE001)
                                                                 End Function)
        s = Regex.Replace(s, "(?i)\bISNULL\s*\(", "IFNULL(")
        s = Regex.Replace(s, "(?i)\b(LEFT|RIGHT)\s*\(", "T_$1(")
        s = Regex.Replace(s, "(?i)\b(DATEADD|DATEDIFF)\s*\(\s*(\w+)\s*,", "$1('$2',")
        Dim ms As MatchCollection = Regex.Matches(s, "(?i)\bSELECT\s+(DISTINCT\s+)?TOP\s*\(?\s*(\d+)\s*\)?\s+")
        For i As Integer = ms.Count - 1 To 0 Step -1
            Dim e As Integer = ScopeEnd(s, ms(i).Index + ms(i).Length, False)
            s = s.Substring(0, e).TrimEnd() & " LIMIT " & ms(i).Groups(2).Value & " " & s.Substring(e)
            s = s.Substring(0, ms(i).Index) & "SELECT " & ms(i).Groups(1).Value & s.Substring(ms(i).Index + ms(i).Length)
        Next
        Return Regex.Replace(s, ChrW(&HE000) & "(\d+)" & ChrW(&HE001), Function(m As Match) lits(CInt(m.Groups(1).Value)))
    End Function
End Class
