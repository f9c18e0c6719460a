' Stand-in for Microsoft SQL Server: T-SQL built-in functions that SQLite lacks, registered as SQLite functions.
Module Fn
    Function Dt(v As Object) As DateTime?
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is DateTime Then Return CDate(v)
        Return DateTime.Parse(CStr(v), CultureInfo.InvariantCulture)
    End Function
    Function Txt(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function
    Function IsNul(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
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

<SqliteFunction(Name:="GETDATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
Class FnGetDate
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        Return Txt(DateTime.Now)
    End Function
End Class

<SqliteFunction(Name:="LEN", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnLen
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Convert.ToString(a(0), CultureInfo.InvariantCulture).TrimEnd(" "c).Length)))
    End Function
End Class

<SqliteFunction(Name:="CONCAT", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Class FnConcat
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        Return String.Concat(a.Select(Function(x) If(IsNul(x), "", Convert.ToString(x, CultureInfo.InvariantCulture))))
    End Function
End Class

<SqliteFunction(Name:="CHARINDEX", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnCharIndex
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        If IsNul(a(0)) OrElse IsNul(a(1)) Then Return Nothing
        Return CLng(CStr(a(1)).IndexOf(CStr(a(0)), StringComparison.OrdinalIgnoreCase) + 1)
    End Function
End Class

<SqliteFunction(Name:="T_LEFT", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnLeft
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        If IsNul(a(0)) Then Return Nothing
        Dim s As String = Convert.ToString(a(0), CultureInfo.InvariantCulture)
        Return s.Substring(0, Math.Min(s.Length, CInt(a(1))))
    End Function
End Class

<SqliteFunction(Name:="T_RIGHT", Arguments:=2, FuncType:=FunctionType.Scalar)>
Class FnRight
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        If IsNul(a(0)) Then Return Nothing
        Dim s As String = Convert.ToString(a(0), CultureInfo.InvariantCulture)
        Return s.Substring(s.Length - Math.Min(s.Length, CInt(a(1))))
    End Function
End Class

<SqliteFunction(Name:="YEAR", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnYear
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Dt(a(0)).Value.Year)))
    End Function
End Class

<SqliteFunction(Name:="MONTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnMonth
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Dt(a(0)).Value.Month)))
    End Function
End Class

<SqliteFunction(Name:="DAY", Arguments:=1, FuncType:=FunctionType.Scalar)>
Class FnDay
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
        Return If(IsNul(a(0)), Nothing, CObj(CLng(Dt(a(0)).Value.Day)))
    End Function
End Class

<SqliteFunction(Name:="DATEADD", Arguments:=3, FuncType:=FunctionType.Scalar)>
Class FnDateAdd
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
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
    Inherits SqliteFunction
    Public Overrides Function Invoke(a As Object()) As Object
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
' YMD): the date columns of schema.sql compare by their digits.
<SqliteFunction(Name:="FECHA", FuncType:=FunctionType.Collation)>
Class FnFecha
    Inherits SqliteFunction
    Public Overrides Function Compare(a As String, b As String) As Integer
        Return String.CompareOrdinal(Regex.Replace(a, "\D", ""), Regex.Replace(b, "\D", ""))
    End Function
End Class
