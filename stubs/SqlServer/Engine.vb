' Stand-in for Microsoft SQL Server: runs the T-SQL the Avt programs send on SQLite (one file per catalog),
' rewriting what SQLite can't run and typing results as SQL Server does.

Public Class SqlErr
    Inherits Exception
    Public Num As Integer
    Sub New(n As Integer, msg As String)
        MyBase.New(msg) : Num = n
    End Sub
End Class

''' <summary>Result column type: S string (Pad: char(n)), I int, D decimal(P,Sc), T datetime, F float.</summary>
Public Class ColT
    Public Kind As Char, Len As Integer, Pad As Boolean, P As Byte, Sc As Byte
    Sub New(k As Char, Optional n As Integer = 0, Optional pd As Boolean = False, Optional pr As Integer = 38, Optional s As Integer = 0)
        Kind = k : Len = n : Pad = pd : Sc = CByte(Math.Min(s, 38)) : P = CByte(Math.Min(38, Math.Max(pr, Sc + 1)))
    End Sub
    Shared Function FromDecl(decl As String) As ColT
        If String.IsNullOrWhiteSpace(decl) Then Return Nothing
        Dim m = Regex.Match(decl.ToLowerInvariant, "^\s*""?(\w+)""?\s*(?:\(\s*(\d+|max)\s*(?:,\s*(\d+))?\s*\))?")
        Dim n = m.Groups(1).Value, a = CInt(Val(m.Groups(2).Value)), b = CInt(Val(m.Groups(3).Value))
        ' money and smallmoney are reported as decimal(19,4), bit as int, real as float, and date,
        ' smalldatetime and datetime2 as datetime, whereas SQL Server keeps each as its own type.
        ' varchar-like columns come out unpadded with no length.
        Select Case n
            Case "char", "nchar" : Return New ColT("S"c, Math.Max(a, 1), True)
            Case "decimal", "numeric" : Return New ColT("D"c, , , If(a = 0, 18, a), b)
            Case "money", "smallmoney" : Return New ColT("D"c, , , 19, 4)
            Case "datetime", "smalldatetime", "date", "datetime2" : Return New ColT("T"c)
            Case "float", "real", "double" : Return New ColT("F"c)
        End Select
        If n.Contains("int") OrElse n = "bit" Then Return New ColT("I"c)
        If n.Contains("char") OrElse n.Contains("text") OrElse n.Contains("clob") Then Return New ColT("S"c)
        Return Nothing
    End Function
End Class

Public Class Engine
    Public Shared DataDir As String
    Shared ReadOnly Gate As New Object
    Public Cn As SqliteConnection, Catalog As String
    ReadOnly cache As New Dictionary(Of String, List(Of KeyValuePair(Of String, ColT)))(StringComparer.OrdinalIgnoreCase)
    Const I As RegexOptions = IgnoreCase Or Singleline

#Region "Catalogs"
    Shared Function Attached() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase), f = Path.Combine(DataDir, "attached.txt")
        If File.Exists(f) Then
            For Each l In File.ReadAllLines(f)
                Dim k = l.IndexOf("|"c)
                If k > 0 Then d(l.Substring(0, k)) = l.Substring(k + 1)
            Next
        End If
        Return d
    End Function

    ''' <summary>File of catalog <paramref name="name"/> (canonical name in name), or Nothing when there is none.</summary>
    Shared Function CatalogPath(ByRef name As String) As String
        SyncLock Gate
            If name.Equals("master", StringComparison.OrdinalIgnoreCase) Then name = "master" : Return Path.Combine(DataDir, "master.db")
            Dim a = Attached(), n = name
            If a.ContainsKey(name) Then name = a.Keys.First(Function(k) k.Equals(n, StringComparison.OrdinalIgnoreCase)) : Return a(name)
            For Each f In Directory.GetFiles(DataDir, "*.db")
                If Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase) Then name = Path.GetFileNameWithoutExtension(f) : Return f
            Next
        End SyncLock
        Return Nothing
    End Function

    Shared Sub SetAttached(name As String, file As String)
        SyncLock Gate
            Dim a = Attached()
            a.Remove(name)
            If file IsNot Nothing Then a(name) = file
            IO.File.WriteAllLines(Path.Combine(DataDir, "attached.txt"), a.Select(Function(p) p.Key & "|" & p.Value))
        End SyncLock
    End Sub

    Function Open(name As String, Optional create As Boolean = False) As Boolean
        Dim p = CatalogPath(name)
        If p Is Nothing Then
            If Not create Then Return False
            p = Path.Combine(DataDir, name & ".db")
        End If
        Catalog = name
        Cn = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = p, .Pooling = False}.ToString)
        Cn.Open()
        Cn.CreateCollation("CI", Function(x As String, y As String) String.Compare(x.TrimEnd(" "c), y.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase))
        ' DAY, MONTH and YEAR give NULL for a value that ToDate can't read as a date, whereas SQL
        ' Server stops the statement with a conversion error.
        Cn.CreateFunction(Of Object, Object)("DAY", Function(x) DatePart(x, 2))
        Cn.CreateFunction(Of Object, Object)("MONTH", Function(x) DatePart(x, 1))
        Cn.CreateFunction(Of Object, Object)("YEAR", Function(x) DatePart(x, 0))
        ' GETDATE gives the local time as text to the whole second, while SQL Server's GETDATE
        ' returns a datetime value that also carries fractions of a second.
        Cn.CreateFunction(Of Object)("GETDATE", Function() Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), False)
        Cn.CreateFunction(Of Object, Object, Object)("ISNULL", Function(x, y) If(x Is Nothing OrElse x Is DBNull.Value, y, x))
        Cn.CreateFunction(Of Object, Object)("LEN", Function(x) If(x Is Nothing OrElse x Is DBNull.Value, x, CObj(CLng(Convert.ToString(x, CultureInfo.InvariantCulture).TrimEnd(" "c).Length))))
        NonQuery("PRAGMA synchronous=OFF")
        Return True
    End Function

    Shared Function DatePart(x As Object, part As Integer) As Object
        Dim d = ToDate(x)
        If Not d.HasValue Then Return Nothing
        Return CLng({d.Value.Year, d.Value.Month, d.Value.Day}(part))
    End Function

    Shared Function ToDate(x As Object) As Date?
        If x Is Nothing OrElse x Is DBNull.Value Then Return Nothing
        Dim s = Convert.ToString(x, CultureInfo.InvariantCulture).Trim, d As Date
        If Date.TryParseExact(s, {"yyyyMMdd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm", "yyyy-MM-ddTHH:mm:ss.FFFFFFF"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse
           Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Return Nothing
    End Function

    Sub Close()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Sub

    Sub NonQuery(sql As String, ParamArray prms() As Object)
        Using c = Cn.CreateCommand
            c.CommandText = sql
            For k = 0 To prms.Length - 1
                c.Parameters.AddWithValue("@p" & k, prms(k))
            Next
            c.ExecuteNonQuery()
        End Using
    End Sub

    Function Scalar(sql As String, ParamArray prms() As Object) As Object
        Using c = Cn.CreateCommand
            c.CommandText = sql
            For k = 0 To prms.Length - 1
                c.Parameters.AddWithValue("@p" & k, prms(k))
            Next
            Return c.ExecuteScalar
        End Using
    End Function

    ''' <summary>Loads a T-SQL script (batches split by GO lines) into a catalog, creating it.</summary>
    Shared Function Load(cat As String, file As String) As Boolean
        Dim e As New Engine, ok = True
        e.Open(cat, True)
        e.NonQuery("BEGIN")
        For Each b In Regex.Split(IO.File.ReadAllText(file), "^\s*GO\s*$", Multiline Or IgnoreCase)
            Dim w As New Tokens
            If b.Trim <> "" Then e.Run(b, Nothing, w)
            If w.Errors.Count > 0 Then ok = False
        Next
        e.NonQuery("COMMIT")
        e.Close()
        Return ok
    End Function
#End Region

#Region "Batches"
    ''' <summary>Masks literals as ^An^B, drops comments, makes N'..' plain, [x] into "x" and @Name lower case.</summary>
    Shared Function Mask(sql As String, lits As List(Of String)) As String
        Dim sb As New StringBuilder, i = 0
        While i < sql.Length
            Dim c = sql(i), nx = If(i + 1 < sql.Length, sql(i + 1), ChrW(0)), j As Integer
            If c = "'"c Then
                j = i + 1
                While j < sql.Length AndAlso Not (sql(j) = "'"c AndAlso (j + 1 >= sql.Length OrElse sql(j + 1) <> "'"c))
                    j += If(sql(j) = "'"c, 2, 1)
                End While
                Dim n = sb.Length
                If n > 0 AndAlso (sb(n - 1) = "N"c OrElse sb(n - 1) = "n"c) AndAlso (n = 1 OrElse Not (Char.IsLetterOrDigit(sb(n - 2)) OrElse sb(n - 2) = "_"c)) Then sb.Length -= 1
                lits.Add(sql.Substring(i, Math.Min(j, sql.Length - 1) - i + 1))
                sb.Append(ChrW(1)).Append(lits.Count - 1).Append(ChrW(2))
                i = j + 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                j = sql.IndexOf(ChrW(10), i) : i = If(j < 0, sql.Length, j)
            ElseIf c = "/"c AndAlso nx = "*"c Then
                j = sql.IndexOf("*/", i + 2) : i = If(j < 0, sql.Length, j + 2) : sb.Append(" "c)
            ElseIf c = "["c Then
                j = sql.IndexOf("]"c, i) : If j < 0 Then j = sql.Length - 1
                sb.Append(""""c).Append(sql, i + 1, j - i - 1).Append(""""c) : i = j + 1
            ElseIf c = "@"c Then
                j = i + 1
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                    j += 1
                End While
                sb.Append(sql.Substring(i, j - i).ToLowerInvariant) : i = j
            Else
                sb.Append(c) : i += 1
            End If
        End While
        Return sb.ToString
    End Function

    Shared Function Unmask(s As String, lits As List(Of String)) As String
        Return Regex.Replace(s, "\x01(\d+)\x02", Function(m) lits(CInt(m.Groups(1).Value)))
    End Function

    ''' <summary>Splits a masked batch into statements: at ; and at lines starting a new statement.</summary>
    Shared Function SplitStatements(u As String) As List(Of String)
        Dim res As New List(Of String), cur As New StringBuilder, depth = 0
        For Each line In u.Split(ChrW(10))
            If depth = 0 AndAlso cur.ToString.Trim <> "" AndAlso Regex.IsMatch(line, "^\s*(CREATE|INSERT|DELETE|UPDATE|ALTER|DROP|EXEC|EXECUTE|USE|SET\s+(ANSI_\w+|QUOTED_IDENTIFIER|NOCOUNT|DATEFORMAT|ARITHABORT|XACT_ABORT))\b", IgnoreCase) Then res.Add(cur.ToString) : cur.Clear()
            For Each ch In line
                If ch = "("c Then depth += 1
                If ch = ")"c Then depth -= 1
                If ch = ";"c AndAlso depth = 0 Then res.Add(cur.ToString) : cur.Clear() : Continue For
                cur.Append(ch)
            Next
            cur.Append(ChrW(10))
        Next
        res.Add(cur.ToString)
        Return res.Select(Function(s) s.Trim).Where(Function(s) s <> "").ToList
    End Function

    ''' <summary>Runs a T-SQL batch, writing results, DONE and ERROR tokens to w. False when a statement failed.</summary>
    Function Run(sql As String, prms As Dictionary(Of String, Object), w As Tokens) As Boolean
        Dim lits As New List(Of String), sts = SplitStatements(Mask(sql, lits))
        For k = 0 To sts.Count - 1
            Dim more = If(w.InProc OrElse k < sts.Count - 1, 1, 0)
            Try
                Dim n = RunOne(sts(k), lits, prms, w)
                w.Done(If(n >= 0, &H10, 0) Or more, Math.Max(n, 0))
            Catch ex As Exception
                Dim e = MapError(ex)
                Console.Error.WriteLine($"{Catalog}: {e.Num} {e.Message} <- {Unmask(sts(k), lits)}")
                w.Err(e.Num, e.Message) : w.Done(2 Or If(w.InProc, 1, 0), 0)
                Return False
            End Try
        Next
        If sts.Count = 0 AndAlso Not w.InProc Then w.Done(0, 0)
        Return True
    End Function

    Shared Function MapError(ex As Exception) As SqlErr
        If TypeOf ex Is SqlErr Then Return DirectCast(ex, SqlErr)
        Dim m = Regex.Match(ex.Message, "'(.*)'\.?$", Singleline), s = If(m.Success, m.Groups(1).Value, ex.Message), r As Match
        r = Regex.Match(s, "no such (table|view): (?:main\.)?(\S+)")
        If r.Success Then Return If(r.Groups(1).Value = "view", New SqlErr(3701, $"Cannot drop the view '{r.Groups(2).Value}', because it does not exist or you do not have permission."), New SqlErr(208, $"Invalid object name '{r.Groups(2).Value}'."))
        r = Regex.Match(s, "no such column: (\S+)")
        If r.Success Then Return New SqlErr(207, $"Invalid column name '{r.Groups(1).Value}'.")
        r = Regex.Match(s, "(?:table|view|index) ""?(\w+)""? already exists")
        If r.Success Then Return New SqlErr(2714, $"There is already an object named '{r.Groups(1).Value}' in the database.")
        r = Regex.Match(s, "duplicate column name: (\S+)")
        If r.Success Then Return New SqlErr(2705, $"Column names in each table must be unique. Column name '{r.Groups(1).Value}' is specified more than once.")
        If s.Contains("UNIQUE constraint") Then Return New SqlErr(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key. " & s)
        ' Any SQLite error not matched above becomes error 102, which SQL Server uses for syntax
        ' errors.
        Return New SqlErr(102, s)
    End Function

    Shared Function Unquote(lit As String) As String
        Return lit.Substring(1, lit.Length - 2).Replace("''", "'")
    End Function

    ''' <summary>Runs one masked statement; returns the row count, or -1 when there is none.</summary>
    Function RunOne(u As String, lits As List(Of String), prms As Dictionary(Of String, Object), w As Tokens) As Integer
        ' USE leaves the connection on the same catalog, BEGIN TRAN and COMMIT start and end no
        ' transaction, and PRINT sends no message, all of which SQL Server does.
        If Regex.IsMatch(u, "^(SET|USE|PRINT|BEGIN\s+TRAN|COMMIT)\b", I) Then Return -1
        Dim m = Regex.Match(u, "^EXEC(?:UTE)?\s+(?:master\.(?:dbo)?\.)?(\w+)(.*)$", I)
        If m.Success Then Return Proc(m.Groups(1).Value, Regex.Matches(m.Groups(2).Value, "\x01(\d+)\x02").Select(Function(x) Unquote(lits(CInt(x.Groups(1).Value)))).ToList)
        m = Regex.Match(u, "^CREATE\s+DATABASE\s+""?(\w+)""?\s*$", I)
        If m.Success Then
            Dim n = m.Groups(1).Value
            If CatalogPath(n) IsNot Nothing Then Throw New SqlErr(1801, $"Database '{n}' already exists. Choose a different database name.")
            Dim e As New Engine : e.Open(n, True) : e.Close()
            Return -1
        End If
        u = Regex.Replace(u, "\bdbo\.", "", IgnoreCase)
        Dim ddl = Regex.IsMatch(u, "^(CREATE|ALTER|DROP)\b", I)
        If ddl Then cache.Clear()
        m = Regex.Match(u, "^ALTER\s+TABLE\s+""?(\w+)""?\s+ALTER\s+COLUMN\s+""?(\w+)""?\s+(.+)$", I)
        If m.Success Then AlterColumn(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value) : Return -1
        m = Regex.Match(u, "\bTOP\s*\(?\s*(\d+)\s*\)?(\s+PERCENT\b)?", I)
        ' TOP n PERCENT loses its TOP clause and returns every row, unlike SQL Server, which
        ' returns that share of the rows.
        If m.Success Then u = u.Remove(m.Index, m.Length) & If(m.Groups(2).Success, "", " LIMIT " & m.Groups(1).Value)
        u = Regex.Replace(u, "^DELETE\s+(?!FROM\b)", "DELETE FROM ", I)
        u = Regex.Replace(u, "^INSERT\s+(?!INTO\b)", "INSERT INTO ", I)
        u = Regex.Replace(u, "^(ALTER\s+TABLE\s+""?\w+""?\s+ADD\s+)(?!COLUMN\b)", "$1COLUMN ", I)
        If Regex.IsMatch(u, "^(CREATE\s+TABLE|ALTER\s+TABLE)\b", I) Then u = Types(u)
        m = Regex.Match(u, "^INSERT\s+INTO\s+""?(\w+)""?\s+VALUES\s*\((.*)\)$", I)
        If m.Success Then
            Dim cols = TableInfo(m.Groups(1).Value), id = cols.FindIndex(Function(c) c(2) = "1" AndAlso c(1) = "INTEGER")
            If id >= 0 AndAlso SplitTop(m.Groups(2).Value).Count = cols.Count - 1 Then
                u = $"INSERT INTO {m.Groups(1).Value} ({String.Join(",", cols.Where(Function(c, x) x <> id).Select(Function(c) """" & c(0) & """"))}) VALUES ({m.Groups(2).Value})"
            End If
        End If
        Using cmd = Cn.CreateCommand
            cmd.CommandText = Unmask(u, lits)
            If prms IsNot Nothing Then
                For Each p In prms
                    Dim v = p.Value
                    ' Decimal parameters reach SQLite as doubles and dates as text, not as the
                    ' exact decimal and datetime values SQL Server binds.
                    If TypeOf v Is Decimal Then v = CDbl(v)
                    If TypeOf v Is Date Then v = If(CDate(v).TimeOfDay.Ticks = 0, CDate(v).ToString("yyyyMMdd"), CDate(v).ToString("yyyy-MM-dd HH:mm:ss"))
                    If Regex.IsMatch(u, Regex.Escape(p.Key) & "\b") Then cmd.Parameters.AddWithValue(p.Key, If(v, DBNull.Value))
                Next
            End If
            Using r = cmd.ExecuteReader
                If r.FieldCount = 0 Then Return If(ddl, -1, Math.Max(r.RecordsAffected, 0))
                Dim n = r.FieldCount, names(n - 1) As String, ts(n - 1) As ColT, rows As New List(Of Object()), inf As List(Of KeyValuePair(Of String, ColT)) = Nothing
                Try
                    inf = InferSelect(u, lits)
                Catch
                End Try
                For k = 0 To n - 1
                    names(k) = r.GetName(k)
                    If inf IsNot Nothing AndAlso inf.Count = n Then ts(k) = inf(k).Value
                Next
                While r.Read
                    Dim vals(n - 1) As Object
                    r.GetValues(vals)
                    rows.Add(vals)
                End While
                For k = 0 To n - 1
                    If ts(k) IsNot Nothing Then Continue For
                    Dim c = k, v = rows.Select(Function(x) x(c)).FirstOrDefault(Function(x) x IsNot DBNull.Value)
                    ' A column whose type wasn't inferred is typed from its first non-null value:
                    ' an integer as int, a real as decimal(38,4), anything else or all nulls as a
                    ' string, where SQL Server reports the column's own type.
                    ts(k) = If(TypeOf v Is Long, New ColT("I"c), If(TypeOf v Is Double, New ColT("D"c, , , 38, 4), New ColT("S"c)))
                Next
                w.Result(names, ts, rows)
                Return rows.Count
            End Using
        End Using
    End Function

    Function Proc(name As String, args As List(Of String)) As Integer
        Select Case name.ToLowerInvariant
            Case "sp_attach_db"
                Dim n = args(0)
                If CatalogPath(n) IsNot Nothing Then Throw New SqlErr(1801, $"Database '{n}' already exists. Choose a different database name.")
                ' A client's Windows path (C:\TrfAvt\...) names the same file here as Mono's path mapping does: no drive, / between folders.
                Dim f = If(Path.DirectorySeparatorChar = "\"c, args(1), Regex.Replace(args(1), "^[A-Za-z]:", "").Replace("\"c, "/"c))
                If Not File.Exists(f) Then Throw New SqlErr(5120, $"Unable to open the physical file ""{args(1)}"". Operating system error 2: ""2(The system cannot find the file specified.)"".")
                ' Only the first file named is used and the log file is not read, where SQL
                ' Server's sp_attach_db attaches every file given. The file's contents aren't
                ' checked when it is registered.
                SetAttached(n, Path.GetFullPath(f))
            Case "sp_detach_db"
                Dim n = args(0)
                If CatalogPath(n) Is Nothing Then Throw New SqlErr(15010, $"The database '{n}' does not exist. Supply a valid database name.")
                SetAttached(n, Nothing)
            ' sp_password returns without doing anything, where SQL Server changes the login's
            ' password.
            Case "sp_password"
            ' Any other procedure fails with error 2812, SQL Server's own system procedures among
            ' them.
            Case Else
                Throw New SqlErr(2812, $"Could not find stored procedure '{name}'.")
        End Select
        Return -1
    End Function

    ''' <summary>SQL Server column types in CREATE TABLE / ADD: strings compare case- and trailing-space-blind, IDENTITY is the rowid.</summary>
    Shared Function Types(u As String) As String
        u = Regex.Replace(u, """(int|char|varchar|nchar|nvarchar|text|ntext|decimal|numeric|datetime|smalldatetime|money|float|real|bit|bigint|smallint|tinyint)""", "$1", IgnoreCase)
        u = Regex.Replace(u, "\s+COLLATE\s+\w+|\b(?:NON)?CLUSTERED\b", "", IgnoreCase)
        u = Regex.Replace(u, "\)\s*ON\s+""?PRIMARY""?(\s+TEXTIMAGE_ON\s+""?PRIMARY""?)?\s*$", ")", IgnoreCase)
        ' Every string column gets the CI collation whatever collation was declared, so a
        ' case-sensitive collation compares without case here, unlike SQL Server.
        u = Regex.Replace(u, "\b(n?(?:var)?char\s*\(\s*(?:\d+|max)\s*\)|n?text\b)", "$1 COLLATE CI", IgnoreCase)
        u = Regex.Replace(u, "\bint(\s+(?:NOT\s+NULL\s+|PRIMARY\s+KEY\s+)*IDENTITY)", "INTEGER$1", IgnoreCase)
        ' The seed and increment of IDENTITY(seed, increment) are dropped, while SQL Server starts
        ' and steps its numbering by them.
        Return Regex.Replace(u, "\s+IDENTITY\s*(\(\s*\d+\s*,\s*\d+\s*\))?", "", IgnoreCase)
    End Function

    ''' <summary>ALTER COLUMN: SQLite keeps any width, so only the declared type in the schema changes.</summary>
    Sub AlterColumn(t As String, col As String, type As String)
        Dim sql = TryCast(Scalar("SELECT sql FROM sqlite_master WHERE type='table' AND name=@p0 COLLATE NOCASE", t), String)
        If sql Is Nothing Then Throw New SqlErr(4902, $"Cannot find the object ""{t}"" because it does not exist or you do not have permissions.")
        Dim m = Regex.Match(sql, "[(,]\s*""?" & Regex.Escape(col) & """?\s+([^,()]*(?:\([^)]*\))?[^,()]*)", IgnoreCase)
        If Not m.Success Then Throw New SqlErr(4924, $"ALTER TABLE ALTER COLUMN failed because column '{col}' does not exist in table '{t}'.")
        Dim def = Types("CREATE TABLE x (c " & type.Trim & ")")
        sql = sql.Substring(0, m.Groups(1).Index) & def.Substring(17, def.Length - 18) & sql.Substring(m.Groups(1).Index + m.Groups(1).Length)
        ' Rows already stored are neither checked nor converted, so narrowing a column below the
        ' length of its values succeeds here, where SQL Server refuses with a truncation error.
        Dim v = CLng(Scalar("PRAGMA schema_version"))
        NonQuery("PRAGMA writable_schema=ON")
        NonQuery("UPDATE sqlite_master SET sql=@p0 WHERE type='table' AND name=@p1 COLLATE NOCASE", sql, t)
        NonQuery("PRAGMA schema_version=" & (v + 1))
        NonQuery("PRAGMA writable_schema=OFF")
    End Sub

    ''' <summary>Columns of a table: name, declared type, pk flag.</summary>
    Function TableInfo(t As String) As List(Of String())
        Dim res As New List(Of String())
        Using c = Cn.CreateCommand
            c.CommandText = "PRAGMA table_info(""" & t & """)"
            Using r = c.ExecuteReader
                While r.Read
                    res.Add({r.GetString(1), r.GetString(2), r.GetValue(5).ToString})
                End While
            End Using
        End Using
        Return res
    End Function
#End Region

#Region "Result types"
    Shared Function SplitTop(s As String, Optional sep As Char = ","c) As List(Of String)
        Dim res As New List(Of String), d = 0, st = 0
        For k = 0 To s.Length - 1
            If s(k) = "("c Then d += 1
            If s(k) = ")"c Then d -= 1
            If s(k) = sep AndAlso d = 0 Then res.Add(s.Substring(st, k - st)) : st = k + 1
        Next
        res.Add(s.Substring(st))
        Return res
    End Function

    Shared Function TopIdx(s As String, pat As String) As Integer
        For Each m As Match In Regex.Matches(s, "\b(?:" & pat & ")\b", IgnoreCase)
            If s.Take(m.Index).Count(Function(c) c = "("c) = s.Take(m.Index).Count(Function(c) c = ")"c) Then Return m.Index
        Next
        Return -1
    End Function

    ''' <summary>Names and SQL Server types of the columns of a masked SELECT (Nothing where unknown).</summary>
    Function InferSelect(u As String, lits As List(Of String)) As List(Of KeyValuePair(Of String, ColT))
        Dim m = Regex.Match(u, "^\s*SELECT\s+(?:(?:DISTINCT|ALL)\s+)?", IgnoreCase)
        If Not m.Success Then Return Nothing
        Dim rest = u.Substring(m.Length), f = TopIdx(rest, "FROM"), src As New List(Of String())
        Dim sel = If(f < 0, rest, rest.Substring(0, f)), res As New List(Of KeyValuePair(Of String, ColT))
        If f >= 0 Then
            Dim fc = rest.Substring(f + 4), e = TopIdx(fc, "WHERE|GROUP|HAVING|ORDER|LIMIT|UNION")
            If e >= 0 Then fc = fc.Substring(0, e)
            For Each sm As Match In Regex.Matches(fc, "(?:^|\bJOIN\b|,)\s*""?(\w+)""?(?:\s+(?:AS\s+)?(?!(?:ON|INNER|LEFT|RIGHT|FULL|CROSS|OUTER|JOIN)\b)""?(\w+))?", IgnoreCase)
                src.Add({sm.Groups(1).Value, If(sm.Groups(2).Success, sm.Groups(2).Value, sm.Groups(1).Value)})
            Next
        End If
        For Each it0 In SplitTop(sel)
            Dim it = it0.Trim, st = Regex.Match(it, "^(?:""?(\w+)""?\.)?\*$")
            If st.Success Then
                For Each s In src.Where(Function(x) Not st.Groups(1).Success OrElse x(1).Equals(st.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
                    res.AddRange(Cols(s(0)))
                Next
                Continue For
            End If
            Dim am = Regex.Match(it, "^(.+?)\s+(AS\s+)?""?([A-Za-z_]\w*)""?$", I), ex = it, nm = ""
            If am.Success AndAlso (am.Groups(2).Success OrElse Not Regex.IsMatch(am.Groups(1).Value, "([-+*/,(=<>]|\b(AND|OR|NOT|CASE|WHEN|THEN|ELSE|IS|DISTINCT))$", IgnoreCase)) AndAlso Not Regex.IsMatch(am.Groups(3).Value, "^(END|NULL)$", IgnoreCase) Then ex = am.Groups(1).Value : nm = am.Groups(3).Value
            If nm = "" Then nm = Regex.Match(ex, "(\w+)""?$").Groups(1).Value
            res.Add(New KeyValuePair(Of String, ColT)(nm, Expr(ex.Trim, src, lits)))
        Next
        Return res
    End Function

    Function Cols(t As String) As List(Of KeyValuePair(Of String, ColT))
        Dim res As List(Of KeyValuePair(Of String, ColT)) = Nothing
        If cache.TryGetValue(t, res) Then Return res
        Dim sql = TryCast(Scalar("SELECT sql FROM sqlite_master WHERE type='view' AND name=@p0 COLLATE NOCASE", t), String)
        If sql IsNot Nothing Then
            Dim l As New List(Of String), mm = Mask(sql, l), m = Regex.Match(mm, "^\s*CREATE\s+VIEW\s+""?\w+""?\s*(\([^)]*\))?\s*AS\s+", IgnoreCase)
            res = If(InferSelect(mm.Substring(m.Length), l), New List(Of KeyValuePair(Of String, ColT)))
        Else
            res = TableInfo(t).Select(Function(c) New KeyValuePair(Of String, ColT)(c(0), ColT.FromDecl(c(1)))).ToList
        End If
        cache(t) = res
        Return res
    End Function

    Shared Function Closing(e As String) As Integer
        Dim d = 0
        For k = 0 To e.Length - 1
            If e(k) = "("c Then d += 1
            If e(k) = ")"c Then d -= 1
            If d = 0 Then Return k
        Next
        Return -1
    End Function

    Function Expr(e As String, src As List(Of String()), lits As List(Of String)) As ColT
        e = e.Trim
        While e.StartsWith("(") AndAlso Closing(e) = e.Length - 1
            e = e.Substring(1, e.Length - 2).Trim
        End While
        Dim m = Regex.Match(e, "^\x01(\d+)\x02$")
        If m.Success Then Return New ColT("S"c, lits(CInt(m.Groups(1).Value)).Length - 2)
        If Regex.IsMatch(e, "^-?\d+$") Then Return New ColT("I"c)
        m = Regex.Match(e, "^-?(\d*)\.(\d+)$")
        If m.Success Then Return New ColT("D"c, , , Math.Max(1, m.Groups(1).Value.TrimStart("0"c).Length) + m.Groups(2).Length, m.Groups(2).Length)
        If e.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then Return New ColT("I"c)
        ' binary operators, lowest precedence first
        For Each ops In {"+-", "*/%"}
            Dim d = 0
            For k = e.Length - 1 To 1 Step -1
                If e(k) = ")"c Then d += 1
                If e(k) = "("c Then d -= 1
                If d = 0 AndAlso ops.Contains(e(k)) AndAlso Not "+-*/%(,<>=".Contains(e.Substring(0, k).TrimEnd().LastOrDefault) Then
                    Dim a = Expr(e.Substring(0, k), src, lits), b = Expr(e.Substring(k + 1), src, lits)
                    If a Is Nothing OrElse b Is Nothing Then Return If(a, b)
                    ' Decimal arithmetic here gives precision 38 and the larger scale, where SQL
                    ' Server works precision and scale out from both operands, for instance adding
                    ' the scales for multiplication.
                    If a.Kind = "D"c OrElse b.Kind = "D"c Then Return New ColT("D"c, , , 38, Math.Max(If(a.Kind = "D"c, a.Sc, 0), If(b.Kind = "D"c, b.Sc, 0)))
                    If a.Kind = b.Kind Then Return If(a.Kind = "S"c, New ColT("S"c), a)
                    Return If(a.Kind = "S"c, b, a)
                End If
            Next
        Next
        m = Regex.Match(e, "^CAST\s*\((.*)\s+AS\s+(.+)\)$", I)
        If m.Success Then Return ColT.FromDecl(m.Groups(2).Value)
        m = Regex.Match(e, "^(\w+)\s*\((.*)\)$", I)
        If m.Success Then
            Dim arg = Regex.Replace(m.Groups(2).Value, "^\s*DISTINCT\s+", "", IgnoreCase), a1 = SplitTop(arg)(0)
            Select Case m.Groups(1).Value.ToUpperInvariant
                Case "COUNT", "DAY", "MONTH", "YEAR", "LEN", "LENGTH", "DATEPART", "DATEDIFF" : Return New ColT("I"c)
                Case "SUM", "AVG"
                    Dim t = Expr(arg, src, lits)
                    If t IsNot Nothing AndAlso t.Kind = "D"c Then Return New ColT("D"c, , , 38, If(m.Groups(1).Value.ToUpperInvariant = "AVG", Math.Max(t.Sc, 6), t.Sc))
                    Return t
                Case "MIN", "MAX", "ISNULL", "COALESCE", "IFNULL", "ROUND", "ABS" : Return Expr(a1, src, lits)
                Case "GETDATE" : Return New ColT("T"c)
                Case "SUBSTRING", "SUBSTR", "LEFT", "RIGHT", "UPPER", "LOWER", "LTRIM", "RTRIM", "TRIM", "REPLACE" : Return New ColT("S"c)
            End Select
            Return Nothing
        End If
        m = Regex.Match(e, "^(?:""?(\w+)""?\.)?""?(\w+)""?$")
        If Not m.Success Then Return Nothing
        For Each s In src.Where(Function(x) Not m.Groups(1).Success OrElse x(1).Equals(m.Groups(1).Value, StringComparison.OrdinalIgnoreCase) OrElse x(0).Equals(m.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
            For Each c In Cols(s(0))
                If c.Key.Equals(m.Groups(2).Value, StringComparison.OrdinalIgnoreCase) Then Return c.Value
            Next
        Next
        Return Nothing
    End Function
#End Region
End Class
