' Stand-in for Microsoft SQL Server: T-SQL tokens, statement splitting, the few rewrites that
' let SQLite run the project's T-SQL, and the T-SQL functions it calls.

''' <summary>A token: Kind is W (word or [identifier]), S (string), N (number), V (@variable) or P (punctuation).</summary>
Public Class Tok
    Public ReadOnly Kind As Char
    Public ReadOnly Text As String

    Public Sub New(kind As Char, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    ''' <summary>Upper-case text of a word; other tokens as they are.</summary>
    Public ReadOnly Property U As String
        Get
            Return If(Kind = "W"c, Text.ToUpperInvariant(), Text)
        End Get
    End Property
End Class

Public Module TSql
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim t As New List(Of Tok)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                Dim e = sql.IndexOf(vbLf, i)
                i = If(e < 0, n, e + 1)
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim st = i
                i = Closing(sql, i + 1, "'"c)
                If i >= n Then Throw New SqlError(105, "Unclosed quotation mark after the character string '" & sql.Substring(st + 1) & "'.", 15)
                i += 1
                t.Add(New Tok("S"c, sql.Substring(st, i - st)))
            ElseIf c = "["c OrElse c = """"c Then
                Dim st = i
                i = Math.Min(Closing(sql, i + 1, If(c = "["c, "]"c, """"c)) + 1, n)
                t.Add(New Tok("W"c, sql.Substring(st, i - st)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                Dim st = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_@#$".IndexOf(sql(i)) >= 0)
                    i += 1
                End While
                t.Add(New Tok(If(c = "@"c, "V"c, "W"c), sql.Substring(st, i - st)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim st = i
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "."c)
                    i += 1
                End While
                t.Add(New Tok("N"c, sql.Substring(st, i - st)))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                Dim len = If(Array.IndexOf({"<=", ">=", "<>", "!=", "||", "!<", "!>"}, two) >= 0, 2, 1)
                t.Add(New Tok("P"c, sql.Substring(i, len)))
                i += len
            End If
        End While
        Return t
    End Function

    ''' <summary>Index of the closing quote q from i on; a doubled q is an escaped one.</summary>
    Private Function Closing(sql As String, i As Integer, q As Char) As Integer
        While i < sql.Length
            If sql(i) = q Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = q Then
                    i += 2
                    Continue While
                End If
                Return i
            End If
            i += 1
        End While
        Return sql.Length
    End Function

    ''' <summary>
    ''' Splits a batch into statements, on ";" and, as T-SQL does, where a keyword starts a new
    ''' statement. CREATE/ALTER PROCEDURE takes the rest of the batch as its body.
    ''' </summary>
    Public Function SplitStatements(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth = 0
        For i = 0 To toks.Count - 1
            Dim tk = toks(i)
            If depth = 0 AndAlso tk.Text = ";" Then
                If cur.Count > 0 Then res.Add(cur)
                cur = New List(Of Tok)
                Continue For
            End If
            If depth = 0 AndAlso cur.Count > 0 AndAlso StartsStatement(cur, tk) Then
                res.Add(cur)
                cur = New List(Of Tok)
            End If
            If tk.Text = "(" Then depth += 1
            If tk.Text = ")" Then depth = Math.Max(0, depth - 1)
            cur.Add(tk)
            If cur.Count = 2 AndAlso (cur(0).U = "CREATE" OrElse cur(0).U = "ALTER") AndAlso (tk.U = "PROC" OrElse tk.U = "PROCEDURE") Then
                cur.AddRange(toks.Skip(i + 1))
                Exit For
            End If
        Next
        If cur.Count > 0 Then res.Add(cur)
        Return res
    End Function

    Private Function StartsStatement(cur As List(Of Tok), tk As Tok) As Boolean
        If tk.Kind <> "W"c Then Return False
        Dim first = cur(0).U, prev = cur(cur.Count - 1).U
        If prev = "ON" OrElse prev = "FOR" OrElse prev = "," Then Return False
        Select Case tk.U
            Case "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "USE", "BACKUP", "RESTORE", "DECLARE", "EXEC", "EXECUTE", "TRUNCATE", "PRINT"
                Return True
            Case "ALTER"
                Return Not (first = "ALTER" AndAlso cur.Count > 1 AndAlso cur(1).U = "TABLE")
            Case "SELECT"
                If Array.IndexOf({"UNION", "ALL", "EXCEPT", "INTERSECT", "AS"}, prev) >= 0 Then Return False
                Return Not (first = "INSERT" AndAlso Not cur.Exists(Function(x) x.U = "VALUES"))
            Case "SET"
                Return first <> "UPDATE" AndAlso first <> "ALTER" AndAlso prev <> "DELETE" AndAlso prev <> "UPDATE"
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Turns one T-SQL statement into SQLite text: drops "dbo.", lower-cases @variables (listed
    ''' in vars), passes CONVERT's type and DATEPART's part as strings, maps RIGHT,
    ''' (max) sizes, DELETE/INSERT without FROM/INTO, and + next to a string literal.
    ''' </summary>
    Public Function ToSqlite(s As List(Of Tok), vars As List(Of String)) As String
        Dim o As New List(Of String)
        Dim i = 0, n = s.Count
        While i < n
            Dim tk = s(i), u = tk.U
            Dim nx = If(i + 1 < n, s(i + 1).Text, "")
            If tk.Kind = "V"c Then
                If u.StartsWith("@@") Then
                    o.Add(If(u.ToUpperInvariant() = "@@IDENTITY", "last_insert_rowid()", If(u.ToUpperInvariant() = "@@ROWCOUNT", "changes()", tk.Text)))
                Else
                    o.Add(tk.Text.ToLowerInvariant())
                    vars.Add(tk.Text.ToLowerInvariant())
                End If
                i += 1
                Continue While
            End If
            If tk.Kind = "W"c Then
                If u = "DBO" AndAlso nx = "." Then
                    i += 2
                    Continue While
                End If
                If i = 1 AndAlso s(0).U = "DELETE" AndAlso u <> "FROM" Then o.Add("FROM")
                If i = 1 AndAlso s(0).U = "INSERT" AndAlso u <> "INTO" Then o.Add("INTO")
                If nx = "(" Then
                    Select Case u
                        Case "CONVERT", "DATEPART"
                            Dim j = i + 2, d = 0
                            Dim arg As New StringBuilder
                            While j < n AndAlso Not (d = 0 AndAlso s(j).Text = ",")
                                If s(j).Text = "(" Then d += 1
                                If s(j).Text = ")" Then d -= 1
                                arg.Append(s(j).Text)
                                j += 1
                            End While
                            o.Add(u.ToLowerInvariant() & "_(")
                            o.Add("'" & arg.ToString().Replace("'", "''") & "'")
                            i = j
                            Continue While
                        Case "RIGHT" : o.Add("right_") : i += 1 : Continue While
                    End Select
                End If
                If u = "MAX" AndAlso i >= 2 AndAlso s(i - 1).Text = "(" AndAlso nx = ")" AndAlso Array.IndexOf({"VARCHAR", "NVARCHAR", "VARBINARY"}, s(i - 2).U) >= 0 Then
                    o.Add("2147483647")
                    i += 1
                    Continue While
                End If
            End If
            If tk.Text = "+" AndAlso ((i > 0 AndAlso s(i - 1).Kind = "S"c) OrElse (i + 1 < n AndAlso s(i + 1).Kind = "S"c)) Then
                o.Add("||")
            Else
                o.Add(tk.Text)
            End If
            i += 1
        End While
        Return String.Join(" ", o)
    End Function

    ''' <summary>An object name without brackets, quotes or schema ("[dbo].[X]" gives "X").</summary>
    Public Function ObjectName(s As List(Of Tok), ByRef i As Integer) As String
        Dim name = ""
        While i < s.Count AndAlso s(i).Kind = "W"c
            name = Unquote(s(i).Text)
            i += 1
            If i < s.Count AndAlso s(i).Text = "." Then i += 1 Else Exit While
        End While
        Return name
    End Function

    Public Function Unquote(t As String) As String
        If t.StartsWith("[") Then Return t.Substring(1, Math.Max(0, t.Length - 2)).Replace("]]", "]")
        If t.StartsWith("""") Then Return t.Substring(1, Math.Max(0, t.Length - 2)).Replace("""""", """")
        If t.StartsWith("'") Then Return t.Substring(1, Math.Max(0, t.Length - 2)).Replace("''", "'")
        Return t
    End Function

    ''' <summary>The value of a literal token (string, number or NULL), e.g. a parameter default.</summary>
    Public Function Literal(t As Tok, negative As Boolean) As Object
        If t.Kind = "S"c Then Return Unquote(t.Text)
        If t.Kind = "N"c Then
            Dim l As Long
            If Long.TryParse(t.Text, NumberStyles.Integer, Inv, l) Then Return If(negative, -l, l)
            Dim d = Double.Parse(t.Text, Inv)
            Return If(negative, -d, d)
        End If
        If t.U = "NULL" Then Return Nothing
        Throw New SqlError(102, "Incorrect syntax near '" & t.Text & "'.", 15)
    End Function

    ''' <summary>A value converted to a declared T-SQL type (parameters of procedures).</summary>
    Public Function Coerce(v As Object, type As String) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Select Case type.ToUpperInvariant()
            Case "INT", "BIGINT", "SMALLINT", "TINYINT"
                If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
                If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
                Return Convert.ToInt64(v, Inv)
            Case "BIT"
                ' Any string other than "true" or "1" gives 0 here, so '2' and 'abc' both become
                ' 0. SQL Server turns '2' into 1 and raises a conversion error for 'abc'.
                If TypeOf v Is String Then Return If(CStr(v).Equals("true", StringComparison.OrdinalIgnoreCase) OrElse CStr(v) = "1", 1L, 0L)
                Return If(Convert.ToDouble(v, Inv) <> 0, 1L, 0L)
            Case "FLOAT", "REAL", "DECIMAL", "NUMERIC", "MONEY"
                Return Convert.ToDouble(v, Inv)
            Case "VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "TEXT", "NTEXT"
                Return Text(v)
        End Select
        Return v
    End Function

    ''' <summary>A value as SQL Server shows it as text.</summary>
    Public Function Text(v As Object) As String
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Byte() Then Return "0x" & BitConverter.ToString(DirectCast(v, Byte())).Replace("-", "")
        Return Convert.ToString(v, Inv)
    End Function

    Public Function ToDate(v As Object) As DateTime
        If TypeOf v Is DateTime Then Return CDate(v)
        Return DateTime.Parse(CStr(v), Inv)
    End Function

    Private Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Public Sub RegisterFunctions()
        For Each t In {GetType(GetDateFn), GetType(ConvertFn), GetType(DatePartFn), GetType(RightFn), GetType(PersianDateFn)}
            SqliteFunction.RegisterFunction(t)
        Next
    End Sub

    <SqliteFunction(Name:="getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class GetDateFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            ' GETDATE returns its value as text, formatted by Text, in this stub. SQL Server
            ' returns a datetime value.
            Return Text(DateTime.Now)
        End Function
    End Class

    ''' <summary>CONVERT(type, value[, style]); the type comes in as a string (see ToSqlite).</summary>
    <SqliteFunction(Name:="convert_", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Public Class ConvertFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim v = args(1)
            If IsNull(v) Then Return DBNull.Value
            Dim m = Regex.Match(CStr(args(0)).ToUpperInvariant(), "^(\w+)(?:\((\w+)\))?")
            Dim type = m.Groups(1).Value
            Select Case type
                Case "DATETIME", "SMALLDATETIME", "DATETIME2" : Return Text(ToDate(v))
                Case "DATE" : Return ToDate(v).ToString("yyyy-MM-dd", Inv)
                Case "VARBINARY", "BINARY" : Return If(TypeOf v Is Byte(), v, Encoding.UTF8.GetBytes(Text(v)))
                Case "VARCHAR", "NVARCHAR", "CHAR", "NCHAR"
                    Dim s As String = Nothing
                    Dim d As DateTime
                    If args.Length > 2 AndAlso Not IsNull(args(2)) AndAlso (TypeOf v Is DateTime OrElse DateTime.TryParse(CStr(v), Inv, DateTimeStyles.None, d)) Then
                        Dim fmt As String = Nothing
                        ' Only the styles listed here are honoured. Any other style falls back to
                        ' Text(v) in this stub, while SQL Server formats many more styles and
                        ' rejects unknown ones with an error.
                        Select Case CInt(args(2))
                            Case 101 : fmt = "MM/dd/yyyy"
                            Case 103 : fmt = "dd/MM/yyyy"
                            Case 108, 8 : fmt = "HH:mm:ss"
                            Case 111 : fmt = "yyyy/MM/dd"
                            Case 112 : fmt = "yyyyMMdd"
                            Case 120 : fmt = "yyyy-MM-dd HH:mm:ss"
                            Case 121 : fmt = "yyyy-MM-dd HH:mm:ss.fff"
                            Case 23 : fmt = "yyyy-MM-dd"
                        End Select
                        If fmt IsNot Nothing Then s = ToDate(v).ToString(fmt, Inv)
                    End If
                    If s Is Nothing Then s = Text(v)
                    Dim size As Integer
                    ' When CONVERT names a character type without a size, this stub leaves the
                    ' value uncut. SQL Server uses a default length of 30 in that case.
                    If Integer.TryParse(m.Groups(2).Value, size) AndAlso s.Length > size Then s = s.Substring(0, size)
                    Return s
            End Select
            Dim r = Coerce(v, type)
            Return If(r Is Nothing, DBNull.Value, r)
        End Function
    End Class

    ''' <summary>DATEPART(part, date); DW counts Sunday as 1 (SET DATEFIRST 7, the us_english default).</summary>
    <SqliteFunction(Name:="datepart_", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class DatePartFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If IsNull(args(1)) Then Return DBNull.Value
            Dim d = ToDate(args(1))
            Select Case CStr(args(0)).ToUpperInvariant()
                Case "DW", "WEEKDAY" : Return CLng(d.DayOfWeek) + 1
                Case "YY", "YYYY", "YEAR" : Return CLng(d.Year)
                Case "MM", "M", "MONTH" : Return CLng(d.Month)
                Case "DD", "D", "DAY" : Return CLng(d.Day)
                Case "DY", "Y", "DAYOFYEAR" : Return CLng(d.DayOfYear)
                Case "HH", "HOUR" : Return CLng(d.Hour)
                Case "MI", "N", "MINUTE" : Return CLng(d.Minute)
                Case "SS", "S", "SECOND" : Return CLng(d.Second)
            End Select
            ' Only the parts listed above are known in this stub. SQL Server also accepts parts
            ' such as quarter, week and millisecond, which throw here.
            Throw New ArgumentException("'" & CStr(args(0)) & "' is not a recognized datepart option.")
        End Function
    End Class

    <SqliteFunction(Name:="right_", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class RightFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If IsNull(args(0)) OrElse IsNull(args(1)) Then Return DBNull.Value
            Dim s = Text(args(0))
            ' A negative length is treated as 0 and gives an empty string in this stub. SQL Server
            ' raises an invalid length error for RIGHT instead.
            Dim k = Math.Max(0, Math.Min(s.Length, CInt(args(1))))
            Return s.Substring(s.Length - k)
        End Function
    End Class

    ''' <summary>dbo.CalculatePersianDate(date): the solar hijri date as yyyyMMdd.</summary>
    <SqliteFunction(Name:="CalculatePersianDate", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class PersianDateFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If IsNull(args(0)) Then Return DBNull.Value
            Dim d = ToDate(args(0))
            Dim pc As New PersianCalendar()
            Return pc.GetYear(d).ToString("0000") & pc.GetMonth(d).ToString("00") & pc.GetDayOfMonth(d).ToString("00")
        End Function
    End Class
End Module
