' Stand-in for SQL Server, for this program's own use only.
' Engine.vb: one database (an SQLite file) for one connection. Runs the program's T-SQL through
' Mono.Data.Sqlite, translating only what the program sends and SQLite reads otherwise:
' CREATE DATABASE, sp_help, nvarchar(MAX), '...' + @p, bit = 'true'/'false', RIGHT(x, n),
' DELETE ... FROM ... INNER JOIN, strings compared with datetime columns and ints compared with
' nvarchar columns. Datetimes are stored as text 'yyyy-MM-dd HH:mm:ss.fff', which sorts and
' compares as dates.
Class Engine
    Public FmtOnly, NoBrowse As Boolean
    Private ReadOnly con As SqliteConnection
    Private schemaVersion As Long = -1
    Private ReadOnly dateColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly bitColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly textColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private Const Lit = "'(?:[^']|'')*'"
    Private Const DateFormat = "yyyy-MM-dd HH:mm:ss.fff"

    Sub New(file As String)
        con = New SqliteConnection("Data Source=" & file)
        con.Open()
    End Sub

    Sub Close()
        con.Close()
    End Sub

    ' The file of a database: master is always there, any other only when its file exists.
    Shared Function FileOf(name As String) As String
        If name = "" OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.StartsWith(".") Then Return Nothing
        For Each f In Directory.GetFiles(DataFolder, "*.sqlite")
            If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        If String.Equals(name, "master", StringComparison.OrdinalIgnoreCase) Then Return Path.Combine(DataFolder, "master.sqlite")
        Return Nothing
    End Function

    Sub RunBatch(sql As String, w As Tokens)
        Run(Split(sql), New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), w, False)
    End Sub

    Sub RunProc(name As String, args As List(Of KeyValuePair(Of String, Object)), w As Tokens)
        ' Only sp_executesql runs in this stub; any other procedure name, including system
        ' procedures SQL Server would find, gets error 2812.
        If Not String.Equals(name, "sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse args.Count = 0 Then
            w.ErrorToken(2812, 16, "Could not find stored procedure '" & name & "'.")
            w.Done(&HFE, 2, 0, 0)
            Return
        End If
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' The first two arguments are the statement text and its parameter declarations. The
        ' declarations are ignored here, so a parameter's type comes only from its value, unlike
        ' SQL Server, which types parameters by those declarations.
        For Each a In args.Skip(2) : values(a.Key) = a.Value : Next
        ' SET options made inside sp_executesql last only as long as it runs, as in SQL Server
        Dim saved = {FmtOnly, NoBrowse}
        Run(Split(CStr(args(0).Value)), values, w, True)
        FmtOnly = saved(0) : NoBrowse = saved(1)
    End Sub

    ' Statements of a batch: split at ';' and around the SET FMTONLY / NO_BROWSETABLE that the client
    ' wraps round a command when it asks for schema only or key information.
    Private Shared Function Split(sql As String) As List(Of String)
        Dim marked = Outside(sql, "(?<sep>;)|\bSET\s+(?:FMTONLY|NO_BROWSETABLE)\s+(?:ON|OFF)\b",
                             Function(m) If(m.Groups("sep").Success, vbNullChar, vbNullChar & m.Value & vbNullChar))
        Return marked.Split(ChrW(0)).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToList()
    End Function

    Private Sub Run(statements As List(Of String), values As Dictionary(Of String, Object), w As Tokens, rpc As Boolean)
        Dim done = If(rpc, &HFF, &HFD)
        For i = 0 To statements.Count - 1
            Try
                RunOne(statements(i), values, w, done, If(rpc OrElse i < statements.Count - 1, 1, 0))
            Catch ex As Exception
                Dim f = Failure.FromException(ex)
                Log("error " & f.Number & ": " & f.Message)
                w.ErrorToken(f.Number, f.Severity, f.Message)
                w.Done(If(rpc, &HFE, &HFD), 2, 0, 0)
                Return
            End Try
        Next
        If rpc Then
            ' The return status is always 0 in this stub.
            w.B(&H79) : w.U32(0) ' return status
            w.Done(&HFE, 0, 0, 0)
        ElseIf statements.Count = 0 Then
            w.Done(&HFD, 0, 0, 0)
        End If
    End Sub

    Private Sub RunOne(s As String, values As Dictionary(Of String, Object), w As Tokens, done As Integer, more As Integer)
        Dim m = Regex.Match(s, "^SET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)$", RegexOptions.IgnoreCase)
        If m.Success Then
            Dim value = m.Groups(2).Value.ToUpperInvariant() = "ON"
            If m.Groups(1).Value.ToUpperInvariant() = "FMTONLY" Then FmtOnly = value Else NoBrowse = value
            w.Done(done, more, 0, 0)
            Return
        End If
        m = Regex.Match(s, "^CREATE\s+DATABASE\s+\[?([^\]\s]+)\]?$", RegexOptions.IgnoreCase)
        If m.Success Then
            Dim name = m.Groups(1).Value
            If FileOf(name) IsNot Nothing Then Throw New Failure(1801, "Database '" & name & "' already exists. Choose a different database name.")
            If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Throw New Failure(102, "Incorrect syntax near '" & name & "'.")
            If Not FmtOnly Then
                Using c As New SqliteConnection("Data Source=" & Path.Combine(DataFolder, name & ".sqlite"))
                    c.Open()
                    Using cmd As New SqliteCommand("PRAGMA user_version = 1", c) : cmd.ExecuteNonQuery() : End Using
                End Using
            End If
            w.Done(done, more, 0, 0)
            Return
        End If
        ' Only the table list comes back here, every row with Owner fixed to 'dbo' and Object_type
        ' to 'user table', unlike SQL Server, which returns further result sets.
        If Regex.IsMatch(s, "^(EXEC(UTE)?\s+)?sp_help$", RegexOptions.IgnoreCase) Then
            ' the table list, as sp_help gives it first
            s = "SELECT name AS Name, 'dbo' AS Owner, 'user table' AS Object_type FROM sqlite_master" &
                " WHERE type = 'table' AND name NOT LIKE 'sqlite%' ORDER BY name"
        Else
            s = Translate(s, values)
        End If
        Dim verb = Regex.Match(s, "^\w+").Value.ToUpperInvariant()
        If verb = "SELECT" Then
            RunSelect(s, values, w, done, more)
            Return
        End If
        If FmtOnly Then
            w.Done(done, more, 0, 0)
            Return
        End If
        Dim n As Integer
        Using cmd = Command(s, values)
            n = cmd.ExecuteNonQuery()
        End Using
        Dim cur = Array.IndexOf({"INSERT", "DELETE", "UPDATE"}, verb)
        If cur >= 0 Then w.Done(done, more Or &H10, &HC3 + cur, n) Else w.Done(done, more, 0, 0)
    End Sub

    ' ---- translation of the T-SQL that the program sends ----
    Private Function Translate(s As String, values As Dictionary(Of String, Object)) As String
        RefreshSchema()
        s = Regex.Replace(s, "\b(n?varchar)\s*\(\s*max\s*\)", "$1(-1)", RegexOptions.IgnoreCase)
        ' DELETE FROM t FROM t AS a INNER JOIN ... WHERE ...  ->  DELETE FROM t WHERE rowid IN (SELECT a.rowid ...)
        Dim m = Regex.Match(s, "^DELETE\s+(?:FROM\s+)?\[?([\w]+)\]?\s+FROM\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If m.Success Then
            Dim table = m.Groups(1).Value
            Dim tableAlias = Regex.Match(m.Groups(2).Value, "^\[?" & table & "\]?\s+(?:AS\s+)?(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
            If tableAlias = "" OrElse Regex.IsMatch(tableAlias, "^(INNER|LEFT|RIGHT|JOIN|CROSS|WHERE)$", RegexOptions.IgnoreCase) Then tableAlias = table
            s = "DELETE FROM " & table & " WHERE rowid IN (SELECT " & tableAlias & ".rowid FROM " & m.Groups(2).Value & ")"
        End If
        ' string concatenation with +
        s = Outside(s, "(?<a>" & Lit & "\s*)\+|\+(?<b>\s*" & Lit & ")",
                    Function(x) If(x.Groups("a").Success, x.Groups("a").Value & "||", "||" & x.Groups("b").Value))
        ' RIGHT(x, n)
        s = Outside(s, "\bRIGHT\s*\(\s*(?<x>[^,()']+?)\s*,\s*(?<n>\d+)\s*\)", Function(x) "substr(" & x.Groups("x").Value & ", -" & x.Groups("n").Value & ")")
        ' a bit compared with 'true' or 'false'
        s = Outside(s, "(?<c>[\w.\[\]]+)\s*(?<op>=|<>|!=)\s*'(?<v>true|false)'",
                    Function(x) If(bitColumns.Contains(LastPart(x.Groups("c").Value)),
                                   x.Groups("c").Value & " " & x.Groups("op").Value & " " & If(x.Groups("v").Value.ToLowerInvariant() = "true", "1", "0"),
                                   x.Value))
        ' an nvarchar column compared with an int is read as an int, as SQL Server does
        s = Outside(s, "(?<c>[\w.\[\]@]+)\s*(?<op>=|<>|!=|<=|>=|<|>)\s*(?<v>@\w+|-?\d+(?![\w.]))",
                    Function(x)
                        Dim c = x.Groups("c").Value, v = x.Groups("v").Value
                        If c.StartsWith("@") OrElse Not textColumns.Contains(LastPart(c)) Then Return x.Value
                        If v.StartsWith("@") AndAlso Not (values.ContainsKey(v) AndAlso (TypeOf values(v) Is Integer OrElse TypeOf values(v) Is Long)) Then Return x.Value
                        Return "CAST(" & c & " AS INTEGER) " & x.Groups("op").Value & " " & v
                    End Function)
        Return s
    End Function

    Private Shared Function Outside(s As String, pattern As String, f As Func(Of Match, String)) As String
        Return Regex.Replace(s, pattern & "|(?<lit>" & Lit & ")", Function(m) If(m.Groups("lit").Success, m.Value, f(m)), RegexOptions.IgnoreCase)
    End Function

    Private Shared Function LastPart(name As String) As String
        Return name.Substring(name.LastIndexOf("."c) + 1).Trim("["c, "]"c)
    End Function

    ' Which columns are datetime and bit, from the declared types (PRAGMA table_info).
    Private Sub RefreshSchema()
        Dim version As Long
        Using cmd As New SqliteCommand("PRAGMA schema_version", con) : version = CLng(cmd.ExecuteScalar()) : End Using
        If version = schemaVersion Then Return
        schemaVersion = version
        dateColumns.Clear() : bitColumns.Clear() : textColumns.Clear()
        Dim tables As New List(Of String)
        Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table'", con), rd = cmd.ExecuteReader()
            While rd.Read() : tables.Add(rd.GetString(0)) : End While
        End Using
        For Each t In tables
            Using cmd As New SqliteCommand("PRAGMA table_info(""" & t.Replace("""", """""") & """)", con), rd = cmd.ExecuteReader()
                While rd.Read()
                    Dim type = rd("type").ToString().ToLowerInvariant()
                    If type.StartsWith("date") Then dateColumns.Add(rd("name").ToString())
                    If type = "bit" Then bitColumns.Add(rd("name").ToString())
                    If type.Contains("char") OrElse type.Contains("text") Then textColumns.Add(rd("name").ToString())
                End While
            End Using
        Next
    End Sub

    ' The command with the parameters that the statement names; a string compared with a datetime
    ' column is read as a date, as SQL Server does.
    Private Function Command(s As String, values As Dictionary(Of String, Object)) As SqliteCommand
        Dim asDate As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Outside(s, "(?<a>[\w.\[\]@]+)\s*(?:=|<>|!=|<=|>=|<|>)\s*(?<b>[\w.\[\]@]+)",
                Function(x)
                    Dim a = x.Groups("a").Value, b = x.Groups("b").Value
                    If b.StartsWith("@") AndAlso dateColumns.Contains(LastPart(a)) Then asDate.Add(b)
                    If a.StartsWith("@") AndAlso dateColumns.Contains(LastPart(b)) Then asDate.Add(a)
                    Return x.Value
                End Function)
        Dim cmd As New SqliteCommand(s, con)
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each m As Match In Regex.Matches(s, Lit & "|(?<p>@\w+)")
            Dim name = m.Groups("p").Value
            If name = "" OrElse Not seen.Add(name) Then Continue For
            If Not values.ContainsKey(name) Then Throw New Failure(137, "Must declare the scalar variable """ & name & """.")
            Dim v = values(name)
            If TypeOf v Is Boolean Then
                v = If(CBool(v), 1L, 0L)
            ElseIf TypeOf v Is DateTime Then
                v = CDate(v).ToString(DateFormat, CultureInfo.InvariantCulture)
            ElseIf TypeOf v Is String AndAlso asDate.Contains(name) Then
                Dim d As DateTime
                ' Strings are parsed as dates with the invariant culture here, unlike SQL Server,
                ' where SET DATEFORMAT and the session language decide how ambiguous strings are
                ' read.
                If Not DateTime.TryParse(CStr(v), CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then
                    Throw New Failure(241, "Conversion failed when converting date and/or time from character string.")
                End If
                v = d.ToString(DateFormat, CultureInfo.InvariantCulture)
            ElseIf TypeOf v Is Decimal Then
                ' Decimal parameters are sent as doubles here, unlike SQL Server, which keeps
                ' decimal values exact.
                v = CDbl(v)
            End If
            cmd.Parameters.AddWithValue(name, v)
        Next
        Return cmd
    End Function

    ' ---- SELECT: column metadata from the declared types, base tables and keys for the builder ----
    Private Sub RunSelect(s As String, values As Dictionary(Of String, Object), w As Tokens, done As Integer, more As Integer)
        Dim rows As New List(Of Object())
        Dim cols As New List(Of Column)
        Using cmd = Command(s, values), rd = cmd.ExecuteReader(If(NoBrowse, CommandBehavior.KeyInfo, CommandBehavior.Default))
            Dim schema = rd.GetSchemaTable()
            ' Under FMTONLY the SELECT still runs here, and one row is read to type expression
            ' columns though none is sent; SQL Server returns only metadata without running the
            ' query.
            While (Not FmtOnly OrElse rows.Count = 0) AndAlso rd.Read()
                Dim row(rd.FieldCount - 1) As Object
                For i = 0 To row.Length - 1
                    Try
                        row(i) = rd.GetValue(i)
                    Catch ex As Exception ' a stored value that does not fit the declared type
                        ' A value whose stored type differs from the column's declared type is
                        ' returned as text, whereas SQL Server would have rejected such a value
                        ' when it was stored.
                        row(i) = rd.GetString(i)
                    End Try
                Next
                rows.Add(row)
            End While
            For i = 0 To rd.FieldCount - 1
                Dim k = i
                cols.Add(New Column(schema.Rows(k), rows.Select(Function(r) r(k)).FirstOrDefault(Function(v) Not IsDBNull(v)),
                                    rows.Any(Function(r) IsDBNull(r(k)))))
            Next
        End Using
        Column.WriteMetadata(cols, w, NoBrowse)
        If Not FmtOnly Then
            For Each row In rows
                w.B(&HD1)
                For i = 0 To cols.Count - 1 : cols(i).WriteValue(row(i), w) : Next
            Next
        End If
        w.Done(done, more Or If(FmtOnly, 0, &H10), &HC1, If(FmtOnly, 0, rows.Count))
    End Sub
End Class

' One column of a result: its TDS type (nvarchar(n), int, bit, datetime, float), base table and key.
Class Column
    Public Name, Kind, Table, BaseName As String
    Public Size As Integer
    Public Nullable, IsKey, IsHidden, IsExpression As Boolean

    Sub New(r As DataRow, sample As Object, hasNull As Boolean)
        Name = r("ColumnName").ToString()
        Dim decl = r("DataTypeName").ToString().ToLowerInvariant()
        Size = If(IsDBNull(r("ColumnSize")), -1, CInt(r("ColumnSize")))
        Nullable = hasNull OrElse Not r("AllowDBNull").Equals(False)
        IsKey = r("IsKey").Equals(True)
        IsHidden = r("IsHidden").Equals(True)
        Table = r("BaseTableName").ToString()
        BaseName = r("BaseColumnName").ToString()
        IsExpression = Table = "" OrElse BaseName = ""
        ' An expression column's type is guessed from its first non-null value, so an expression
        ' that yields only nulls is sent as nvarchar(4000), whereas SQL Server types it from the
        ' expression itself.
        If decl = "" Then ' an expression: COUNT(*), RIGHT, CASE
            If TypeOf sample Is Long OrElse TypeOf sample Is Integer Then
                decl = "int"
            ElseIf TypeOf sample Is Double Then
                decl = "float"
            ElseIf TypeOf sample Is Boolean Then
                decl = "bit"
            ElseIf TypeOf sample Is DateTime Then
                decl = "datetime"
            Else
                decl = "nvarchar" : Size = 4000
            End If
        End If
        If decl.Contains("char") OrElse decl.Contains("text") Then
            Kind = "nvarchar"
            If Size <= 0 OrElse Size > 4000 Then Size = -1 ' nvarchar(max)
        ElseIf decl.Contains("int") Then
            Kind = "int"
        ElseIf decl = "bit" Then
            Kind = "bit"
        ElseIf decl.StartsWith("date") Then
            Kind = "datetime"
        ElseIf decl = "float" OrElse decl = "real" OrElse decl.StartsWith("double") Then
            Kind = "float"
        Else
            ' Any other declared type, such as decimal, is sent as nvarchar(max), not as its own
            ' SQL Server type.
            Kind = "nvarchar" : Size = -1
        End If
    End Sub

    Shared Sub WriteMetadata(cols As List(Of Column), w As Tokens, browse As Boolean)
        w.B(&H81) : w.U16(cols.Count)
        For Each c In cols
            ' The user type is always 0 here.
            w.U32(0)
            w.U16(If(c.Nullable, 1, 0) Or If(c.IsExpression, 0, 8) Or If(c.IsHidden, &H2000, 0) Or If(c.IsKey, &H4000, 0))
            Select Case c.Kind
                ' Every nvarchar column carries the same collation, whatever the column declares.
                Case "nvarchar" : w.B(&HE7) : w.U16(If(c.Size < 0, &HFFFF, c.Size * 2)) : w.Bytes(Tokens.Collation)
                Case Else ' the client reads a column that is not nullable as the fixed type
                    Dim i = Array.IndexOf({"int", "bit", "datetime", "float"}, c.Kind)
                    If c.Nullable Then w.B({&H26, &H68, &H6F, &H6D}(i)) : w.B({4, 1, 8, 8}(i)) Else w.B({&H38, &H32, &H3D, &H3E}(i))
            End Select
            w.BVarChar(c.Name)
        Next
        If Not browse Then Return
        ' TABNAME and COLINFO: base table, base column, key and hidden columns
        Dim tables = cols.Where(Function(c) Not c.IsExpression).Select(Function(c) c.Table).Distinct().ToList()
        Dim t As New Tokens()
        For Each tn In tables : t.B(1) : t.UsVarChar(tn) : Next
        w.Token(&HA4, t)
        Dim ci As New Tokens()
        For i = 0 To cols.Count - 1
            Dim c = cols(i)
            Dim different = Not c.IsExpression AndAlso c.BaseName <> c.Name
            ci.B(i + 1) : ci.B(If(c.IsExpression, 0, tables.IndexOf(c.Table) + 1))
            ci.B(If(c.IsExpression, 4, 0) Or If(c.IsKey, 8, 0) Or If(c.IsHidden, &H10, 0) Or If(different, &H20, 0))
            If different Then ci.BVarChar(c.BaseName)
        Next
        w.Token(&HA5, ci)
    End Sub

    Sub WriteValue(v As Object, w As Tokens)
        Dim isNull = v Is Nothing OrElse IsDBNull(v)
        Select Case Kind
            Case "nvarchar"
                Dim data = If(isNull, Nothing, Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture)))
                If Size >= 0 Then
                    If isNull Then w.U16(&HFFFF) Else w.U16(data.Length) : w.Bytes(data)
                ElseIf isNull Then
                    w.U64(-1)
                Else ' PLP: total length, one chunk, terminator
                    w.U64(data.Length)
                    If data.Length > 0 Then w.U32(data.Length) : w.Bytes(data)
                    w.U32(0)
                End If
            Case Else
                If isNull Then w.B(0) : Return
                If Nullable Then w.B(If(Kind = "int", 4, If(Kind = "bit", 1, 8)))
                Select Case Kind
                    Case "int" : w.U32(Convert.ToInt32(v))
                    Case "bit" : w.B(If(Convert.ToBoolean(v), 1, 0))
                    Case "datetime" : w.SqlDateTime(Convert.ToDateTime(v, CultureInfo.InvariantCulture))
                    Case "float" : w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v)))
                End Select
        End Select
    End Sub
End Class

' An error as SQL Server numbers it; SQLite's own errors are mapped to the nearest.
Class Failure
    Inherits Exception
    Public Number, Severity As Integer

    Sub New(number As Integer, message As String, Optional severity As Integer = 16)
        MyBase.New(message)
        Me.Number = number : Me.Severity = severity
    End Sub

    Shared Function FromException(ex As Exception) As Failure
        If TypeOf ex Is Failure Then Return ex
        Dim m = ex.Message, x As Match
        x = Regex.Match(m, "no such table: (?:\w+\.)?(\S+)")
        If x.Success Then Return New Failure(208, "Invalid object name '" & x.Groups(1).Value & "'.")
        x = Regex.Match(m, "no such column: (\S+)")
        If x.Success Then Return New Failure(207, "Invalid column name '" & LastOf(x.Groups(1).Value) & "'.")
        x = Regex.Match(m, "table (\S+) already exists")
        If x.Success Then Return New Failure(2714, "There is already an object named '" & x.Groups(1).Value & "' in the database.")
        x = Regex.Match(m, "UNIQUE constraint failed: (\w+)\.")
        ' The constraint name is built as PK_ plus the table name, even when the violated
        ' constraint is a unique index or has another name.
        If x.Success Then Return New Failure(2627, "Violation of PRIMARY KEY constraint 'PK_" & x.Groups(1).Value & "'. Cannot insert duplicate key in object 'dbo." & x.Groups(1).Value & "'.", 14)
        x = Regex.Match(m, "near ""([^""]*)"": syntax error|(incomplete input|syntax error)")
        If x.Success Then Return New Failure(102, "Incorrect syntax near '" & x.Groups(1).Value & "'.", 15)
        ' Any other SQLite error is reported as number 50000 with SQLite's own message text.
        Return New Failure(50000, m.Replace(vbLf, " ").Trim())
    End Function

    Private Shared Function LastOf(s As String) As String
        Return s.Substring(s.LastIndexOf("."c) + 1)
    End Function
End Class
