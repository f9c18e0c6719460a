' Stand-in for Microsoft SQL Server: T-SQL built-in functions and conversions that SQLite lacks, registered as SQLite
' functions (T_ADD, T_CAST, T_CMP and T_UDF are what the interpreter emits for +, CAST/CONVERT, comparisons and calls
' of the program's own functions).
Module Fn
    Public ReadOnly DateRe As New Regex("^\d{4}-\d\d-\d\d( \d\d:\d\d:\d\d(\.\d+)?)?$")
    ReadOnly Base As New DateTime(1900, 1, 1)
    ReadOnly Ic As CultureInfo = CultureInfo.InvariantCulture

    ' A T-SQL date from a date, from 'yyyyMMdd[ HH:mm:ss]' or ISO text, or from a number of days since 1900-01-01.
    Function Dt(v As Object) As DateTime?
        If IsNul(v) Then Return Nothing
        If TypeOf v Is DateTime Then Return CDate(v)
        If Not TypeOf v Is String Then Return Base.AddDays(Convert.ToDouble(v, Ic))
        Dim s As String = CStr(v).Trim(), d As DateTime
        If s = "" Then Return Base
        If DateTime.TryParseExact(s, {"yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF"}, Ic, DateTimeStyles.None, d) OrElse DateTime.TryParse(s, Ic, DateTimeStyles.None, d) Then Return d
        Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function
    Function Txt(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss", Ic)
    End Function
    Function IsNul(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function
    ' A number from a value, as T-SQL converts text to a number (date text gives its days since 1900).
    Function Num(v As Object) As Double
        If TypeOf v Is DateTime OrElse (TypeOf v Is String AndAlso DateRe.IsMatch(CStr(v))) Then Return (Dt(v).Value - Base).TotalDays
        If Not TypeOf v Is String Then Return Convert.ToDouble(v, Ic)
        Dim s As String = CStr(v).Trim(), d As Double
        If s = "" Then Return 0
        If Double.TryParse(s, NumberStyles.Float, Ic, d) Then Return d
        Throw New SqlError(245, "Conversion failed when converting the varchar value '" & s & "' to data type int.")
    End Function
    ' CAST/CONVERT and assignment to a declared type: numbers, dates (kept as 'yyyy-MM-dd HH:mm:ss' text), text of at
    ' most len characters; style formats a date as CONVERT does; scale also gives the decimals of a number turned to text.
    Function CastTo(v As Object, type As String, len As Integer, scale As Integer, style As Integer) As Object
        If IsNul(v) Then Return DBNull.Value
        Select Case type
            Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT" : Return CLng(Math.Truncate(Num(v)))
            Case "BIT" : Return If(Num(v) <> 0, 1L, 0L)
            Case "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY"
                ' Text that is no number (even '') does not become DECIMAL/NUMERIC; MONEY takes '' as 0.
                Dim d As Double
                If TypeOf v Is String AndAlso Not type.EndsWith("MONEY") AndAlso Not Double.TryParse(CStr(v).Trim(), NumberStyles.Float, Ic, d) Then Throw New SqlError(8114, "Error converting data type varchar to numeric.")
                Return Math.Round(Num(v), If(scale >= 0, scale, If(type.EndsWith("MONEY"), 4, 0)), MidpointRounding.AwayFromZero)
            Case "FLOAT", "REAL" : Return Num(v)
            Case "DATE" : Return Txt(Dt(v).Value.Date)
            Case "DATETIME", "SMALLDATETIME", "DATETIME2" : Return Txt(Dt(v).Value)
            Case "CHAR", "VARCHAR", "NCHAR", "NVARCHAR", "TEXT", "NTEXT"
                Dim s As String
                If style >= 0 AndAlso (TypeOf v Is DateTime OrElse (TypeOf v Is String AndAlso DateRe.IsMatch(CStr(v)))) Then
                    s = Dt(v).Value.ToString(If(style = 103, "dd/MM/yyyy", If(style = 2, "yy.MM.dd", If(style = 112, "yyyyMMdd", "yyyy-MM-dd HH:mm:ss"))), Ic)
                ElseIf TypeOf v Is Double Then
                    s = CDbl(v).ToString(If(scale >= 0, "F" & scale, "0.############"), Ic)
                ElseIf TypeOf v Is DateTime Then
                    s = Txt(CDate(v))
                ElseIf TypeOf v Is Byte() Then
                    s = Encoding.UTF8.GetString(CType(v, Byte()))
                Else
                    s = Convert.ToString(v, Ic)
                End If
                Return If(len > 0 AndAlso s.Length > len, s.Substring(0, len), s)
            Case "XML" : Throw New SqlError(50000, "The SQL Server stand-in has no XML data type (CAST/CONVERT to XML).")
        End Select
        Return v
    End Function
    Function Part(p As Object) As String
        Select Case CStr(p).ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "y"
            Case "month", "mm", "m" : Return "m"
            Case "week", "wk", "ww" : Return "w"
            Case "hour", "hh" : Return "h"
            Case "minute", "mi", "n" : Return "n"
            Case "second", "ss", "s" : Return "s"
        End Select
        Return "d"
    End Function
End Module

' A SQLite function whose failure fails the statement that called it: an exception must not cross SQLite's own code,
' so it is kept until the statement returns (Engine.Sqlite throws it then) and the function answers NULL.
MustInherit Class TFunction
    Inherits SqliteFunction
    Public Shared Pending As Exception
    Public NotOverridable Overrides Function Invoke(a As Object()) As Object
        Try
            Return Calc(a)
        Catch ex As Exception
            If Pending Is Nothing Then Pending = ex
            Return Nothing
        End Try
    End Function
    Protected MustOverride Function Calc(a As Object()) As Object
End Class

' T-SQL "+": numbers add, text joins text, and text beside a number is taken as a number (a date as a date).
<SqliteFunction(Name:="T_ADD", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnAdd
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) OrElse IsNul(a(1)) Then Return Nothing
        Dim t0 As Boolean = TypeOf a(0) Is String, t1 As Boolean = TypeOf a(1) Is String
        If t0 AndAlso t1 Then Return CStr(a(0)) & CStr(a(1))
        If t0 AndAlso DateRe.IsMatch(CStr(a(0))) Then Return Txt(Dt(a(0)).Value.AddDays(Num(a(1))))
        If t1 AndAlso DateRe.IsMatch(CStr(a(1))) Then Return Txt(Dt(a(1)).Value.AddDays(Num(a(0))))
        If TypeOf a(0) Is Long AndAlso TypeOf a(1) Is Long Then Return CLng(a(0)) + CLng(a(1))
        Return Num(a(0)) + Num(a(1))
    End Function
End Class

' T-SQL comparison of two values that are not columns: -1, 0 or 1, text without case or trailing blanks, text beside a
' number as a number.
<SqliteFunction(Name:="T_CMP", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnCmp
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) OrElse IsNul(a(1)) Then Return Nothing
        If TypeOf a(0) Is String AndAlso TypeOf a(1) Is String Then
            Dim x As String = CStr(a(0)).TrimEnd(), y As String = CStr(a(1)).TrimEnd()
            If (DateRe.IsMatch(x) OrElse DateRe.IsMatch(y)) AndAlso Regex.IsMatch(x & y, "^[\d\-: .]+$") Then Return CLng(Dt(x).Value.CompareTo(Dt(y).Value))
            Return CLng(Math.Sign(String.Compare(x, y, StringComparison.OrdinalIgnoreCase)))
        End If
        Return CLng(Num(a(0)).CompareTo(Num(a(1))))
    End Function
End Class

<SqliteFunction(Name:="T_CAST", Arguments:=5, FuncType:=FunctionType.Scalar)>
Class FnCast
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return CastTo(a(0), CStr(a(1)), CInt(a(2)), CInt(a(3)), If(IsNul(a(4)), -1, CInt(a(4))))
    End Function
End Class

' A scalar function created by the program (CREATE FUNCTION), run by the interpreter.
<SqliteFunction(Name:="T_UDF", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Class FnUdf
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return Engine.ToSqlite(Interpreter.Current.CallFunction(CStr(a(0)), a.Skip(1).ToArray()))
    End Function
End Class

<SqliteFunction(Name:="OBJECT_ID", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Class FnObjectId
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) Then Return Nothing
        Dim n As String = CStr(a(0)).Split("."c).Last(Function(x) x <> "").Trim("["c, "]"c)
        Dim r As Result = Engine.Current.Sqlite("SELECT object_id FROM [sys.objects] WHERE name = @n AND (@t IS NULL OR type = @t)", New Dictionary(Of String, Object) From {{"n", n}, {"t", If(a.Length > 1 AndAlso Not IsNul(a(1)), CStr(a(1)).Trim(), Nothing)}})
        Return If(r.Rows.Count > 0, r.Rows(0)(0), Nothing)
    End Function
End Class

<SqliteFunction(Name:="IDENT_CURRENT", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnIdentCurrent
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Dim r As Result = Engine.Current.Sqlite("SELECT seq FROM sqlite_sequence WHERE name = @n", New Dictionary(Of String, Object) From {{"n", CStr(a(0)).Split("."c).Last().Trim("["c, "]"c)}})
        Return If(r.Rows.Count > 0, r.Rows(0)(0), Nothing)
    End Function
End Class

<SqliteFunction(Name:="SERVERPROPERTY", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnServerProperty
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return If({"MachineName", "ServerName"}.Contains(CStr(a(0)), StringComparer.OrdinalIgnoreCase), Environment.MachineName, Nothing)
    End Function
End Class

' FORMAT(value, .NET format[, culture]) of a date or a number.
<SqliteFunction(Name:="FORMAT", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Class FnFormat
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) Then Return Nothing
        Dim c As New CultureInfo(If(a.Length > 2, CStr(a(2)), "en-US"))
        If TypeOf a(0) Is String Then Return Dt(a(0)).Value.ToString(CStr(a(1)), c)
        If TypeOf a(0) Is Long Then Return CLng(a(0)).ToString(CStr(a(1)), c)
        Return Convert.ToDouble(a(0), CultureInfo.InvariantCulture).ToString(CStr(a(1)), c)
    End Function
End Class

<SqliteFunction(Name:="PATINDEX", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnPatIndex
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) OrElse IsNul(a(1)) Then Return Nothing
        Dim p As String = CStr(a(0)), re As New StringBuilder()
        For Each part As Match In Regex.Matches(p.Trim("%"c), "\[[^\]]*\]|%|_|.")
            re.Append(If(part.Value = "%", ".*", If(part.Value = "_", ".", If(part.Value.StartsWith("["), part.Value, Regex.Escape(part.Value)))))
        Next
        Dim m As Match = Regex.Match(CStr(a(1)), If(p.StartsWith("%"), "", "^") & re.ToString() & If(p.EndsWith("%"), "", "$"), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Return CLng(If(m.Success, m.Index + 1, 0))
    End Function
End Class

<SqliteFunction(Name:="STUFF", Arguments:=4, FuncType:=FunctionType.Scalar)>
Class FnStuff
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) Then Return Nothing
        Dim s As String = CStr(a(0)), i As Integer = CInt(a(1)) - 1
        If i < 0 OrElse i >= s.Length Then Return Nothing
        Return s.Remove(i, Math.Min(CInt(a(2)), s.Length - i)).Insert(i, If(IsNul(a(3)), "", CStr(a(3))))
    End Function
End Class

<SqliteFunction(Name:="QUOTENAME", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnQuoteName
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, "[" & CStr(a(0)).Replace("]", "]]") & "]")
    End Function
End Class

<SqliteFunction(Name:="REPLICATE", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnReplicate
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) OrElse IsNul(a(1)) OrElse CLng(a(1)) < 0 Then Return Nothing
        Return String.Concat(Enumerable.Repeat(CStr(a(0)), CInt(a(1))))
    End Function
End Class

<SqliteFunction(Name:="GETDATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
Class FnGetDate
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return Txt(DateTime.Now)
    End Function
End Class

<SqliteFunction(Name:="LEN", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnLen
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Convert.ToString(a(0), CultureInfo.InvariantCulture).TrimEnd(" "c).Length)))
    End Function
End Class

<SqliteFunction(Name:="CONCAT", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Class FnConcat
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return String.Concat(a.Select(Function(x) If(IsNul(x), "", Convert.ToString(x, CultureInfo.InvariantCulture))))
    End Function
End Class

<SqliteFunction(Name:="CHARINDEX", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Class FnCharIndex
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) OrElse IsNul(a(1)) Then Return Nothing
        Dim s As String = Convert.ToString(a(1), CultureInfo.InvariantCulture), i As Integer = If(a.Length > 2, Math.Max(CInt(a(2)) - 1, 0), 0)
        Return CLng(If(i > s.Length, 0, s.IndexOf(CStr(a(0)), i, StringComparison.OrdinalIgnoreCase) + 1))
    End Function
End Class

<SqliteFunction(Name:="T_LEFT", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnLeft
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) Then Return Nothing
        Dim s As String = Convert.ToString(a(0), CultureInfo.InvariantCulture)
        Return s.Substring(0, Math.Min(s.Length, CInt(a(1))))
    End Function
End Class

<SqliteFunction(Name:="T_RIGHT", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnRight
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(0)) Then Return Nothing
        Dim s As String = Convert.ToString(a(0), CultureInfo.InvariantCulture)
        Return s.Substring(s.Length - Math.Min(s.Length, CInt(a(1))))
    End Function
End Class

<SqliteFunction(Name:="YEAR", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnYear
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Dt(a(0)).Value.Year)))
    End Function
End Class

<SqliteFunction(Name:="MONTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnMonth
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Dt(a(0)).Value.Month)))
    End Function
End Class

<SqliteFunction(Name:="DAY", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnDay
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Dt(a(0)).Value.Day)))
    End Function
