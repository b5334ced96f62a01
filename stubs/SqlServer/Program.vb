' Stand-in for Microsoft SQL Server, which can't be had here. It listens on 127.0.0.1, speaks TDS to the
' program's System.Data.SqlClient and runs every statement on SQLite (one file per database name, made from
' src/db/<name>.sql on first use). Nothing is answered from a table of its own.
' Usage: SqlServer <port|0> <data folder> [<schema folder, default src/db of the repo>]
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program
    Private _dataDir, _schemaDir As String
    Private ReadOnly LogLock As New Object
    Private ReadOnly DbLock As New Object

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServer <port|0> <data folder> [<schema folder>]")
            Return 2
        End If
        _dataDir = Path.GetFullPath(args(1))
        _schemaDir = If(args.Length > 2, Path.GetFullPath(args(2)), FindSchemaDir())
        Directory.CreateDirectory(_dataDir)
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Log(0, "listening on 127.0.0.1:" & port & ", data " & _dataDir & ", schemas " & _schemaDir)
        Console.WriteLine("port=" & port)
        Console.Out.Flush()
        Dim id = 0
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            id += 1
            Dim s As New Session(client, id)
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Private Function FindSchemaDir() As String
        For Each start In {AppContext.BaseDirectory, Directory.GetCurrentDirectory()}
            Dim d = New DirectoryInfo(start)
            While d IsNot Nothing
                If Directory.Exists(Path.Combine(d.FullName, "src", "db")) Then Return Path.Combine(d.FullName, "src", "db")
                d = d.Parent
            End While
        Next
        Return Path.GetFullPath(Path.Combine("src", "db"))
    End Function

    Friend Sub Log(id As Integer, msg As String)
        SyncLock LogLock
            Console.Error.WriteLine("[" & DateTime.Now.ToString("HH:mm:ss.fff") & " #" & id & "] " & msg)
        End SyncLock
    End Sub

    ' Opens (and on first use creates from the schema script) the SQLite file of a database.
    Friend Function OpenDatabase(name As String) As SqliteConnection
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Throw New ArgumentException("bad database name")
        Dim file = Path.Combine(_dataDir, name & ".sqlite")
        SyncLock DbLock
            ' A database that doesn't exist yet is built on first use from its schema script, and
            ' a name ending in _test falls back to the script without that suffix; SQL Server
            ' instead refuses a login to a database that doesn't exist.
            If Not IO.File.Exists(file) Then
                Dim script = Path.Combine(_schemaDir, name & ".sql")
                If Not IO.File.Exists(script) AndAlso name.EndsWith("_test", StringComparison.OrdinalIgnoreCase) Then
                    script = Path.Combine(_schemaDir, name.Substring(0, name.Length - 5) & ".sql")
                End If
                If Not IO.File.Exists(script) Then Throw New FileNotFoundException("no schema script " & script)
                CreateDatabase(file, script)
            End If
        End SyncLock
        Dim c = Connect(file)
        Using cmd = c.CreateCommand()
            cmd.CommandText = "PRAGMA journal_mode=WAL"
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    Private Sub Exec(c As SqliteConnection, sql As String)
        Using cmd = c.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Connect(file As String) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & file & ";Pooling=False;Default Timeout=30")
        c.Open()
        AddFunctions(c)
        Return c
    End Function

    Private Sub CreateDatabase(file As String, script As String)
        Log(0, "creating " & file & " from " & script)
        Dim tmp = file & ".tmp"
        If IO.File.Exists(tmp) Then IO.File.Delete(tmp)
        Dim errors = 0
        Using c = Connect(tmp)
            Exec(c, "BEGIN")
            For Each st In Translator.ParseBatch(IO.File.ReadAllText(script))
                Dim t = st.Toks
                If t Is Nothing OrElse t(0).Kw("SET", "USE", "PRINT") OrElse (t(0).Kw("CREATE") AndAlso t.Count > 1 AndAlso t(1).Kw("DATABASE")) Then Continue For
                Dim sql = ""
                Try
                    If t(0).Kw("CREATE") AndAlso t.Count > 1 AndAlso t(1).Kw("TABLE") Then
                        sql = Translator.CreateTable(t)
                    Else
                        sql = Translator.Render(Translator.Translate(t))
                        If t(0).Kw("INSERT") Then sql = AddInsertColumns(c, t, sql)
                    End If
                    Exec(c, sql)
                Catch ex As Exception
                    errors += 1
                    Log(0, "SCHEMA ERROR " & ex.Message & " in: " & sql)
                End Try
            Next
            Exec(c, "COMMIT")
        End Using
        IO.File.Move(tmp, file)
        Log(0, "created " & Path.GetFileName(file) & If(errors > 0, " with " & errors & " failed statements", ""))
    End Sub

    ' INSERT INTO T VALUES (...) without a column list leaves out an identity column, as SQL Server does.
    Friend Function AddInsertColumns(db As SqliteConnection, toks As List(Of Tok), sql As String) As String
        Dim p = If(toks.Count > 1 AndAlso toks(1).Kw("INTO"), 2, 1)
        If p + 1 >= toks.Count OrElse Not toks(p + 1).Kw("VALUES") Then Return sql
        Dim cols As New List(Of String)
        Dim hasIdent = False
        Using cmd = db.CreateCommand()
            cmd.CommandText = "SELECT name, type, pk FROM pragma_table_info($t)"
            cmd.Parameters.AddWithValue("$t", toks(p).Name)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    If rd.GetString(1) = "INTEGER" AndAlso rd.GetInt64(2) = 1 Then hasIdent = True Else cols.Add("[" & rd.GetString(0) & "]")
                End While
            End Using
        End Using
        If Not hasIdent Then Return sql
        Dim at = Text.RegularExpressions.Regex.Match(sql, "\bVALUES\b", Text.RegularExpressions.RegexOptions.IgnoreCase).Index
        Return sql.Substring(0, at) & "(" & String.Join(", ", cols) & ") " & sql.Substring(at)
    End Function

    ' T-SQL functions that SQLite lacks.
    Private Sub AddFunctions(c As SqliteConnection)
        Dim inv = CultureInfo.InvariantCulture
        c.CreateFunction(Of Object, Object, Object)("tsql_add",
            Function(a, b)
                If IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
                ' Any text operand makes + concatenate, so '1' + 1 gives '11' here, while SQL
                ' Server converts the text to the number's type and gives 2.
                If TypeOf a Is String OrElse TypeOf b Is String Then Return Convert.ToString(a, inv) & Convert.ToString(b, inv)
                If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + CLng(b)
                Return Convert.ToDouble(a, inv) + Convert.ToDouble(b, inv)
            End Function, True)
        ' A float keeps its decimals, so 3.5 gives '3.5'; SQL Server's STR rounds to no decimals
        ' and right-justifies in 10 characters by default.
        c.CreateFunction(Of Object, Object)("tsql_str", Function(a) If(IsNull(a), DBNull.Value, If(TypeOf a Is Double, CObj(CDbl(a).ToString("0.0###############", inv)), Convert.ToString(a, inv))), True)
        ' A negative length gives an empty string here, while SQL Server's RIGHT and LEFT raise an
        ' error for it.
        c.CreateFunction(Of Object, Long, Object)("tsql_right", Function(a, n) If(IsNull(a), DBNull.Value, CObj(Right(Convert.ToString(a, inv), CInt(Math.Max(0, n))))), True)
        c.CreateFunction(Of Object, Long, Object)("tsql_left", Function(a, n) If(IsNull(a), DBNull.Value, CObj(Left(Convert.ToString(a, inv), CInt(Math.Max(0, n))))), True)
        c.CreateFunction(Of Object, Object)("tsql_year", Function(a) DatePart(a, "year"), True)
        c.CreateFunction(Of Object, Object)("tsql_month", Function(a) DatePart(a, "month"), True)
        c.CreateFunction(Of Object, Object)("tsql_day", Function(a) DatePart(a, "day"), True)
        c.CreateFunction(Of Object, Object)("tsql_date", Function(a) WithDate(a, Function(d) Translator.Canon(d.Date)), True)
        c.CreateFunction(Of Object, Object)("tsql_datetime", Function(a) WithDate(a, Function(d) Translator.Canon(d)), True)
    End Sub

    Private Function IsNull(a As Object) As Boolean
        Return a Is Nothing OrElse IsDBNull(a)
    End Function

    Private Function WithDate(a As Object, f As Func(Of DateTime, Object)) As Object
        Dim d As DateTime
        ' Text that Translator.ParseDate can't read makes tsql_year, tsql_month, tsql_day,
        ' tsql_date and tsql_datetime return NULL, where SQL Server raises a conversion error.
        If IsNull(a) OrElse Not Translator.ParseDate(Convert.ToString(a, CultureInfo.InvariantCulture), d) Then Return DBNull.Value
        Return f(d)
    End Function

    Private Function DatePart(a As Object, p As String) As Object
        Return WithDate(a, Function(d) CLng(If(p = "year", d.Year, If(p = "month", d.Month, d.Day))))
    End Function
End Module
