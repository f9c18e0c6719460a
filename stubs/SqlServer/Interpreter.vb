' Stand-in for Microsoft SQL Server: runs each T-SQL batch statement by statement. ScriptDom parses the batch; the
' procedural part (variables, IF/WHILE, transactions, cursors, MERGE, EXEC, procedures, functions, triggers, dynamic
' SQL, databases, linked servers and backups) runs here, and each query is emitted as SQLite text (names, hints,
' "+", comparisons, CAST/CONVERT, IIF and the program's functions mapped), which Engine.Rewrite finishes.
Class Interpreter
    Public Shared Current As Interpreter
    Shared CmdShell As Boolean ' the server-wide xp_cmdshell option that sp_configure sets

    Enum Flow
        Normal
        Break
        [Continue]
        [Return]
    End Enum

    ' A variable: its declared type (Len -1 when none is given, 0 for MAX) and its value.
    Class Var
        Public Type As String = "SQL_VARIANT", Len As Integer = -1, Scale As Integer = -1, Value As Object = DBNull.Value
    End Class

    ' The variables and table names of a batch, procedure, function or trigger body, and where its results go.
    Class Frame
        Public Vars As New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)
        Public Tables As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Results As New List(Of Result), Ret As Object = DBNull.Value
    End Class

    Class Cursor
        Public Query As SelectStatement, Rows As List(Of Object()), Pos As Integer
    End Class

    ' Marks the fragments that are not copied token by token; for each first token, the longest (outermost) first.
    Class Marker
        Inherits TSqlFragmentVisitor
        Public Map As New Dictionary(Of Integer, List(Of TSqlFragment))
        Public Overrides Sub Visit(f As TSqlFragment)
            Dim b = TryCast(f, BooleanComparisonExpression), s = TryCast(f, SelectScalarExpression)
            If Not (TypeOf f Is NamedTableReference OrElse TypeOf f Is VariableTableReference OrElse TypeOf f Is SchemaObjectName OrElse
                    TypeOf f Is IIfCall OrElse TypeOf f Is CastCall OrElse TypeOf f Is ConvertCall OrElse TypeOf f Is GlobalVariableExpression OrElse
                    TypeOf f Is SelectSetVariable OrElse TypeOf f Is FunctionCall OrElse TypeOf f Is ExistsPredicate OrElse
                    (TypeOf f Is BinaryExpression AndAlso CType(f, BinaryExpression).BinaryExpressionType = BinaryExpressionType.Add) OrElse
                    (b IsNot Nothing AndAlso Not TypeOf b.FirstExpression Is ColumnReferenceExpression AndAlso Not TypeOf b.SecondExpression Is ColumnReferenceExpression) OrElse
                    (s IsNot Nothing AndAlso s.ColumnName IsNot Nothing AndAlso s.ColumnName.FirstTokenIndex < s.Expression.FirstTokenIndex) OrElse
                    (TypeOf f Is TopRowFilter AndAlso CType(f, TopRowFilter).Percent)) Then Return
            If Not Map.ContainsKey(f.FirstTokenIndex) Then Map(f.FirstTokenIndex) = New List(Of TSqlFragment)
            Map(f.FirstTokenIndex).Add(f)
        End Sub
    End Class

    Class Declares
        Inherits TSqlFragmentVisitor
        Public Found As New List(Of DeclareVariableElement)
        Public Overrides Sub Visit(f As DeclareVariableElement)
            Found.Add(f)
        End Sub
    End Class

    Private ReadOnly Eng As Engine
    Private ReadOnly Parsed As New Dictionary(Of String, TSqlScript)
    Private ReadOnly Specials As New Runtime.CompilerServices.ConditionalWeakTable(Of IList(Of TSqlParserToken), Dictionary(Of Integer, List(Of TSqlFragment)))
    Private ReadOnly Cursors As New Dictionary(Of String, Cursor)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Active As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly ColTypes As New Dictionary(Of String, Dictionary(Of String, Var))(StringComparer.OrdinalIgnoreCase)
    Private Modules As List(Of Object()), TranCount As Integer, LastError As Integer, FetchStatus As Integer = -1, RowCount As Long, Seq As Integer, ScopeIdentity As Object

    Sub New(e As Engine)
        Eng = e : Current = Me
    End Sub

    ' Runs one batch with the client's parameters; every statement runs, a failed one leaves its error in the list.
    Function Run(batch As String, prms As Dictionary(Of String, Object)) As List(Of Result)
        Dim fr As New Frame
        For Each kv In prms
            Dim v As Object = If(kv.Value, DBNull.Value)
            fr.Vars("@" & kv.Key) = New Var With {.Value = If(TypeOf v Is DateTime, Txt(CDate(v)), v)}
        Next
        Try
            RunScript(batch, fr)
        Catch ex As Exception
            fr.Results.Add(Engine.Failure(ex))
        End Try
        ' A transaction that the batch leaves open is rolled back: the connection to SQLite is shared by every session.
        If TranCount > 0 Then Q("ROLLBACK", fr) : TranCount = 0 : Modules = Nothing
        Return fr.Results
    End Function

    Function Parse(text As String) As TSqlScript
        Dim s As TSqlScript = Nothing
        If Parsed.TryGetValue(text, s) Then Return s
        Dim errs As IList(Of ParseError) = Nothing
        s = CType(New TSql160Parser(True).Parse(New StringReader(text), errs), TSqlScript)
        If errs.Count > 0 Then Throw New SqlError(102, "Incorrect syntax near line " & errs(0).Line & ": " & errs(0).Message)
        Dim m As New Marker
        s.Accept(m)
        For Each k In m.Map.Keys.ToList() : m.Map(k) = m.Map(k).OrderByDescending(Function(f) f.LastTokenIndex).ToList() : Next
        Specials.Add(s.ScriptTokenStream, m.Map)
        If Parsed.Count > 2000 Then Parsed.Clear()
        Parsed(text) = s
        Return s
    End Function

    Sub RunScript(text As String, fr As Frame)
        For Each b As TSqlBatch In Parse(text).Batches
            RunBody(b.Statements, b, fr)
        Next
    End Sub

    ' Declares every variable of the body first (T-SQL declares them for the whole batch), then runs it.
    Function RunBody(list As IList(Of TSqlStatement), scope As TSqlFragment, fr As Frame) As Flow
        Dim d As New Declares
        scope.Accept(d)
        For Each e In d.Found
            If Not fr.Vars.ContainsKey(e.VariableName.Value) Then fr.Vars(e.VariableName.Value) = TypeInfo(e.DataType)
        Next
        Try
            For Each st In list
                If Exec(st, fr) = Flow.Return Then Return Flow.Return
            Next
        Finally
            For Each t In fr.Tables.Where(Function(x) x.Key.StartsWith("@")).ToList()
                Q("DROP TABLE IF EXISTS " & t.Value, fr) : fr.Tables.Remove(t.Key)
            Next
        End Try
        Return Flow.Normal
    End Function

    Function Exec(st As TSqlStatement, fr As Frame) As Flow
        Try
            Dim f As Flow = Statement(st, fr)
            If Not (TypeOf st Is BeginEndBlockStatement OrElse TypeOf st Is IfStatement OrElse TypeOf st Is WhileStatement) Then LastError = 0
            Return f
        Catch ex As Exception
            Dim r As Result = Engine.Failure(ex)
            LastError = r.ErrNum
            fr.Results.Add(r)
            Return Flow.Normal
        End Try
    End Function

    Function Statement(st As TSqlStatement, fr As Frame) As Flow
        Select Case True
            Case TypeOf st Is BeginEndBlockStatement
                For Each s In CType(st, BeginEndBlockStatement).StatementList.Statements
                    Dim f As Flow = Exec(s, fr)
                    If f <> Flow.Normal Then Return f
                Next
            Case TypeOf st Is IfStatement
                Dim s = CType(st, IfStatement), c As Boolean = Cond(s.Predicate, fr)
                LastError = 0
                If c Then Return Exec(s.ThenStatement, fr)
                If s.ElseStatement IsNot Nothing Then Return Exec(s.ElseStatement, fr)
            Case TypeOf st Is WhileStatement
                Dim s = CType(st, WhileStatement)
                While Cond(s.Predicate, fr)
                    Dim f As Flow = Exec(s.Statement, fr)
                    If f = Flow.Break Then Exit While
                    If f = Flow.Return Then Return f
                End While
            Case TypeOf st Is BreakStatement : Return Flow.Break
            Case TypeOf st Is ContinueStatement : Return Flow.Continue
            Case TypeOf st Is ReturnStatement
                Dim e As ScalarExpression = CType(st, ReturnStatement).Expression
                If e IsNot Nothing Then fr.Ret = Eval(e, fr)
                Return Flow.Return
            Case TypeOf st Is DeclareVariableStatement
                For Each e In CType(st, DeclareVariableStatement).Declarations
                    If e.Value IsNot Nothing Then Assign(e.VariableName.Value, Eval(e.Value, fr), fr)
                Next
            Case TypeOf st Is DeclareTableVariableStatement
                Dim b = CType(st, DeclareTableVariableStatement).Body
                Seq += 1 : fr.Tables(b.VariableName.Value) = "[" & b.VariableName.Value & "#" & Seq & "]"
                CreateTable(fr.Tables(b.VariableName.Value), b.Definition, True, fr)
            Case TypeOf st Is SetVariableStatement
                Dim s = CType(st, SetVariableStatement)
                If s.AssignmentKind <> AssignmentKind.Equals OrElse s.Expression Is Nothing Then Throw Unsupported(st)
                Assign(s.Variable.Name, Eval(s.Expression, fr), fr)
            Case TypeOf st Is SelectStatement : SelectSt(CType(st, SelectStatement), fr)
            Case TypeOf st Is InsertStatement : InsertSt(CType(st, InsertStatement).InsertSpecification, fr)
            Case TypeOf st Is UpdateStatement : UpdateSt(CType(st, UpdateStatement).UpdateSpecification, fr)
            Case TypeOf st Is DeleteStatement : DeleteSt(CType(st, DeleteStatement).DeleteSpecification, fr)
            Case TypeOf st Is MergeStatement : MergeSt(CType(st, MergeStatement).MergeSpecification, fr)
            Case TypeOf st Is BeginTransactionStatement
                If TranCount = 0 Then Q("BEGIN", fr)
                TranCount += 1
            Case TypeOf st Is CommitTransactionStatement
                If TranCount = 0 Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                TranCount -= 1
                If TranCount = 0 Then Q("COMMIT", fr)
            Case TypeOf st Is RollbackTransactionStatement
                If TranCount = 0 Then Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                TranCount = 0 : Q("ROLLBACK", fr) : Modules = Nothing : ColTypes.Clear()
            Case TypeOf st Is DeclareCursorStatement
                Dim s = CType(st, DeclareCursorStatement)
                Cursors(s.Name.Value) = New Cursor With {.Query = s.CursorDefinition.Select}
            Case TypeOf st Is OpenCursorStatement
                Dim c As Cursor = CursorOf(CType(st, OpenCursorStatement).Cursor)
                c.Rows = Q(Emit(c.Query, fr), fr).Rows : c.Pos = 0
            Case TypeOf st Is FetchCursorStatement
                Dim s = CType(st, FetchCursorStatement), c As Cursor = CursorOf(s.Cursor)
                If c.Rows Is Nothing Then Throw New SqlError(16917, "Cursor is not open.")
                FetchStatus = If(c.Pos < c.Rows.Count, 0, -1)
                If FetchStatus = 0 Then
                    For i As Integer = 0 To s.IntoVariables.Count - 1 : Assign(s.IntoVariables(i).Name, c.Rows(c.Pos)(i), fr) : Next
                    c.Pos += 1
                End If
            Case TypeOf st Is CloseCursorStatement : CursorOf(CType(st, CloseCursorStatement).Cursor).Rows = Nothing
            Case TypeOf st Is DeallocateCursorStatement : Cursors.Remove(CType(st, DeallocateCursorStatement).Cursor.Name.Value)
            Case TypeOf st Is ExecuteStatement : ExecSt(CType(st, ExecuteStatement).ExecuteSpecification, fr, fr.Results)
            Case TypeOf st Is CreateTableStatement
                Dim s = CType(st, CreateTableStatement)
                CreateTable(ObjName(s.SchemaObjectName, fr), s.Definition, s.SchemaObjectName.BaseIdentifier.Value.StartsWith("#"), fr)
            Case TypeOf st Is AlterTableAddTableElementStatement
                Dim s = CType(st, AlterTableAddTableElementStatement), t As String = ObjName(s.SchemaObjectName, fr)
                For Each c In s.Definition.ColumnDefinitions
                    Try
                        Q("ALTER TABLE " & t & " ADD COLUMN " & ColumnSql(c, True, fr), fr)
                    Catch ex As SqliteException When ex.Message.Contains("non-constant default")
                        ' SQLite keeps only a constant default on an added column: the default's value now is kept.
                        Q("ALTER TABLE " & t & " ADD COLUMN " & ColumnSql(c, True, fr, Literal(Eval(c.DefaultConstraint.Expression, fr))), fr)
                    End Try
                Next
                ColTypes.Clear()
            Case TypeOf st Is AlterTableAlterColumnStatement
                ' SQLite keeps any length in a column, so a new length or nullability changes nothing; the column must exist.
                Dim s = CType(st, AlterTableAlterColumnStatement)
                If Columns(s.SchemaObjectName.BaseIdentifier.Value).All(Function(c) Not CStr(c(0)).Equals(s.ColumnIdentifier.Value, StringComparison.OrdinalIgnoreCase)) Then
                    Throw New SqlError(4924, "ALTER TABLE ALTER COLUMN failed because column '" & s.ColumnIdentifier.Value & "' does not exist in table '" & s.SchemaObjectName.BaseIdentifier.Value & "'.")
                End If
            Case TypeOf st Is DropTableStatement OrElse TypeOf st Is DropViewStatement
                Dim s = CType(st, DropObjectsStatement)
                For Each o In s.Objects
                    Q("DROP " & If(TypeOf st Is DropViewStatement, "VIEW ", "TABLE ") & If(s.IsIfExists, "IF EXISTS ", "") & ObjName(o, fr), fr)
                    Q("DELETE FROM sysmodules WHERE type = 'TR' AND tbl = " & Literal(o.BaseIdentifier.Value), fr) : Modules = Nothing
                Next
                ColTypes.Clear()
            Case TypeOf st Is TruncateTableStatement
                Dim t As String = ObjName(CType(st, TruncateTableStatement).TableName, fr)
                Q("DELETE FROM " & t, fr) : Q("DELETE FROM sqlite_sequence WHERE name = " & Literal(t.Trim("["c, "]"c)), fr)
            Case TypeOf st Is ViewStatementBody
                Dim s = CType(st, ViewStatementBody), n As String = ObjName(s.SchemaObjectName, fr)
                If TypeOf st Is AlterViewStatement OrElse TypeOf st Is CreateOrAlterViewStatement Then Q("DROP VIEW IF EXISTS " & n, fr) Else Absent(s.SchemaObjectName)
                ColTypes.Clear()
                Q("CREATE VIEW " & n & If(s.Columns.Count > 0, " (" & String.Join(", ", s.Columns.Select(Function(c) Quote(c.Value))) & ")", "") & " AS " & Emit(s.SelectStatement, fr), fr)
            Case TypeOf st Is ProcedureStatementBody
                Dim s = CType(st, ProcedureStatementBody)
                StoreModule(st, s.ProcedureReference.Name, "P", Nothing, Nothing, Not TypeOf st Is CreateProcedureStatement, fr)
            Case TypeOf st Is FunctionStatementBody
                StoreModule(st, CType(st, FunctionStatementBody).Name, "FN", Nothing, Nothing, Not TypeOf st Is CreateFunctionStatement, fr)
            Case TypeOf st Is TriggerStatementBody
                Dim s = CType(st, TriggerStatementBody)
                If s.TriggerType = TriggerType.InsteadOf Then Throw Unsupported(st)
                StoreModule(st, s.Name, "TR", s.TriggerObject.Name.BaseIdentifier.Value, String.Join(",", s.TriggerActions.Select(Function(a) a.TriggerActionType.ToString().ToUpperInvariant())), Not TypeOf st Is CreateTriggerStatement, fr)
            Case TypeOf st Is DropProcedureStatement OrElse TypeOf st Is DropFunctionStatement OrElse TypeOf st Is DropTriggerStatement
                Dim s = CType(st, DropObjectsStatement)
                For Each o In s.Objects
                    Dim r As Result = Q("DELETE FROM sysmodules WHERE name = " & Literal(o.BaseIdentifier.Value), fr)
                    Modules = Nothing
                    If r.Count = 0 AndAlso Not s.IsIfExists Then Throw New SqlError(3701, "Cannot drop the object '" & o.BaseIdentifier.Value & "', because it does not exist or you do not have permission.")
                Next
            Case TypeOf st Is CreateDatabaseStatement
                Dim n As String = CType(st, CreateDatabaseStatement).DatabaseName.Value
                If Q("SELECT 1 FROM sysdatabases WHERE name = " & Literal(n), fr).Rows.Count > 0 Then Throw New SqlError(1801, "Database '" & n & "' already exists. Choose a different database name.")
                Eng.Register(n)
            Case TypeOf st Is UseStatement
                Dim n As String = CType(st, UseStatement).DatabaseName.Value
                If Q("SELECT 1 FROM sysdatabases WHERE name = " & Literal(n), fr).Rows.Count = 0 Then Throw New SqlError(911, "Database '" & n & "' does not exist. Make sure that the name is entered correctly.")
            Case TypeOf st Is BackupDatabaseStatement : Backup(CType(st, BackupDatabaseStatement), fr)
            Case TypeOf st Is PrintStatement : Program.Log("    PRINT " & Convert.ToString(Eval(CType(st, PrintStatement).Expression, fr)))
            Case TypeOf st Is RaiseErrorStatement : Throw New SqlError(50000, Convert.ToString(Eval(CType(st, RaiseErrorStatement).FirstParameter, fr)))
            Case TypeOf st Is SetOnOffStatement, TypeOf st Is SetCommandStatement, TypeOf st Is SetTransactionIsolationLevelStatement, TypeOf st Is ReconfigureStatement, TypeOf st Is SaveTransactionStatement
                ' Session options, SET IDENTITY_INSERT, RECONFIGURE: nothing to do on SQLite.
            Case Else : Throw Unsupported(st)
        End Select
        Return Flow.Normal
    End Function

    Function Unsupported(st As TSqlFragment) As SqlError
        Dim text As String = Original(st)
        Return New SqlError(50000, "The SQL Server stand-in does not run this statement (" & st.GetType().Name & "): " & If(text.Length > 120, text.Substring(0, 120) & "...", text))
    End Function

    Function Original(f As TSqlFragment) As String
        Return String.Concat(Enumerable.Range(f.FirstTokenIndex, f.LastTokenIndex - f.FirstTokenIndex + 1).Select(Function(i) f.ScriptTokenStream(i).Text))
    End Function

    Function CursorOf(c As CursorId) As Cursor
        Dim r As Cursor = Nothing
        If Not Cursors.TryGetValue(c.Name.Value, r) Then Throw New SqlError(16916, "A cursor with the name '" & c.Name.Value & "' does not exist.")
        Return r
    End Function

    ' ---------------------------------------------------------------- values and variables

    Shared Function TypeInfo(t As DataTypeReference) As Var
        Dim v As New Var
        If t Is Nothing Then Return v
        v.Type = t.Name.BaseIdentifier.Value.ToUpperInvariant()
        Dim p = TryCast(t, ParameterizedDataTypeReference)
        If p IsNot Nothing AndAlso p.Parameters.Count > 0 Then v.Len = If(p.Parameters(0).LiteralType = LiteralType.Max, 0, CInt(p.Parameters(0).Value))
        If p IsNot Nothing AndAlso p.Parameters.Count > 1 Then v.Scale = CInt(p.Parameters(1).Value)
        If v.Type = "SYSNAME" Then v.Type = "NVARCHAR" : v.Len = 128
        If v.Len = -1 AndAlso v.Type.EndsWith("CHAR") Then v.Len = 1
        Return v
    End Function

    ' A variable's type from the text of a declaration, e.g. "VARCHAR(20)" in an sp_executesql parameter list.
    Shared Function TypeInfo(text As String) As Var
        Dim m As Match = Regex.Match(text.Trim(), "^(\w+)\s*(?:\(\s*(\d+|MAX)\s*(?:,\s*(\d+)\s*)?\))?", RegexOptions.IgnoreCase)
        Dim v As New Var With {.Type = m.Groups(1).Value.ToUpperInvariant()}
        If m.Groups(2).Success Then v.Len = If(m.Groups(2).Value.ToUpperInvariant() = "MAX", 0, CInt(m.Groups(2).Value))
        If m.Groups(3).Success Then v.Scale = CInt(m.Groups(3).Value)
        If v.Type = "SYSNAME" Then v.Type = "NVARCHAR" : v.Len = 128
        If v.Len = -1 AndAlso v.Type.EndsWith("CHAR") Then v.Len = 1
        Return v
    End Function

    Shared Function Coerce(value As Object, v As Var) As Object
        Return CastTo(If(value, DBNull.Value), v.Type, v.Len, v.Scale, -1)
    End Function

    Sub Assign(name As String, value As Object, fr As Frame)
        Dim v As Var = Nothing
        If Not fr.Vars.TryGetValue(name, v) Then Throw New SqlError(137, "Must declare the scalar variable """ & name & """.")
        v.Value = Coerce(value, v)
    End Sub

    Function Eval(e As ScalarExpression, fr As Frame) As Object
        If TypeOf e Is VariableReference Then
            Dim v As Var = Nothing
            If fr.Vars.TryGetValue(CType(e, VariableReference).Name, v) Then Return v.Value
        End If
        If TypeOf e Is StringLiteral Then Return CType(e, StringLiteral).Value
        If TypeOf e Is IntegerLiteral Then Return CLng(CType(e, IntegerLiteral).Value)
        If TypeOf e Is NullLiteral Then Return DBNull.Value
        Return Q("SELECT " & Emit(e, fr), fr).Rows(0)(0)
    End Function

    Function Cond(p As BooleanExpression, fr As Frame) As Boolean
        Return CLng(Q("SELECT CASE WHEN " & Emit(p, fr) & " THEN 1 ELSE 0 END", fr).Rows(0)(0)) = 1
    End Function

    Shared Function Literal(v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return "NULL"
        If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
        If TypeOf v Is DateTime Then Return "'" & Txt(CDate(v)) & "'"
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    Shared Function Quote(name As String) As String
        Return "[" & name & "]"
    End Function

    ' Runs SQLite text with the frame's variables bound as parameters.
    Function Q(sql As String, fr As Frame, Optional types As String() = Nothing) As Result
        Return Eng.Sqlite(Engine.Rewrite(sql), fr.Vars.ToDictionary(Function(k) k.Key.TrimStart("@"c), Function(k) k.Value.Value, StringComparer.OrdinalIgnoreCase), types)
    End Function

    ' ---------------------------------------------------------------- T-SQL text to SQLite text

    ' The SQLite text of a fragment: its tokens, with the marked fragments inside it emitted by Special, and the tokens
    ' from cutFrom to cutTo replaced by cutWith.
    Function Emit(f As TSqlFragment, fr As Frame, Optional self As TSqlFragment = Nothing, Optional cutFrom As Integer = -1, Optional cutTo As Integer = -1, Optional cutWith As String = "") As String
        Dim ts As IList(Of TSqlParserToken) = f.ScriptTokenStream, sp As Dictionary(Of Integer, List(Of TSqlFragment)) = Nothing
        Specials.TryGetValue(ts, sp)
        Dim sb As New StringBuilder(), i As Integer = f.FirstTokenIndex
        While i <= f.LastTokenIndex
            If i = cutFrom Then sb.Append(" " & cutWith & " ") : i = cutTo + 1 : Continue While
            Dim l As List(Of TSqlFragment) = Nothing, s As TSqlFragment = Nothing
            If sp IsNot Nothing AndAlso sp.TryGetValue(i, l) Then s = l.FirstOrDefault(Function(x) x IsNot self AndAlso x.LastTokenIndex <= f.LastTokenIndex)
            If s IsNot Nothing Then
                sb.Append(" "c).Append(Special(s, fr)).Append(" "c)
                i = s.LastTokenIndex + 1
                Continue While
            End If
            Dim t As TSqlParserToken = ts(i)
            Select Case t.TokenType
                Case TSqlTokenType.WhiteSpace, TSqlTokenType.SingleLineComment, TSqlTokenType.MultilineComment : sb.Append(" "c)
                Case TSqlTokenType.UnicodeStringLiteral : sb.Append(t.Text.Substring(1))
                Case TSqlTokenType.Exists ' written by the EXISTS predicate, whose range leaves the keyword out
                Case TSqlTokenType.Variable : sb.Append(VarRef(t.Text, fr))
                Case TSqlTokenType.Collate
                    i += 1 ' COLLATE and its collation name are dropped
                    While ts(i).TokenType = TSqlTokenType.WhiteSpace : i += 1 : End While
                Case Else : sb.Append(If(t.Text.StartsWith("#"), Quote(t.Text), t.Text))
            End Select
            i += 1
        End While
        Return sb.ToString()
    End Function

    Function VarRef(name As String, fr As Frame) As String
        If fr.Tables.ContainsKey(name) Then Return fr.Tables(name)
        If Not fr.Vars.ContainsKey(name) Then Throw New SqlError(137, "Must declare the scalar variable """ & name & """.")
        Return name.ToLowerInvariant()
    End Function

    Function Special(f As TSqlFragment, fr As Frame) As String
        Select Case True
            Case TypeOf f Is NamedTableReference
                Dim t = CType(f, NamedTableReference)
                Return ObjName(t.SchemaObject, fr) & If(t.Alias IsNot Nothing, " AS " & Quote(t.Alias.Value), "")
            Case TypeOf f Is VariableTableReference
                Dim t = CType(f, VariableTableReference)
                Return VarRef(t.Variable.Name, fr) & If(t.Alias IsNot Nothing, " AS " & Quote(t.Alias.Value), "")
            Case TypeOf f Is SchemaObjectName : Return ObjName(CType(f, SchemaObjectName), fr)
            Case TypeOf f Is BinaryExpression
                Dim b = CType(f, BinaryExpression)
                Return "T_ADD(" & Emit(b.FirstExpression, fr) & ", " & Emit(b.SecondExpression, fr) & ")"
            Case TypeOf f Is BooleanComparisonExpression
                Dim b = CType(f, BooleanComparisonExpression), op As String = "="
                Select Case b.ComparisonType
                    Case BooleanComparisonType.GreaterThan : op = ">"
                    Case BooleanComparisonType.LessThan : op = "<"
                    Case BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.NotLessThan : op = ">="
                    Case BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotGreaterThan : op = "<="
                    Case BooleanComparisonType.NotEqualToBrackets, BooleanComparisonType.NotEqualToExclamation : op = "<>"
                End Select
                Return "T_CMP(" & Emit(b.FirstExpression, fr) & ", " & Emit(b.SecondExpression, fr) & ") " & op & " 0"
            Case TypeOf f Is IIfCall
                Dim c = CType(f, IIfCall)
                Return "CASE WHEN " & Emit(c.Predicate, fr) & " THEN " & Emit(c.ThenExpression, fr) & " ELSE " & Emit(c.ElseExpression, fr) & " END"
            Case TypeOf f Is CastCall
                Dim c = CType(f, CastCall)
                Return CastSql(Emit(c.Parameter, fr), c.DataType, c.Parameter, "NULL", fr)
            Case TypeOf f Is ConvertCall
                Dim c = CType(f, ConvertCall)
                Return CastSql(Emit(c.Parameter, fr), c.DataType, c.Parameter, If(c.Style Is Nothing, "NULL", Emit(c.Style, fr)), fr)
            Case TypeOf f Is GlobalVariableExpression
                Select Case CType(f, GlobalVariableExpression).Name.ToUpperInvariant()
                    Case "@@ERROR" : Return CStr(LastError)
                    Case "@@FETCH_STATUS" : Return CStr(FetchStatus)
                    Case "@@ROWCOUNT" : Return CStr(RowCount)
                    Case "@@TRANCOUNT" : Return CStr(TranCount)
                    Case "@@IDENTITY" : Return "last_insert_rowid()"
                    Case "@@SERVERNAME" : Return Literal(Environment.MachineName)
                End Select
                Throw New SqlError(50000, "The SQL Server stand-in has no " & CType(f, GlobalVariableExpression).Name & ".")
            Case TypeOf f Is SelectSetVariable : Return Emit(CType(f, SelectSetVariable).Expression, fr)
            Case TypeOf f Is SelectScalarExpression
                Dim s = CType(f, SelectScalarExpression)
                Return Emit(s.Expression, fr) & " AS " & Quote(s.ColumnName.Value)
            Case TypeOf f Is TopRowFilter : Return ""
            Case TypeOf f Is ExistsPredicate : Return "EXISTS " & Emit(f, fr, f)
            Case TypeOf f Is FunctionCall
                Dim c = CType(f, FunctionCall)
                If IsFunction(c.FunctionName.Value) Then Return "T_UDF(" & Literal(c.FunctionName.Value) & String.Concat(c.Parameters.Select(Function(p) ", " & Emit(p, fr))) & ")"
                If c.FunctionName.Value.Equals("SCOPE_IDENTITY", StringComparison.OrdinalIgnoreCase) Then Return If(ScopeIdentity Is Nothing, "NULL", CStr(ScopeIdentity))
                If c.CallTarget IsNot Nothing Then Throw New SqlError(4121, "Cannot find the user-defined function " & Original(c.CallTarget) & c.FunctionName.Value & " (the SQL Server stand-in has no XML methods).")
        End Select
        Return Emit(f, fr, f)
    End Function

    Function CastSql(value As String, t As DataTypeReference, inner As ScalarExpression, style As String, fr As Frame) As String
        Dim v As Var = TypeInfo(t), scale As Integer = v.Scale
        If v.Type.EndsWith("CHAR") AndAlso v.Len = 1 AndAlso Not CType(t, ParameterizedDataTypeReference).Parameters.Any() Then v.Len = 30
        ' A number made text keeps the decimals of the DECIMAL (cast or variable) that it was.
        Dim ic As Var = Nothing, dt = If(TryCast(inner, CastCall)?.DataType, TryCast(inner, ConvertCall)?.DataType)
        If dt IsNot Nothing Then ic = TypeInfo(dt) Else If TypeOf inner Is VariableReference Then fr.Vars.TryGetValue(CType(inner, VariableReference).Name, ic)
        If v.Type.EndsWith("CHAR") Then scale = If(ic IsNot Nothing AndAlso ic.Type = "DECIMAL", ic.Scale, -1)
        ' A date made by CAST/CONVERT compares as a date column does (a view's FechaR BETWEEN 'yyyyMMdd' texts).
        Return "T_CAST(" & value & ", '" & v.Type & "', " & v.Len & ", " & scale & ", " & style & ")" & If(v.Type.StartsWith("DATE") OrElse v.Type = "SMALLDATETIME", " COLLATE FECHA", "")
    End Function

    ' The SQLite name of a table or view: server, database and schema dropped; sys and INFORMATION_SCHEMA views,
    ' #temp tables and a trigger's inserted/deleted tables mapped.
    Function ObjName(n As SchemaObjectName, fr As Frame) As String
        Dim b As String = n.BaseIdentifier.Value, s As String = If(n.SchemaIdentifier?.Value, "")
        If s.Equals("sys", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) Then Return Quote(s & "." & b)
        If s = "" AndAlso fr.Tables.ContainsKey(b) Then Return fr.Tables(b)
        Return Quote(b)
    End Function

    ' Name, type, table and events of the procedures, functions and triggers, kept until one of them changes.
    Function ModuleList() As List(Of Object())
        If Modules Is Nothing Then Modules = Eng.Sqlite("SELECT name, type, tbl, ',' || events || ',' FROM sysmodules", New Dictionary(Of String, Object)).Rows
        Return Modules
    End Function

    Function IsFunction(name As String) As Boolean
        Return ModuleList().Any(Function(m) CStr(m(1)) = "FN" AndAlso CStr(m(0)).Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

    ' ---------------------------------------------------------------- queries and data changes

    Sub SelectSt(s As SelectStatement, fr As Frame)
        Dim qs = TryCast(s.QueryExpression, QuerySpecification)
        If qs IsNot Nothing AndAlso qs.SelectElements.Any(Function(e) TypeOf e Is SelectSetVariable) Then
            Dim r As Result = Q(Emit(s, fr), fr)
            RowCount = r.Rows.Count
            If r.Rows.Count = 0 Then Return
            For i As Integer = 0 To qs.SelectElements.Count - 1
                Assign(CType(qs.SelectElements(i), SelectSetVariable).Variable.Name, r.Rows.Last()(i), fr)
            Next
        ElseIf s.Into IsNot Nothing Then
            Dim k As Integer = s.Into.FirstTokenIndex - 1
            While s.ScriptTokenStream(k).TokenType <> TSqlTokenType.Into : k -= 1 : End While
            Q("CREATE " & If(s.Into.BaseIdentifier.Value.StartsWith("#"), "TEMP ", "") & "TABLE " & ObjName(s.Into, fr) & " AS " & Emit(s, fr, Nothing, k, s.Into.LastTokenIndex), fr)
            RowCount = CLng(Q("SELECT COUNT(*) FROM " & ObjName(s.Into, fr), fr).Rows(0)(0))
            ColTypes.Clear()
        Else
            Dim r As Result = Q(Emit(s, fr), fr, ResultTypes(s.QueryExpression, fr))
            RowCount = r.Rows.Count
            fr.Results.Add(r)
        End If
    End Sub

    ' The SQL Server type of each selected expression that is not a plain column (SQLite gives those their declared
    ' type): ISNULL(x, y) takes x's, a column inside it its declared type, CAST/CONVERT their target; Nothing leaves
    ' the column's kind to its values.
    Function ResultTypes(q As QueryExpression, fr As Frame) As String()
        While TypeOf Unparen(q) Is BinaryQueryExpression : q = CType(Unparen(q), BinaryQueryExpression).FirstQueryExpression : End While
        Dim qs = TryCast(Unparen(q), QuerySpecification)
        If qs Is Nothing OrElse Not qs.SelectElements.All(Function(e) TypeOf e Is SelectScalarExpression) Then Return Nothing
        Return qs.SelectElements.Select(Function(e) CType(e, SelectScalarExpression).Expression).Select(Function(e) If(TypeOf e Is ColumnReferenceExpression, Nothing, ExprType(e, qs, fr))).ToArray()
    End Function

    Function ExprType(e As ScalarExpression, qs As QuerySpecification, fr As Frame) As String
        While TypeOf e Is ParenthesisExpression : e = CType(e, ParenthesisExpression).Expression : End While
        If TypeOf e Is CastCall Then Return TypeInfo(CType(e, CastCall).DataType).Type
        If TypeOf e Is ConvertCall Then Return TypeInfo(CType(e, ConvertCall).DataType).Type
        Dim f = TryCast(e, FunctionCall), c = TryCast(e, ColumnReferenceExpression)
        If f IsNot Nothing AndAlso f.FunctionName.Value.Equals("ISNULL", StringComparison.OrdinalIgnoreCase) AndAlso f.Parameters.Count = 2 Then Return ExprType(f.Parameters(0), qs, fr)
        If c Is Nothing OrElse c.MultiPartIdentifier Is Nothing OrElse qs.FromClause Is Nothing Then Return Nothing
        Dim ids = c.MultiPartIdentifier.Identifiers, qual As String = If(ids.Count > 1, ids(ids.Count - 2).Value, Nothing)
        For Each t In NamedRefs(qs.FromClause.TableReferences)
            If qual IsNot Nothing AndAlso Not If(t.Alias?.Value, t.SchemaObject.BaseIdentifier.Value).Equals(qual, StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim v As Var = Nothing
            If ColumnTypes(ObjName(t.SchemaObject, fr)).TryGetValue(ids.Last().Value, v) AndAlso v.Type <> "" Then Return v.Type
        Next
        Return Nothing
    End Function

    Iterator Function NamedRefs(refs As IEnumerable(Of TableReference)) As IEnumerable(Of NamedTableReference)
        For Each r In refs
            If TypeOf r Is NamedTableReference Then Yield CType(r, NamedTableReference)
            Dim j = TryCast(r, JoinTableReference)
            If j IsNot Nothing Then
                For Each n In NamedRefs({j.FirstTableReference, j.SecondTableReference}) : Yield n : Next
            End If
        Next
    End Function

    Function TargetName(t As TableReference, fr As Frame) As String
        If TypeOf t Is VariableTableReference Then Return VarRef(CType(t, VariableTableReference).Variable.Name, fr)
        Return ObjName(CType(t, NamedTableReference).SchemaObject, fr)
    End Function

    ' Name, declared type and identity of each column of a table.
    Function Columns(table As String) As List(Of Object())
        Return Eng.Sqlite("SELECT name, type, pk = 1 AND type = 'INTEGER' FROM pragma_table_info(@t)", New Dictionary(Of String, Object) From {{"t", table.Trim("["c, "]"c)}}).Rows
    End Function

    ' The declared type of each column of a table or view, kept until a statement changes tables or views.
    Function ColumnTypes(table As String) As Dictionary(Of String, Var)
        Dim d As Dictionary(Of String, Var) = Nothing
        If Not ColTypes.TryGetValue(table, d) Then
            d = Columns(table).ToDictionary(Function(c) CStr(c(0)), Function(c) TypeInfo(CStr(c(1))), StringComparer.OrdinalIgnoreCase)
            ColTypes(table) = d
        End If
        Return d
    End Function

    ' A value given for a date or number column takes the column's type, as SQL Server converts it on the way in
    ' ('' becomes 0 in an INT column and fails in a DECIMAL one).
    Function ToColumn(table As String, col As String, sql As String) As String
        Dim v As Var = Nothing
        If Not ColumnTypes(table).TryGetValue(col, v) OrElse Not Regex.IsMatch(v.Type, "DATE|TIME|INT|BIT|DEC|NUM|MONEY|FLOAT|REAL") Then Return sql
        Return "T_CAST(" & sql & ", '" & If(v.Type.StartsWith("DATE") OrElse v.Type.EndsWith("TIME"), "DATETIME", v.Type) & "', -1, " & v.Scale & ", NULL)"
    End Function

    Shared Function Unparen(q As QueryExpression) As QueryExpression
        While TypeOf q Is QueryParenthesisExpression : q = CType(q, QueryParenthesisExpression).QueryExpression : End While
        Return q
    End Function

    Sub InsertSt(s As InsertSpecification, fr As Frame)
        Dim t As String = TargetName(s.Target, fr)
        Dim cols As List(Of String) = s.Columns.Select(Function(c) c.MultiPartIdentifier.Identifiers.Last().Value).ToList()
        If cols.Count = 0 Then cols = Columns(t).Where(Function(c) CLng(c(2)) = 0).Select(Function(c) CStr(c(0))).ToList()
        Dim head As String = "INSERT INTO " & t & " (" & String.Join(", ", cols.Select(AddressOf Quote)) & ") "
        Select Case True
            Case TypeOf s.InsertSource Is ValuesInsertSource
                Dim v = CType(s.InsertSource, ValuesInsertSource)
                If v.IsDefaultValues Then Dml(t, "INSERT", "INSERT INTO " & t & " DEFAULT VALUES", fr) : Return
                Dml(t, "INSERT", head & "VALUES " & String.Join(", ", v.RowValues.Select(Function(r) "(" & String.Join(", ", r.ColumnValues.Select(Function(e, i) ToColumn(t, cols(i), Emit(e, fr)))) & ")")), fr)
            Case TypeOf s.InsertSource Is SelectInsertSource
                Dim q As QueryExpression = Unparen(CType(s.InsertSource, SelectInsertSource).Select)
                Dim qs = TryCast(q, QuerySpecification)
                If qs IsNot Nothing AndAlso qs.SelectElements.Count = cols.Count AndAlso qs.SelectElements.All(Function(e) TypeOf e Is SelectScalarExpression) Then
                    ' Each selected value is taken to its column's type, so a date column gets dates.
                    Dim sel As String = String.Join(", ", qs.SelectElements.Select(Function(e, i) ToColumn(t, cols(i), Emit(CType(e, SelectScalarExpression).Expression, fr))))
                    Dml(t, "INSERT", head & Emit(qs, fr, Nothing, qs.SelectElements(0).FirstTokenIndex, qs.SelectElements.Last().LastTokenIndex, sel), fr)
                Else
                    Dml(t, "INSERT", head & Emit(q, fr), fr)
                End If
            Case TypeOf s.InsertSource Is ExecuteInsertSource
                Dim rs As New List(Of Result)
                ExecSt(CType(s.InsertSource, ExecuteInsertSource).Execute, fr, rs)
                Dim r As Result = rs.FirstOrDefault(Function(x) x.Cols IsNot Nothing)
                If rs.Any(Function(x) x.ErrMsg IsNot Nothing) Then fr.Results.Add(rs.First(Function(x) x.ErrMsg IsNot Nothing)) : Return
                For Each row In If(r?.Rows, New List(Of Object()))
                    Dim p As New Frame With {.Vars = Enumerable.Range(0, row.Length).ToDictionary(Function(i) "@v" & i, Function(i) New Var With {.Value = row(i)}, StringComparer.OrdinalIgnoreCase)}
                    Dml(t, "INSERT", head & "VALUES (" & String.Join(", ", Enumerable.Range(0, row.Length).Select(Function(i) "@v" & i)) & ")", p)
                Next
        End Select
    End Sub

    ' The table reference of a FROM clause that an UPDATE or DELETE names as its target (by alias or by table name).
    Function FindTarget(refs As IEnumerable(Of TableReference), name As String) As NamedTableReference
        For Each r In refs
            Dim n = TryCast(r, NamedTableReference)
            If n IsNot Nothing AndAlso If(n.Alias?.Value, n.SchemaObject.BaseIdentifier.Value).Equals(name, StringComparison.OrdinalIgnoreCase) Then Return n
            Dim j = TryCast(r, JoinTableReference)
            If j IsNot Nothing Then
                Dim f = FindTarget({j.FirstTableReference, j.SecondTableReference}, name)
                If f IsNot Nothing Then Return f
            End If
        Next
        Return Nothing
    End Function

    Sub UpdateSt(u As UpdateSpecification, fr As Frame)
        Dim sets = u.SetClauses.Cast(Of AssignmentSetClause)().ToList()
        Dim where As String = If(u.WhereClause Is Nothing, "", " WHERE " & Emit(u.WhereClause.SearchCondition, fr))
        Dim from As String = If(u.FromClause Is Nothing, Nothing, String.Join(", ", u.FromClause.TableReferences.Select(Function(r) Emit(r, fr))))
        Dim nt = TryCast(u.Target, NamedTableReference)
        Dim found As NamedTableReference = If(from IsNot Nothing AndAlso nt IsNot Nothing, FindTarget(u.FromClause.TableReferences, nt.SchemaObject.BaseIdentifier.Value), Nothing)
        Dim t As String = If(found IsNot Nothing, ObjName(found.SchemaObject, fr), TargetName(u.Target, fr))
        Dim cols = sets.Where(Function(c) c.Column IsNot Nothing).Select(Function(c) c.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList()
        Dim vals = sets.Where(Function(c) c.Column IsNot Nothing).Select(Function(c, i) ToColumn(t, cols(i), Emit(c.NewValue, fr))).ToList()
        ' SET @v = expression takes the value before the update, of the last row updated.
        Dim vars = sets.Where(Function(c) c.Variable IsNot Nothing).ToList()
        If vars.Count > 0 Then
            Dim r As Result = Q("SELECT " & String.Join(", ", vars.Select(Function(c) Emit(c.NewValue, fr))) & " FROM " & If(from, t) & where, fr)
            If r.Rows.Count > 0 Then
                For i As Integer = 0 To vars.Count - 1 : Assign(vars(i).Variable.Name, r.Rows.Last()(i), fr) : Next
            End If
        End If
        If cols.Count = 0 Then Return
        Dim sql As String
        If from Is Nothing Then
            sql = "UPDATE " & t & " SET " & String.Join(", ", cols.Select(Function(c, i) Quote(c) & " = " & vals(i))) & where
        Else
            ' UPDATE … FROM: each target row takes the values of its first joined row.
            Dim lhs As String = If(cols.Count = 1, Quote(cols(0)), "(" & String.Join(", ", cols.Select(AddressOf Quote)) & ")")
            If found IsNot Nothing Then
                Dim a As String = Quote(If(found.Alias?.Value, found.SchemaObject.BaseIdentifier.Value))
                sql = "UPDATE " & t & " AS [upd#] SET " & lhs & " = (SELECT " & String.Join(", ", vals) & " FROM " & from & If(where = "", " WHERE ", where & " AND ") & a & ".rowid = [upd#].rowid LIMIT 1) WHERE rowid IN (SELECT " & a & ".rowid FROM " & from & where & ")"
            Else
                sql = "UPDATE " & t & " SET " & lhs & " = (SELECT " & String.Join(", ", vals) & " FROM " & from & where & " LIMIT 1) WHERE EXISTS (SELECT 1 FROM " & from & where & ")"
            End If
        End If
        Dml(t, "UPDATE", sql, fr)
    End Sub

    Sub DeleteSt(d As DeleteSpecification, fr As Frame)
        Dim where As String = If(d.WhereClause Is Nothing, "", " WHERE " & Emit(d.WhereClause.SearchCondition, fr))
        Dim nt = TryCast(d.Target, NamedTableReference)
        If d.FromClause Is Nothing Then Dml(TargetName(d.Target, fr), "DELETE", "DELETE FROM " & TargetName(d.Target, fr) & where, fr) : Return
        Dim from As String = String.Join(", ", d.FromClause.TableReferences.Select(Function(r) Emit(r, fr)))
        Dim found As NamedTableReference = If(nt Is Nothing, Nothing, FindTarget(d.FromClause.TableReferences, nt.SchemaObject.BaseIdentifier.Value))
        If found Is Nothing Then
            Dim t As String = TargetName(d.Target, fr)
            Dml(t, "DELETE", "DELETE FROM " & t & " WHERE EXISTS (SELECT 1 FROM " & from & where & ")", fr)
        Else
            Dim t As String = ObjName(found.SchemaObject, fr)
            Dml(t, "DELETE", "DELETE FROM " & t & " WHERE rowid IN (SELECT " & Quote(If(found.Alias?.Value, found.SchemaObject.BaseIdentifier.Value)) & ".rowid FROM " & from & where & ")", fr)
        End If
    End Sub

    ' Runs an INSERT, UPDATE or DELETE on a table, then the table's AFTER triggers with the rows it changed.
    Sub Dml(table As String, kind As String, sql As String, fr As Frame)
        Dim trs As List(Of Object()) = ModuleList().Where(Function(m) CStr(m(1)) = "TR" AndAlso CStr(m(2)).Equals(table.Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase) AndAlso CStr(m(3)).Contains("," & kind & ",") AndAlso Not Active.Contains(CStr(m(0)))).ToList()
        If trs.Count = 0 Then
            Dim r As Result = Q(sql, fr)
            RowCount = r.Count : fr.Results.Add(r)
            KeepIdentity(table, kind)
            Return
        End If
        Seq += 1
        Dim ins As String = "[inserted#" & Seq & "]", del As String = "[deleted#" & Seq & "]", cap As String = "[capture#" & Seq & "]"
        Dim cols As List(Of String) = Columns(table).Select(Function(c) Quote(CStr(c(0)))).ToList()
        Q("CREATE TEMP TABLE " & ins & " AS SELECT * FROM " & table & " WHERE 0", fr)
        Q("CREATE TEMP TABLE " & del & " AS SELECT * FROM " & table & " WHERE 0", fr)
        Q("CREATE TEMP TRIGGER " & cap & " AFTER " & kind & " ON main." & table & " BEGIN " &
          If(kind <> "DELETE", "INSERT INTO " & ins & " VALUES (" & String.Join(", ", cols.Select(Function(c) "NEW." & c)) & "); ", "") &
          If(kind <> "INSERT", "INSERT INTO " & del & " VALUES (" & String.Join(", ", cols.Select(Function(c) "OLD." & c)) & "); ", "") & "END", fr)
        Try
            Dim r As Result = Q(sql, fr)
            RowCount = r.Count : fr.Results.Add(r)
        Finally
            Q("DROP TRIGGER IF EXISTS temp." & cap, fr)
        End Try
        KeepIdentity(table, kind)
        Dim rc As Long = RowCount, id As Object = ScopeIdentity
        For Each tr In trs
            Dim body = CType(Parse(CStr(Eng.Sqlite("SELECT body FROM sysmodules WHERE name = @n", New Dictionary(Of String, Object) From {{"n", tr(0)}}).Rows(0)(0))).Batches(0).Statements(0), TriggerStatementBody)
            Dim tf As New Frame With {.Results = fr.Results}
            tf.Tables("inserted") = ins : tf.Tables("deleted") = del
            Active.Add(CStr(tr(0)))
            Try
                RunBody(body.StatementList.Statements, body.StatementList, tf)
            Finally
                Active.Remove(CStr(tr(0)))
            End Try
        Next
        Q("DROP TABLE IF EXISTS " & ins, fr) : Q("DROP TABLE IF EXISTS " & del, fr)
        RowCount = rc : ScopeIdentity = id
    End Sub

    ' SCOPE_IDENTITY: the identity of the batch's own last insert into a table with one; its triggers' inserts don't count.
    Sub KeepIdentity(table As String, kind As String)
        If kind <> "INSERT" OrElse RowCount = 0 OrElse Eng.Sqlite("SELECT 1 FROM sqlite_sequence WHERE name = @n", New Dictionary(Of String, Object) From {{"n", table.Trim("["c, "]"c)}}).Rows.Count = 0 Then Return
        ScopeIdentity = Eng.Sqlite("SELECT last_insert_rowid()", New Dictionary(Of String, Object)).Rows(0)(0)
    End Sub

    ' MERGE: the source rows are kept in a temporary table, paired with the target rows that the ON condition matches,
    ' and each pair or unpaired row gets the first WHEN clause whose condition holds.
    Sub MergeSt(m As MergeSpecification, fr As Frame)
        Dim tr = CType(m.Target, NamedTableReference), t As String = ObjName(tr.SchemaObject, fr)
        Dim ta As String = Quote(If(m.TableAlias?.Value, If(tr.Alias?.Value, tr.SchemaObject.BaseIdentifier.Value)))
        Seq += 1
        Dim src As String = "[merge#" & Seq & "]", sa As String
        If TypeOf m.TableReference Is QueryDerivedTable Then
            Dim d = CType(m.TableReference, QueryDerivedTable)
            sa = Quote(d.Alias.Value) : Q("CREATE TEMP TABLE " & src & " AS " & Emit(d.QueryExpression, fr), fr)
        Else
            Dim n = CType(m.TableReference, NamedTableReference)
            sa = Quote(If(n.Alias?.Value, n.SchemaObject.BaseIdentifier.Value)) : Q("CREATE TEMP TABLE " & src & " AS SELECT * FROM " & ObjName(n.SchemaObject, fr), fr)
        End If
        Try
            Dim pairs As List(Of Object()) = Q("SELECT " & ta & ".rowid, " & sa & ".rowid FROM " & t & " AS " & ta & ", " & src & " AS " & sa & " WHERE " & Emit(m.SearchCondition, fr), fr).Rows
            Dim unmatched = Q("SELECT rowid FROM " & src, fr).Rows.Select(Function(r) r(0)).Where(Function(s) Not pairs.Any(Function(p) p(1).Equals(s))).ToList()
            Dim count As Long = 0
            Dim Applies = Function(c As MergeActionClause, where As String) c.SearchCondition Is Nothing OrElse Q("SELECT 1 FROM " & t & " AS " & ta & ", " & src & " AS " & sa & " WHERE " & where & " AND (" & Emit(c.SearchCondition, fr) & ")", fr).Rows.Count > 0
            For Each p In pairs
                Dim w As String = ta & ".rowid = " & Literal(p(0)) & " AND " & sa & ".rowid = " & Literal(p(1))
                Dim c As MergeActionClause = m.ActionClauses.FirstOrDefault(Function(x) x.Condition = MergeCondition.Matched AndAlso Applies(x, w))
                If TypeOf c?.Action Is UpdateMergeAction Then
                    Dim sets = CType(c.Action, UpdateMergeAction).SetClauses.Cast(Of AssignmentSetClause)()
                    count += Q("UPDATE " & t & " AS " & ta & " SET " & String.Join(", ", sets.Select(Function(x) Quote(x.Column.MultiPartIdentifier.Identifiers.Last().Value) & " = " & ToColumn(t, x.Column.MultiPartIdentifier.Identifiers.Last().Value, Emit(x.NewValue, fr)))) & " FROM " & src & " AS " & sa & " WHERE " & w, fr).Count
                ElseIf TypeOf c?.Action Is DeleteMergeAction Then
                    count += Q("DELETE FROM " & t & " WHERE rowid = " & Literal(p(0)), fr).Count
                End If
            Next
            For Each s In unmatched
                Dim w As String = sa & ".rowid = " & Literal(s)
                Dim c As MergeActionClause = m.ActionClauses.FirstOrDefault(Function(x) (x.Condition = MergeCondition.NotMatched OrElse x.Condition = MergeCondition.NotMatchedByTarget) AndAlso (x.SearchCondition Is Nothing OrElse Q("SELECT 1 FROM " & src & " AS " & sa & " WHERE " & w & " AND (" & Emit(x.SearchCondition, fr) & ")", fr).Rows.Count > 0))
                If c Is Nothing Then Continue For
                Dim a = CType(c.Action, InsertMergeAction)
                Dim cols As List(Of String) = a.Columns.Select(Function(x) x.MultiPartIdentifier.Identifiers.Last().Value).ToList()
                If cols.Count = 0 Then cols = Columns(t).Where(Function(x) CLng(x(2)) = 0).Select(Function(x) CStr(x(0))).ToList()
                Dim vals = a.Source.RowValues(0).ColumnValues.Select(Function(e, i) ToColumn(t, cols(i), Emit(e, fr)))
                count += Q("INSERT INTO " & t & " (" & String.Join(", ", cols.Select(AddressOf Quote)) & ") SELECT " & String.Join(", ", vals) & " FROM " & src & " AS " & sa & " WHERE " & w, fr).Count
            Next
            RowCount = count
            fr.Results.Add(New Result With {.Cmd = &HC5, .Count = count})
        Finally
            Q("DROP TABLE IF EXISTS " & src, fr)
        End Try
    End Sub

    ' ---------------------------------------------------------------- tables and modules

    Sub CreateTable(name As String, def As TableDefinition, temp As Boolean, fr As Frame)
        Dim identity As Boolean = def.ColumnDefinitions.Any(Function(c) c.IdentityOptions IsNot Nothing)
        Dim parts As List(Of String) = def.ColumnDefinitions.Select(Function(c) ColumnSql(c, identity, fr)).ToList()
        For Each k In def.TableConstraints.OfType(Of UniqueConstraintDefinition)()
            ' The identity column is SQLite's row id, so another primary key is kept as a unique key.
            parts.Add(If(k.IsPrimaryKey AndAlso Not identity, "PRIMARY KEY", "UNIQUE") & " (" & String.Join(", ", k.Columns.Select(Function(c) Quote(c.Column.MultiPartIdentifier.Identifiers.Last().Value))) & ")")
        Next
        If Not temp Then Absent(name)
        Q("CREATE " & If(temp, "TEMP ", "") & "TABLE " & name & " (" & String.Join(", ", parts) & ")", fr)
        ColTypes.Clear()
    End Sub

    ' A column for SQLite: its T-SQL type kept as the declared type, an identity as the row id, text compared without
    ' case and dates by their digits (SQL Server's default collation and date comparisons).
    Function ColumnSql(c As ColumnDefinition, identity As Boolean, fr As Frame, Optional defaultSql As String = Nothing) As String
        Dim s As String = Quote(c.ColumnIdentifier.Value) & " "
        If c.IdentityOptions IsNot Nothing Then Return s & "INTEGER PRIMARY KEY AUTOINCREMENT"
        Dim v As Var = TypeInfo(c.DataType)
        s &= v.Type & If(v.Len > 0, "(" & v.Len & If(v.Scale >= 0, "," & v.Scale, "") & ")", "")
        For Each k In c.Constraints
            If TypeOf k Is NullableConstraintDefinition AndAlso Not CType(k, NullableConstraintDefinition).Nullable Then s &= " NOT NULL"
            If TypeOf k Is UniqueConstraintDefinition Then s &= If(CType(k, UniqueConstraintDefinition).IsPrimaryKey AndAlso Not identity, " PRIMARY KEY", " UNIQUE")
        Next
        If c.DefaultConstraint IsNot Nothing Then s &= " DEFAULT (" & If(defaultSql, Emit(c.DefaultConstraint.Expression, fr)) & ")"
        If v.Type.Contains("CHAR") OrElse v.Type.EndsWith("TEXT") Then s &= " COLLATE NOCASE"
        If v.Type.StartsWith("DATE") OrElse v.Type = "SMALLDATETIME" Then s &= " COLLATE FECHA"
        Return s
    End Function

    Sub Absent(n As Object)
        Dim name As String = If(TypeOf n Is SchemaObjectName, CType(n, SchemaObjectName).BaseIdentifier.Value, CStr(n).Trim("["c, "]"c))
        If Eng.Sqlite("SELECT 1 FROM [sys.objects] WHERE name = @n", New Dictionary(Of String, Object) From {{"n", name}}).Rows.Count > 0 Then
            Throw New SqlError(2714, "There is already an object named '" & name & "' in the database.")
        End If
    End Sub

    ' Procedures, functions and triggers keep their T-SQL text and run from it.
    Sub StoreModule(st As TSqlStatement, name As SchemaObjectName, type As String, table As String, events As String, replace As Boolean, fr As Frame)
        If replace Then Q("DELETE FROM sysmodules WHERE name = " & Literal(name.BaseIdentifier.Value), fr) Else Absent(name)
        Eng.Sqlite("INSERT INTO sysmodules(name, type, tbl, events, body) VALUES (@n, @t, @b, @e, @s)", New Dictionary(Of String, Object) From {{"n", name.BaseIdentifier.Value}, {"t", type}, {"b", table}, {"e", events}, {"s", Original(st)}})
        Modules = Nothing
    End Sub

    Function LoadModule(name As String) As TSqlStatement
        Dim r As Result = Eng.Sqlite("SELECT body FROM sysmodules WHERE name = @n AND type IN ('P', 'FN')", New Dictionary(Of String, Object) From {{"n", name}})
        Return If(r.Rows.Count = 0, Nothing, Parse(CStr(r.Rows(0)(0))).Batches(0).Statements(0))
    End Function

    ' A function of the program called from a query.
    Function CallFunction(name As String, args As Object()) As Object
        Dim f = CType(LoadModule(name), FunctionStatementBody)
        Dim fr As New Frame
        For i As Integer = 0 To f.Parameters.Count - 1
            fr.Vars(f.Parameters(i).VariableName.Value) = TypeInfo(f.Parameters(i).DataType)
            Assign(f.Parameters(i).VariableName.Value, If(i < args.Length, args(i), DBNull.Value), fr)
        Next
        RunBody(f.StatementList.Statements, f.StatementList, fr)
        Return Coerce(fr.Ret, TypeInfo(CType(f.ReturnType, ScalarFunctionReturnType).DataType))
    End Function

    ' ---------------------------------------------------------------- EXEC

    Sub ExecSt(spec As ExecuteSpecification, fr As Frame, results As List(Of Result))
        If TypeOf spec.ExecutableEntity Is ExecutableStringList Then
            Dim text As String = String.Concat(CType(spec.ExecutableEntity, ExecutableStringList).Strings.Select(Function(s) Convert.ToString(Eval(s, fr))))
            RunScript(text, New Frame With {.Results = results})
            Return
        End If
        Dim pr = CType(spec.ExecutableEntity, ExecutableProcedureReference)
        If pr.ProcedureReference.ProcedureReference Is Nothing Then Throw Unsupported(spec)
        Dim name As String = pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value
        ' Arguments by position or by name: bare words are text, as EXEC takes them.
        Dim args As New List(Of KeyValuePair(Of String, Object))
        For Each p In pr.Parameters
            Dim v As Object = If(TypeOf p.ParameterValue Is ColumnReferenceExpression, CType(p.ParameterValue, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value,
                                 If(TypeOf p.ParameterValue Is IdentifierLiteral, CType(p.ParameterValue, IdentifierLiteral).Value, Eval(p.ParameterValue, fr)))
            args.Add(New KeyValuePair(Of String, Object)(If(p.Variable?.Name, ""), v))
        Next
        Dim Given = Function(i As Integer, n As String) As Integer
                        Dim k As Integer = args.FindIndex(Function(a) a.Key.Equals(n, StringComparison.OrdinalIgnoreCase))
                        Return If(k >= 0, k, If(i < args.Count AndAlso args(i).Key = "", i, -1))
                    End Function
        Dim Arg = Function(i As Integer, n As String) If(Given(i, n) >= 0, args(Given(i, n)).Value, DBNull.Value)
        Dim ret As Object = 0L
        Select Case name.ToLowerInvariant()
            Case "sp_executesql"
                Dim callee As New Frame With {.Results = results}
                Dim decl As List(Of String) = If(args.Count > 1, Engine.Split(CStr(args(1).Value), ","c).Where(Function(x) x.Trim() <> "").ToList(), New List(Of String))
                Dim outs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For i As Integer = 0 To decl.Count - 1
                    Dim m As Match = Regex.Match(decl(i).Trim(), "^(@\w+)\s+(.*?)(\s+OUT(PUT)?)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                    Dim k As Integer = Given(i + 2, m.Groups(1).Value)
                    callee.Vars(m.Groups(1).Value) = TypeInfo(m.Groups(2).Value)
                    If k >= 0 Then Assign(m.Groups(1).Value, args(k).Value, callee)
                    If k >= 0 AndAlso m.Groups(3).Success AndAlso pr.Parameters(k).IsOutput Then outs(m.Groups(1).Value) = CType(pr.Parameters(k).ParameterValue, VariableReference).Name
                Next
                If Not IsNul(args(0).Value) Then RunScript(CStr(args(0).Value), callee) ' a NULL statement does nothing
                For Each o In outs : Assign(o.Value, callee.Vars(o.Key).Value, fr) : Next
            Case "sp_configure" ' only xp_cmdshell is kept: off until it is turned on, as on a new server
                If Convert.ToString(Arg(0, "@configname")).Equals("xp_cmdshell", StringComparison.OrdinalIgnoreCase) AndAlso Not IsNul(Arg(1, "@configvalue")) Then CmdShell = CInt(Arg(1, "@configvalue")) = 1
            Case "sp_addlinkedsrvlogin" : LinkedServer(CStr(Arg(0, "@rmtsrvname")))
            Case "sp_addlinkedserver"
                If Q("SELECT 1 FROM sysservers WHERE srvname = " & Literal(Arg(0, "@server")), fr).Rows.Count > 0 Then Throw New SqlError(15028, "The server '" & CStr(Arg(0, "@server")) & "' already exists.")
                Q("INSERT INTO sysservers(srvname, srvproduct, providername, datasource) VALUES (" & Literal(Arg(0, "@server")) & ", " & Literal(Arg(1, "@srvproduct")) & ", " & Literal(Arg(2, "@provider")) & ", " & Literal(Arg(3, "@datasrc")) & ")", fr)
            Case "sp_dropserver"
                LinkedServer(CStr(Arg(0, "@server")))
                Q("DELETE FROM sysservers WHERE srvname = " & Literal(Arg(0, "@server")), fr)
            Case "sp_addumpdevice"
                Q("INSERT OR REPLACE INTO sysdevices(name, phyname) VALUES (" & Literal(Arg(1, "@logicalname")) & ", " & Literal(Arg(2, "@physicalname")) & ")", fr)
            Case "sp_dropdevice"
                Q("DELETE FROM sysdevices WHERE name = " & Literal(Arg(0, "@logicalname")), fr)
            Case "xp_cmdshell"
                If Not CmdShell Then Throw New SqlError(15281, "SQL Server blocked access to procedure 'sys.xp_cmdshell' of component 'xp_cmdshell' because this component is turned off as part of the security configuration for this server.")
                results.Add(Shell(CStr(Arg(0, "@command_string"))))
            Case Else
                Dim m As TSqlStatement = LoadModule(name)
                If m Is Nothing Then Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
                Dim ps As IList(Of ProcedureParameter) = If(TypeOf m Is FunctionStatementBody, CType(m, FunctionStatementBody).Parameters, CType(m, ProcedureStatementBody).Parameters)
                Dim callee As New Frame With {.Results = results}
                For i As Integer = 0 To ps.Count - 1
                    Dim n As String = ps(i).VariableName.Value
                    callee.Vars(n) = TypeInfo(ps(i).DataType)
                    Dim k As Integer = Given(i, n)
                    If k >= 0 Then
                        Assign(n, args(k).Value, callee)
                    ElseIf ps(i).Value IsNot Nothing Then
                        Assign(n, Eval(ps(i).Value, callee), callee)
                    ElseIf TypeOf m IsNot FunctionStatementBody Then
                        Throw New SqlError(201, "Procedure or function '" & name & "' expects parameter '" & n & "', which was not supplied.")
                    End If
                Next
                Dim body As StatementList = If(TypeOf m Is FunctionStatementBody, CType(m, FunctionStatementBody).StatementList, CType(m, ProcedureStatementBody).StatementList)
                RunBody(body.Statements, body, callee)
                ret = callee.Ret
                For i As Integer = 0 To pr.Parameters.Count - 1
                    Dim p As ExecuteParameter = pr.Parameters(i)
                    If Not p.IsOutput OrElse Not TypeOf p.ParameterValue Is VariableReference Then Continue For
                    Dim target As String = If(p.Variable?.Name, If(i < ps.Count, ps(i).VariableName.Value, Nothing))
                    If target IsNot Nothing AndAlso callee.Vars.ContainsKey(target) Then Assign(CType(p.ParameterValue, VariableReference).Name, callee.Vars(target).Value, fr)
                Next
        End Select
        If spec.Variable IsNot Nothing Then Assign(spec.Variable.Name, ret, fr)
    End Sub

    Sub LinkedServer(name As String)
        If Eng.Sqlite("SELECT 1 FROM sysservers WHERE srvname = @n", New Dictionary(Of String, Object) From {{"n", name}}).Rows.Count = 0 Then
            Throw New SqlError(15015, "The server '" & name & "' does not exist. Use sp_helpserver to show available servers.")
        End If
    End Sub

    ' A Windows path of the server, C:\X\Y, names X/Y under the stand-in's working folder.
    Shared Function LocalPath(p As String) As String
        Return Path.Combine(Environment.CurrentDirectory, Regex.Replace(p.Trim().Trim(""""c), "^[A-Za-z]:", "").Replace("\"c, "/"c).TrimStart("/"c))
    End Function

    ' xp_cmdshell runs the two commands the program sends: "mkdir <folder>" and "DIR <folder> /B"; one row per line
    ' of output and a NULL row at the end, as cmd.exe gives them.
    Function Shell(cmd As String) As Result
        Dim r As New Result With {.Cols = {"output"}, .Kinds = {Engine.KStr}, .Cmd = &HC1}
        Dim m As Match = Regex.Match(cmd.Trim(), "^(mkdir|md)\s+(.+)$|^DIR\s+(.+?)\s+/B$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New SqlError(50000, "The SQL Server stand-in's xp_cmdshell runs only mkdir and DIR /B: " & cmd)
        If m.Groups(2).Success Then
            Dim d As String = LocalPath(m.Groups(2).Value)
            If Directory.Exists(d) OrElse File.Exists(d) Then r.Rows.Add({"A subdirectory or file " & m.Groups(2).Value.Trim(""""c) & " already exists."})
            Directory.CreateDirectory(d)
        Else
            Dim d As String = LocalPath(m.Groups(3).Value)
            If Directory.Exists(d) Then
                For Each f In Directory.GetFileSystemEntries(d).Select(AddressOf Path.GetFileName).OrderBy(Function(x) x, StringComparer.OrdinalIgnoreCase)
                    r.Rows.Add({f})
                Next
            Else
                r.Rows.Add({"File Not Found"})
            End If
        End If
        r.Rows.Add({DBNull.Value})
        r.Count = r.Rows.Count
        Return r
    End Function

    ' BACKUP DATABASE writes a copy of the database file to the disk device or dump device named.
    Sub Backup(b As BackupDatabaseStatement, fr As Frame)
        Dim db As String = Convert.ToString(If(b.DatabaseName.Identifier IsNot Nothing, b.DatabaseName.Identifier.Value, Eval(b.DatabaseName.ValueExpression, fr)))
        If Q("SELECT 1 FROM sysdatabases WHERE name = " & Literal(db), fr).Rows.Count = 0 Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
        For Each d In b.Devices
            Dim target As String
            If d.PhysicalDevice IsNot Nothing Then
                target = CStr(Eval(d.PhysicalDevice, fr))
            Else
                Dim n As String = Convert.ToString(If(d.LogicalDevice.Identifier IsNot Nothing, d.LogicalDevice.Identifier.Value, Eval(d.LogicalDevice.ValueExpression, fr)))
                Dim r As Result = Q("SELECT phyname FROM sysdevices WHERE name = " & Literal(n), fr)
                If r.Rows.Count = 0 Then Throw New SqlError(3206, "Backup device '" & n & "' does not exist.")
                target = CStr(r.Rows(0)(0))
            End If
            Dim f As String = LocalPath(target)
            If File.Exists(f) Then File.Delete(f)
            Q("VACUUM INTO " & Literal(f), fr)
        Next
    End Sub
End Class