End Class

<SqliteFunction(Name:="DATEADD", Arguments:=3, FuncType:=FunctionType.Scalar)>
Class FnDateAdd
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(1)) OrElse IsNul(a(2)) Then Return Nothing
        Dim d As DateTime = Dt(a(2)).Value, n As Integer = CInt(a(1))
        Select Case Part(a(0))
            Case "y" : d = d.AddYears(n)
            Case "m" : d = d.AddMonths(n)
            Case "w" : d = d.AddDays(7 * n)
            Case "h" : d = d.AddHours(n)
            Case "n" : d = d.AddMinutes(n)
            Case "s" : d = d.AddSeconds(n)
            Case Else : d = d.AddDays(n)
        End Select
        Return Txt(d)
    End Function
End Class

<SqliteFunction(Name:="DATEDIFF", Arguments:=3, FuncType:=FunctionType.Scalar)>
Class FnDateDiff
    Inherits TFunction
    Protected Overrides Function Calc(a As Object()) As Object
        If IsNul(a(1)) OrElse IsNul(a(2)) Then Return Nothing
        Dim x As DateTime = Dt(a(1)).Value, y As DateTime = Dt(a(2)).Value
        Select Case Part(a(0))
            Case "y" : Return CLng(y.Year - x.Year)
            Case "m" : Return CLng((y.Year - x.Year) * 12 + y.Month - x.Month)
            Case "w" : Return CLng(Math.Floor((y.Date - x.Date).TotalDays / 7))
            Case "h" : Return CLng(Math.Floor((y - x).TotalHours))
            Case "n" : Return CLng(Math.Floor((y - x).TotalMinutes))
            Case "s" : Return CLng(Math.Floor((y - x).TotalSeconds))
        End Select
        Return CLng((y.Date - x.Date).TotalDays)
    End Function
End Class

' Dates are kept as 'yyyy-MM-dd HH:mm:ss' text, while the programs compare them with 'yyyyMMdd' text (SET DATEFORMAT
' YMD): date columns compare by their digits, a missing time being midnight.
<SqliteFunction(Name:="FECHA", FuncType:=FunctionType.Collation)>
Class FnFecha
    Inherits SqliteFunction
    Public Overrides Function Compare(a As String, b As String) As Integer
        Return String.CompareOrdinal(Regex.Replace(a, "\D", "").PadRight(17, "0"c), Regex.Replace(b, "\D", "").PadRight(17, "0"c))
    End Function
End Class
