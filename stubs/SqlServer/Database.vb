' Part of the SQL Server stand-in: the research database in SQLite, and the few T-SQL forms that the
' program sends and SQLite does not take, rewritten before a statement runs.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Linq
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Enum ColumnType
    NVarChar
    Int
    BigInt
    [Decimal]
    DateTime
End Enum

Public Class Column
    Public Name As String
    Public Type As ColumnType = ColumnType.NVarChar
End Class

Public Class Result
    ''' <summary>Amounts go back as decimal(38, 2), as SQL Server sums decimal(18, 2) columns.</summary>
    Public Const Scale As Byte = 2
    Public ReadOnly Columns As New List(Of Column)
    Public ReadOnly Rows As New List(Of Object())
End Class

Public Class Database
    Private ReadOnly Connection As SqliteConnection

    ''' <summary>
    ''' Runs the script's batches (split at GO lines). Amount columns get SQLite's REAL storage, so
    ''' they and their sums come back as numbers with a fraction, which go out as decimal.
    ''' </summary>
    Public Sub New(script As String)
        SqliteFunction.RegisterFunction(GetType(ConvertFunction))
        SqliteFunction.RegisterFunction(GetType(DateNameFunction))
        SqliteFunction.RegisterFunction(GetType(DatePartFunction))
        SqliteFunction.RegisterFunction(GetType(DateTimeFunction))
        Connection = New SqliteConnection("Data Source=:memory:")
        Connection.Open()
        ' Decimal, numeric and money columns become SQLite REAL here, so amounts are held as
        ' binary floating point, where SQL Server keeps them as exact decimals; a sum such as 0.1
        ' + 0.2 can come back as 0.30000000000000004 instead of 0.30.
        script = Regex.Replace(script, "\b(decimal|numeric)\s*\(\s*\d+\s*,\s*\d+\s*\)|\bmoney\b", "REAL", RegexOptions.IgnoreCase)
        For Each batch In Regex.Split(script, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If batch.Trim() = "" Then Continue For
            Using command As New SqliteCommand(batch, Connection)
                command.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>Runs one statement, parameters bound by name, and reads all its rows.</summary>
    Public Function Execute(sql As String, parameters As Dictionary(Of String, Object)) As Result
        Dim result As New Result
        SyncLock Connection
            Using command As New SqliteCommand(Rewrite(sql), Connection)
                For Each p In parameters
                    command.Parameters.AddWithValue(p.Key, p.Value)
                Next
                Using reader = command.ExecuteReader()
                    For i = 0 To reader.FieldCount - 1
                        result.Columns.Add(New Column With {.Name = reader.GetName(i)})
                    Next
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        reader.GetValues(row)
                        result.Rows.Add(row)
                    End While
                End Using
            End Using
        End SyncLock
        For i = 0 To result.Columns.Count - 1
            Dim index = i
            Dim values = result.Rows.Select(Function(r) r(index)).Where(Function(v) Not TypeOf v Is DBNull).ToList()
            If values.Count = 0 Then Continue For
            ' The reported type comes from the first non-null value of the column, not from its
            ' declared type as in SQL Server, and a column with no non-null value stays NVarChar.
            result.Columns(i).Type = TypeOfValue(values(0))
            If result.Columns(i).Type = ColumnType.Int AndAlso values.Exists(Function(v) Convert.ToInt64(v) > Integer.MaxValue OrElse Convert.ToInt64(v) < Integer.MinValue) Then
                result.Columns(i).Type = ColumnType.BigInt
            End If
        Next
        Return result
    End Function

    ''' <summary>SQL Server's type for a value that SQLite gave back (by declared type, else by storage).</summary>
    Private Shared Function TypeOfValue(value As Object) As ColumnType
        If TypeOf value Is Date Then Return ColumnType.DateTime
        If TypeOf value Is Double OrElse TypeOf value Is Single OrElse TypeOf value Is Decimal Then Return ColumnType.Decimal
        If TypeOf value Is Long OrElse TypeOf value Is Integer OrElse TypeOf value Is Short OrElse TypeOf value Is Byte OrElse TypeOf value Is Boolean Then Return ColumnType.Int
        Return ColumnType.NVarChar
    End Function

    ''' <summary>
    ''' Rewrites [db.]INFORMATION_SCHEMA.COLUMNS, CONVERT, DATENAME, DATEPART, CAST(... AS DATETIME)
    ''' and + between strings into what SQLite takes. Text in quotes and brackets stays as it is.
    ''' </summary>
    Private Shared Function Rewrite(sql As String) As String
        ' This view has only three columns here (TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION), and
        ' any database prefix is dropped, whereas SQL Server's INFORMATION_SCHEMA.COLUMNS also has
        ' columns such as DATA_TYPE.
        sql = Regex.Replace(sql, "\b(\w+\.)?INFORMATION_SCHEMA\.COLUMNS\b",
            "(select m.name as TABLE_NAME, p.name as COLUMN_NAME, p.cid + 1 as ORDINAL_POSITION from sqlite_master m join pragma_table_info(m.name) p where m.type in ('table', 'view'))",
            RegexOptions.IgnoreCase)
        Dim position = 0
        Return RewriteUntil(sql, position, Nothing)
    End Function

    ''' <summary>Copies sql from position up to a top-level stop character (or the end), rewriting on the way.</summary>
    Private Shared Function RewriteUntil(sql As String, ByRef position As Integer, stops As String) As String
        Dim output As New StringBuilder
        Dim lastWasText = False
        While position < sql.Length
            Dim ch = sql(position)
            If stops IsNot Nothing AndAlso stops.IndexOf(ch) >= 0 Then Exit While
            If ch = "'"c OrElse ch = "["c Then
                Dim close = If(ch = "'"c, "'"c, "]"c)
                Dim start = position
                position += 1
                Do While position < sql.Length
                    If sql(position) = close Then
                        If position + 1 < sql.Length AndAlso sql(position + 1) = close Then
                            position += 1
                        Else
                            Exit Do
                        End If
                    End If
                    position += 1
                Loop
                position += 1
                output.Append(sql, start, Math.Min(position, sql.Length) - start)
                lastWasText = ch = "'"c
            ElseIf ch = "("c Then
                position += 1
                output.Append("(").Append(RewriteUntil(sql, position, ")")).Append(")")
                position += 1
                lastWasText = False
            ElseIf Char.IsLetter(ch) OrElse ch = "_"c OrElse ch = "@"c Then
                Dim start = position
                While position < sql.Length AndAlso (Char.IsLetterOrDigit(sql(position)) OrElse sql(position) = "_"c OrElse sql(position) = "@"c OrElse sql(position) = "$"c)
                    position += 1
                End While
                Dim word = sql.Substring(start, position - start)
                Dim afterWord = position
                While position < sql.Length AndAlso Char.IsWhiteSpace(sql(position))
                    position += 1
                End While
                Dim isCall = position < sql.Length AndAlso sql(position) = "("c
                Select Case If(isCall, word.ToUpperInvariant(), "")
                    Case "CONVERT", "DATENAME", "DATEPART"
                        position += 1
                        Dim args = Arguments(sql, position)
                        args(0) = "'" & args(0).Trim() & "'"
                        output.Append("TSQL_").Append(word.ToUpperInvariant()).Append("(").Append(String.Join(", ", args)).Append(")")
                        lastWasText = word.ToUpperInvariant() <> "DATEPART"
                    Case "CAST"
                        position += 1
                        Dim inner = Arguments(sql, position)(0)
                        Dim split = Regex.Match(inner, "^(.*)\s+AS\s+(\w+)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                        If split.Success AndAlso split.Groups(2).Value.ToUpperInvariant() = "DATETIME" Then
                            output.Append("TSQL_DATETIME(").Append(split.Groups(1).Value).Append(")")
                        Else
                            output.Append("CAST(").Append(inner).Append(")")
                        End If
                        lastWasText = False
                    Case Else
                        position = afterWord
                        output.Append(word)
                        lastWasText = False
                End Select
            ElseIf ch = "+"c Then
                position += 1
                Dim rest = sql.Substring(position).TrimStart()
                Dim nextIsText = rest.StartsWith("'") OrElse Regex.IsMatch(rest, "^(CONVERT|DATENAME)\s*\(", RegexOptions.IgnoreCase)
                ' A + becomes SQLite's || only when the left side was a quoted string or a CONVERT
                ' or DATENAME result, or the right side starts with one; between two text columns
                ' it stays +, which SQLite treats as numeric addition, unlike SQL Server's
                ' concatenation.
                output.Append(If(lastWasText OrElse nextIsText, "||", "+"))
                lastWasText = False
            Else
                output.Append(ch)
                position += 1
                If Not Char.IsWhiteSpace(ch) Then lastWasText = False
            End If
        End While
        Return output.ToString()
    End Function

    ''' <summary>The rewritten arguments of a call, position just after its "("; leaves position after ")".</summary>
    Private Shared Function Arguments(sql As String, ByRef position As Integer) As List(Of String)
        Dim list As New List(Of String)
        Do
            list.Add(RewriteUntil(sql, position, ",)"))
            position += 1
        Loop While position <= sql.Length AndAlso sql(position - 1) = ","c
        Return list
    End Function

    Friend Shared Function ToDate(value As Object) As Date
        Return Date.Parse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
    End Function
End Class

''' <summary>CONVERT(type, value[, style]): to text, style 1 of money giving 1,234,567.89.</summary>
<SqliteFunction(Name:="TSQL_CONVERT", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class ConvertFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(args As Object()) As Object
        Dim value = args(1)
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
        ' A target type without CHAR in its name gives the value back unchanged, where SQL Server
        ' would convert it; for example, CONVERT(int, '12') stays the text '12' here.
        If Not CStr(args(0)).ToUpperInvariant().Contains("CHAR") Then Return value
        If args.Length > 2 AndAlso Convert.ToInt32(args(2)) = 1 AndAlso (TypeOf value Is Double OrElse TypeOf value Is Long) Then
            Return Convert.ToDecimal(value).ToString("#,##0.00", CultureInfo.InvariantCulture)
        End If
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function
End Class

''' <summary>DATENAME(MONTH | YEAR, date): the month's English name, or the year, as text.</summary>
<SqliteFunction(Name:="TSQL_DATENAME", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class DateNameFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(args As Object()) As Object
        If args(1) Is Nothing OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
        Dim moment = Database.ToDate(args(1))
        ' Any date part but MONTH gives the year here, while SQL Server's DATENAME also takes
        ' parts such as DAY and WEEKDAY.
        If CStr(args(0)).ToUpperInvariant() = "MONTH" Then Return moment.ToString("MMMM", CultureInfo.InvariantCulture)
        Return moment.Year.ToString(CultureInfo.InvariantCulture)
    End Function
End Class

''' <summary>DATEPART(MONTH | YEAR, date) as a number.</summary>
<SqliteFunction(Name:="TSQL_DATEPART", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class DatePartFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(args As Object()) As Object
        If args(1) Is Nothing OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
        Dim moment = Database.ToDate(args(1))
        ' As in DATENAME, any part but MONTH gives the year, unlike SQL Server's DATEPART, which
        ' has its own number for each part.
        Return CLng(If(CStr(args(0)).ToUpperInvariant() = "MONTH", moment.Month, moment.Year))
    End Function
End Class

''' <summary>CAST(text AS DATETIME), for example 'July 1900', as yyyy-MM-dd HH:mm:ss text.</summary>
<SqliteFunction(Name:="TSQL_DATETIME", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class DateTimeFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(args As Object()) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
        Return Database.ToDate(args(0)).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function
End Class
