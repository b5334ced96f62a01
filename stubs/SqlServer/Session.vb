' Stand-in for Microsoft SQL Server (part of stubs/SqlServer): one client connection. Speaks TDS (pre-login,
' LOGIN7, SQL batches, sp_executesql RPCs, transaction-manager requests, attention) and runs each statement
' on the SQLite file of the database named at login.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Friend Class Session
    Private ReadOnly _client As TcpClient
    Private ReadOnly _id As Integer
    Private _s As NetworkStream
    Private _packetSize As Integer = 4096
    Private _packetId As Byte
    Private _db As SqliteConnection
    Private _dbName As String
    Private _fmtOnly, _browse, _inTran As Boolean
    Private _tranId As Long
    Private _bitNames As HashSet(Of String)
    Private ReadOnly _tables As New Dictionary(Of String, Dictionary(Of String, Tuple(Of String, Boolean)))(StringComparer.OrdinalIgnoreCase)
    Private Shared _tranSeq As Long
    Private Shared ReadOnly CanonRx As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}(\.\d+)?$")

    Private Const SELECT_CMD = &HC1, INSERT_CMD = &HC3, DELETE_CMD = &HC4, UPDATE_CMD = &HC5

    Public Sub New(client As TcpClient, id As Integer)
        _client = client : _id = id
    End Sub

    Public Sub Run()
        Try
            _s = _client.GetStream()
            Dim type As Byte
            Dim msg = ReadMessage(type)
            If msg Is Nothing Then Return
            If type = &H12 Then
                SendPreLogin()
                msg = ReadMessage(type)
            End If
            If msg Is Nothing OrElse type <> &H10 OrElse Not Login(msg) Then Return
            Do
                msg = ReadMessage(type)
                If msg Is Nothing Then Exit Do
                Select Case type
                    Case &H1 : SqlBatch(msg)
                    Case &H3 : Rpc(msg)
                    Case &HE : TranManager(msg)
                    ' An attention only gets a DONE with the attention flag, because each request
                    ' has already run to its end before the next message is read, so nothing is
                    ' cancelled, unlike in SQL Server.
                    Case &H6
                        Dim w As New TdsWriter
                        w.Done(TdsWriter.TokDone, &H20, 0, 0)
                        Send(w)
                    Case Else
                        Program.Log(_id, "unsupported packet type 0x" & type.ToString("X2"))
                End Select
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
        Catch ex As Exception
            Program.Log(_id, "session failed: " & ex.ToString())
        Finally
            If _db IsNot Nothing Then _db.Dispose()
            _client.Close()
            Program.Log(_id, "disconnected")
        End Try
    End Sub

    ' ---- packets ----
    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = _s.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim ms As New MemoryStream
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            type = h(0)
            If ms.Length = 0 AndAlso (h(1) And &H18) <> 0 Then ResetSession() ' pooled connection reused
            Dim len = (CInt(h(2)) << 8) Or h(3)
            If len > 8 Then
                Dim body = ReadExact(len - 8)
                If body Is Nothing Then Return Nothing
                ms.Write(body, 0, body.Length)
            End If
            If (h(1) And 1) = 1 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>
    ''' A pooled-connection reset only clears the FMTONLY and NO_BROWSETABLE settings and rolls back
    ''' an open transaction; SQL Server's reset also restores the other SET options and drops the
    ''' session's temporary tables.
    ''' </summary>
    Private Sub ResetSession()
        _fmtOnly = False : _browse = False
        If _inTran Then
            _inTran = False
            Try
                Exec("ROLLBACK")
            Catch
            End Try
        End If
    End Sub

    Private Sub Send(w As TdsWriter)
        Dim data = w.Ms.ToArray()
        Dim max = _packetSize - 8
        Dim off = 0
        Do
            Dim n = Math.Min(max, data.Length - off)
            Dim last = off + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = 4 : pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            pkt(4) = 0 : pkt(5) = CByte(50 + (_id Mod 200))
            _packetId = CByte((_packetId + 1) And &HFF) : pkt(6) = _packetId
            Array.Copy(data, off, pkt, 8, n)
            _s.Write(pkt, 0, pkt.Length)
            off += n
            If last Then Exit Do
        Loop
        _s.Flush()
    End Sub

    ' ---- pre-login and login ----
    Private Sub SendPreLogin()
        ' VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS
        Dim data As Byte()() = {New Byte() {12, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim w As New TdsWriter
        Dim off = data.Length * 5 + 1
        For k = 0 To data.Length - 1
            w.B(k) : w.B(off >> 8) : w.B(off And &HFF) : w.B(0) : w.B(data(k).Length)
            off += data(k).Length
        Next
        w.B(&HFF)
        For Each d In data
            w.Bytes(d)
        Next
        Send(w)
    End Sub

    Private Function Login(msg As Byte()) As Boolean
        Dim tdsVersion = BitConverter.ToUInt32(msg, 4)
        Dim pkt = BitConverter.ToInt32(msg, 8)
        Dim Field = Function(o As Integer) Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, o), BitConverter.ToUInt16(msg, o + 2) * 2)
        ' The user name is only logged and no password is checked, whereas SQL Server rejects a
        ' bad login.
        Dim user = Field(40), app = Field(48)
        _dbName = Field(68)
        If _dbName = "" Then _dbName = "master"
        If pkt >= 512 AndAlso pkt <= 32767 Then _packetSize = pkt Else If pkt > 32767 Then _packetSize = 32767
        Dim w As New TdsWriter
        Try
            _db = Program.OpenDatabase(_dbName)
            _bitNames = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Using cmd = _db.CreateCommand()
                cmd.CommandText = "SELECT p.name FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type='table' AND lower(p.type)='bit'"
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        _bitNames.Add(rd.GetString(0))
                    End While
                End Using
            End Using
        Catch ex As Exception
            Program.Log(_id, "login to " & _dbName & " failed: " & ex.Message)
            w.Error(911, "Cannot open database """ & _dbName & """: " & ex.Message, 16)
            w.Done(TdsWriter.TokDone, &H2, 0, 0)
            Send(w)
            Return False
        End Try
        Program.Log(_id, "login user=" & user & " app=" & app & " database=" & _dbName)
        w.EnvString(1, _dbName, "master")
        w.Info(5701, "Changed database context to '" & _dbName & "'.")
        w.EnvBytes(7, TdsWriter.Collation, {})
        w.EnvString(2, "us_english", "")
        w.LoginAck(If(tdsVersion >= &H70000000UI, tdsVersion, &H74000004UI))
        w.EnvString(4, _packetSize.ToString(), "4096")
        w.Done(TdsWriter.TokDone, 0, 0, 0)
        Send(w)
        Return True
    End Function

    ' ---- requests ----
    Private Sub SqlBatch(msg As Byte())
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim sql = Encoding.Unicode.GetString(msg, r.Pos, msg.Length - r.Pos)
        RunBatch(sql, New Dictionary(Of String, Object), False)
    End Sub

    Private Sub Rpc(msg As Byte())
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim nameLen = r.U16()
        Dim procName = If(nameLen = &HFFFF, "#" & r.U16(), r.UStr(nameLen))
        r.U16() ' option flags
        Dim values As New List(Of KeyValuePair(Of String, Object))
        Dim w As New TdsWriter
        Try
            While Not r.AtEnd
                ' A second request batched into the same message is dropped unread, while SQL
                ' Server runs each one.
                If r.Buf(r.Pos) = &H80 OrElse r.Buf(r.Pos) = &HFF Then Exit While ' further batched RPCs are not used
                Dim pname = r.BVarChar()
                r.B() ' status flags
                values.Add(New KeyValuePair(Of String, Object)(pname, r.TypedValue()))
            End While
        Catch ex As Exception
            Program.Log(_id, "ERROR reading RPC parameters: " & ex.Message)
            w.Error(8016, "The incoming RPC could not be read: " & ex.Message, 16)
            w.Done(TdsWriter.TokDoneProc, &H2, 0, 0)
            Send(w)
            Return
        End Try
        ' Only sp_executesql, by name or by procedure id 10, is run; any other procedure name gets
        ' error 2812 here, while SQL Server runs any procedure that exists.
        If Not (procName = "#10" OrElse procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) OrElse values.Count = 0 Then
            Program.Log(_id, "ERROR unsupported procedure " & procName)
            w.Error(2812, "Could not find stored procedure '" & procName & "'.", 16)
            w.Done(TdsWriter.TokDoneProc, &H2, 0, 0)
            Send(w)
            Return
        End If
        Dim sql = CStr(values(0).Value)
        Dim prm As New Dictionary(Of String, Object)
        For k = 2 To values.Count - 1
            prm(values(k).Key.ToLowerInvariant()) = values(k).Value
        Next
        RunBatch(sql, prm, True)
    End Sub

    Private Sub TranManager(msg As Byte())
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim req = r.U16()
        Dim w As New TdsWriter
        Try
            Dim old = BitConverter.GetBytes(_tranId)
            Select Case req
                Case 5 ' TM_BEGIN_XACT
                    Exec("BEGIN IMMEDIATE")
                    _inTran = True
                    _tranId = Threading.Interlocked.Increment(_tranSeq)
                    w.EnvBytes(8, BitConverter.GetBytes(_tranId), {})
                    Program.Log(_id, "BEGIN TRANSACTION")
                Case 7 ' TM_COMMIT_XACT
                    If _inTran Then Exec("COMMIT")
                    _inTran = False
                    w.EnvBytes(9, {}, old)
                    Program.Log(_id, "COMMIT")
                Case 8 ' TM_ROLLBACK_XACT
                    If _inTran Then Exec("ROLLBACK")
                    _inTran = False
                    w.EnvBytes(10, {}, old)
                    Program.Log(_id, "ROLLBACK")
                ' Save points are acknowledged but not made, and a rollback request ignores any
                ' save point name and rolls back the whole transaction, where SQL Server would
                ' roll back only to that save point.
                Case 9 ' TM_SAVE_XACT
                Case Else
                    Throw New NotSupportedException("distributed transactions are not supported")
            End Select
            w.Done(TdsWriter.TokDone, 0, 0, 0)
        Catch ex As Exception
            Program.Log(_id, "ERROR " & ex.Message)
            w.Error(50000, ex.Message, 16)
            w.Done(TdsWriter.TokDone, &H2, 0, 0)
        End Try
        Send(w)
    End Sub

    Private Sub Exec(sql As String)
        Using cmd = _db.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' ---- batches and statements ----
    Private Sub RunBatch(sql As String, prm As Dictionary(Of String, Object), isRpc As Boolean)
        Dim w As New TdsWriter
        Dim failed = False
        ' SET options inside sp_executesql last until it ends (SqlClient puts its FMTONLY/NO_BROWSETABLE probe options there).
        Dim saved = (_fmtOnly, _browse)
        Try
            Dim list = Translator.ParseBatch(sql)
            RunList(list, prm, w, isRpc)
        Catch ex As Exception
            failed = True
            Dim m = Regex.Replace(ex.Message, "^SQLite Error \d+: '(.*)'\.$", "$1", RegexOptions.Singleline)
            Program.Log(_id, "ERROR " & m.Replace(vbLf, " "))
            ' Error numbers are 50000 plus the SQLite error code, not SQL Server's own numbers
            ' such as 208 for an unknown object.
            w.Error(If(TypeOf ex Is SqliteException, 50000 + CType(ex, SqliteException).SqliteErrorCode, 50000), m, 16)
        End Try
        If isRpc Then
            w.B(&H79) : w.I32(If(failed, -6, 0))
            w.Done(TdsWriter.TokDoneProc, If(failed, &H2, 0), 0, 0)
        ElseIf failed OrElse w.LastDone < 0 Then
            w.Done(TdsWriter.TokDone, If(failed, &H2, 0), 0, 0)
        Else
            w.ClearMore()
        End If
        If isRpc Then
            _fmtOnly = saved.Item1 : _browse = saved.Item2
        End If
        Send(w)
    End Sub

    Private Sub RunList(list As List(Of Stmt), prm As Dictionary(Of String, Object), w As TdsWriter, isRpc As Boolean)
        For Each st In list
            If st.Cond IsNot Nothing Then
                Dim cond = "SELECT CASE WHEN " & Translator.Render(Translator.Translate(st.Cond)) & " THEN 1 ELSE 0 END"
                Program.Log(_id, "IF " & cond)
                Dim v As Object
                Using cmd = MakeCommand(cond, prm)
                    v = cmd.ExecuteScalar()
                End Using
                RunList(If(Convert.ToInt64(v) = 1, st.ThenPart, st.ElsePart), prm, w, isRpc)
            Else
                RunSimple(st.Toks, prm, w, isRpc)
            End If
        Next
    End Sub

    Private Function MakeCommand(sql As String, prm As Dictionary(Of String, Object)) As SqliteCommand
        Dim cmd = _db.CreateCommand()
        cmd.CommandText = sql
        For Each kv In prm
            If sql.Contains(kv.Key) Then cmd.Parameters.AddWithValue(kv.Key, kv.Value)
        Next
        Return cmd
    End Function

    Private Sub RunSimple(toks As List(Of Tok), prm As Dictionary(Of String, Object), w As TdsWriter, isRpc As Boolean)
        Dim doneTok = If(isRpc, TdsWriter.TokDoneInProc, TdsWriter.TokDone)
        Dim first = toks(0)
        Dim k0 = If(first.Kind = TK.Ident, first.Text.ToUpperInvariant(), "")
        Dim k1 = If(toks.Count > 1 AndAlso toks(1).Kind = TK.Ident, toks(1).Text.ToUpperInvariant(), "")
        ' statements that only set session state or that SQLite has no use for
        If k0 = "SET" Then
            ' Only FMTONLY and NO_BROWSETABLE are remembered; every other SET option is
            ' acknowledged and has no effect, unlike in SQL Server.
            Dim onOff = toks(toks.Count - 1).Kw("ON")
            If k1 = "FMTONLY" Then _fmtOnly = onOff
            If k1 = "NO_BROWSETABLE" Then _browse = onOff
            Program.Log(_id, Translator.Render(toks))
            w.Done(doneTok, 1, 0, 0)
            Return
        End If
        ' USE doesn't switch the database, PRINT sends no message and DECLARE creates no variable;
        ' each only gets a DONE, where SQL Server would act on it.
        If k0 = "USE" OrElse k0 = "PRINT" OrElse k0 = "DECLARE" OrElse (k0 = "CREATE" AndAlso k1 = "DATABASE") OrElse
           (_fmtOnly AndAlso k0 <> "SELECT" AndAlso k0 <> "WITH") Then
            w.Done(doneTok, 1, 0, 0)
            Return
        End If
        Dim sql As String
        If k0 = "CREATE" AndAlso k1 = "TABLE" Then
            sql = Translator.CreateTable(toks)
        Else
            sql = Translator.Render(Translator.Translate(toks))
            If k0 = "INSERT" Then sql = Program.AddInsertColumns(_db, toks, sql)
        End If
        Program.Log(_id, If(_fmtOnly, "FMTONLY ", "") & If(prm.Count > 0, "RPC ", "") & sql.Replace(vbCr, " ").Replace(vbLf, " "))
        Using cmd = MakeCommand(sql, prm)
            Using rd = cmd.ExecuteReader()
                If rd.FieldCount = 0 Then
                    Dim n = rd.RecordsAffected
                    Dim cc = If(k0 = "INSERT", INSERT_CMD, If(k0 = "UPDATE", UPDATE_CMD, If(k0 = "DELETE", DELETE_CMD, 0)))
                    w.Done(doneTok, If(cc <> 0, &H11, 1), cc, Math.Max(n, 0))
                    Return
                End If
                SendResult(rd, w, doneTok)
            End Using
        End Using
    End Sub

    ' ---- results ----
    Private Sub SendResult(rd As SqliteDataReader, w As TdsWriter, doneTok As Byte)
        Dim n = rd.FieldCount
        Dim cols As New List(Of ColInfo)
        Dim decls(n - 1) As String
        Dim schema As DataTable = Nothing
        Try
            schema = rd.GetSchemaTable()
        Catch
        End Try
        For i = 0 To n - 1
            Dim c As New ColInfo With {.Name = rd.GetName(i)}
            If schema IsNot Nothing Then
                Dim sr = schema.Rows(i)
                If Not IsDBNull(sr("BaseColumnName")) AndAlso Not IsDBNull(sr("BaseTableName")) Then
                    c.BaseCol = CStr(sr("BaseColumnName"))
                    c.BaseTable = CStr(sr("BaseTableName"))
                    Dim info = TableColumns(c.BaseTable)
                    Dim ci As Tuple(Of String, Boolean) = Nothing
                    If info.TryGetValue(c.BaseCol, ci) Then
                        decls(i) = ci.Item1
                        c.IsKey = ci.Item2
                        c.Identity = ci.Item2 AndAlso ci.Item1 = "INTEGER"
                    End If
                End If
            End If
            If c.BaseCol Is Nothing AndAlso c.Name.Contains("(") Then c.Name = "" ' unnamed expression
            cols.Add(c)
        Next
        Dim rows As New List(Of Object())
        If Not _fmtOnly Then
            While rd.Read()
                Dim vals(n - 1) As Object
                rd.GetValues(vals)
                rows.Add(vals)
            End While
        End If
        For i = 0 To n - 1
            Dim c = cols(i)
            If decls(i) Is Nothing OrElse Not KindFromDecl(decls(i), c) Then KindFromValues(c, rows, i)
            If c.Kind = VK.NStr AndAlso c.MaxChars > 0 Then ' text longer than declared (SQLite doesn't cut it) would break DataTable.Load
                For Each r In rows
                    If TypeOf r(i) Is String AndAlso CStr(r(i)).Length > c.MaxChars Then c.MaxChars = If(CStr(r(i)).Length > 4000, -1, CStr(r(i)).Length)
                    If c.MaxChars < 0 Then Exit For
                Next
            End If
        Next
        w.ColMetadata(cols)
        If _browse Then w.BrowseInfo(cols)
        For Each vals In rows
            w.B(&HD1)
            For i = 0 To n - 1
                w.Value(cols(i), ConvertValue(cols(i), vals(i)))
            Next
        Next
        w.Done(doneTok, &H11, SELECT_CMD, rows.Count)
    End Sub

    ' Declared type and primary-key flag of each column of a table (as written by Translator.CreateTable).
    Private Function TableColumns(table As String) As Dictionary(Of String, Tuple(Of String, Boolean))
        Dim d As Dictionary(Of String, Tuple(Of String, Boolean)) = Nothing
        If _tables.TryGetValue(table, d) Then Return d
        d = New Dictionary(Of String, Tuple(Of String, Boolean))(StringComparer.OrdinalIgnoreCase)
        Using cmd = _db.CreateCommand()
            cmd.CommandText = "SELECT name, type, pk FROM pragma_table_info($t)"
            cmd.Parameters.AddWithValue("$t", table)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    d(rd.GetString(0)) = Tuple.Create(rd.GetString(1), rd.GetInt64(2) > 0)
                End While
            End Using
        End Using
        _tables(table) = d
        Return d
    End Function

    Private Shared Function KindFromDecl(decl As String, c As ColInfo) As Boolean
        Dim m = Regex.Match(decl.ToLowerInvariant(), "^\s*([a-z_ ]+?)\s*(?:\((.*)\))?\s*$")
        If Not m.Success Then Return False
        Dim args = m.Groups(2).Value.Split(","c).Select(Function(a) a.Trim()).ToArray()
        Dim num = Function(k As Integer, dflt As Integer) If(args.Length > k AndAlso Integer.TryParse(args(k), Nothing), CInt(args(k)), dflt)
        ' Several declared types map to one kind: smallint and tinyint to int, every decimal and
        ' money to precision 38, datetime2, datetimeoffset and smalldatetime to datetime, and
        ' char, uniqueidentifier and xml to Unicode text, while SQL Server keeps each column's own
        ' type.
        Select Case m.Groups(1).Value
            Case "integer", "int", "smallint", "tinyint" : c.Kind = VK.Int4
            Case "bigint" : c.Kind = VK.Int8
            Case "bit" : c.Kind = VK.Bit
            Case "decimal", "numeric", "dec" : c.Kind = VK.Dec : c.Prec = 38 : c.Scale = CByte(Math.Min(num(1, 0), 38))
            Case "money" : c.Kind = VK.Dec : c.Prec = 38 : c.Scale = 4
            Case "smallmoney" : c.Kind = VK.Dec : c.Prec = 38 : c.Scale = 4
            Case "float", "real", "double", "double precision" : c.Kind = VK.Flt
            Case "datetime", "smalldatetime", "datetime2", "datetimeoffset" : c.Kind = VK.DTime
            Case "date" : c.Kind = VK.DDate
            Case "time" : c.Kind = VK.TTime
            Case "char", "varchar", "nchar", "nvarchar", "sysname", "uniqueidentifier"
                c.Kind = VK.NStr : c.MaxChars = num(0, 4000)
                If c.MaxChars > 4000 Then c.MaxChars = -1
            Case "text", "ntext", "xml" : c.Kind = VK.NStr : c.MaxChars = -1
            Case "varbinary", "binary", "image", "timestamp", "rowversion", "blob" : c.Kind = VK.Bin
            Case Else : Return False
        End Select
        Return True
    End Function

    ' Computed columns: the type follows the values (integer, real, text, blob; canonical date text = datetime).
    Private Sub KindFromValues(c As ColInfo, rows As List(Of Object()), i As Integer)
        Dim hasInt = False, hasReal = False, hasStr = False, hasBlob = False, allDate = True, allBit = True, fits32 = True
        Dim maxLen = 0
        For Each r In rows
            Dim v = r(i)
            If TypeOf v Is Long Then
                hasInt = True
                Dim l = CLng(v)
                If l < Integer.MinValue OrElse l > Integer.MaxValue Then fits32 = False
                If l <> 0 AndAlso l <> 1 Then allBit = False
            ElseIf TypeOf v Is Double Then
                hasReal = True
            ElseIf TypeOf v Is String Then
                hasStr = True
                maxLen = Math.Max(maxLen, CStr(v).Length)
                If Not CanonRx.IsMatch(CStr(v)) Then allDate = False
            ElseIf TypeOf v Is Byte() Then
                hasBlob = True
            End If
        Next
        If hasBlob Then
            c.Kind = VK.Bin
        ElseIf hasStr Then
            c.Kind = If(allDate AndAlso Not hasInt AndAlso Not hasReal, VK.DTime, VK.NStr)
            c.MaxChars = If(maxLen > 4000, -1, 4000)
        ElseIf hasReal Then
            c.Kind = VK.Flt
        ElseIf hasInt Then
            c.Kind = If(allBit AndAlso _bitNames.Contains(c.Name), VK.Bit, If(fits32, VK.Int4, VK.Int8))
        Else
            c.Kind = If(_bitNames.Contains(c.Name), VK.Bit, VK.NStr)
        End If
    End Sub

    ' SQLite value -> the .NET value of the column's kind (Nothing for NULL or what can't be converted).
    Private Shared Function ConvertValue(c As ColInfo, v As Object) As Object
        If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
        Dim inv = CultureInfo.InvariantCulture
        Dim d As Double
        Dim isNum = TypeOf v Is Long OrElse TypeOf v Is Double OrElse (TypeOf v Is String AndAlso Double.TryParse(CStr(v), NumberStyles.Float, inv, d))
        If TypeOf v Is Long OrElse TypeOf v Is Double Then d = Convert.ToDouble(v)
        Select Case c.Kind
            ' Numbers are rounded and clamped to Int32, so 2.5 gives 2 and 3000000000 gives
            ' 2147483647, and text that isn't a number becomes NULL, where SQL Server raises an
            ' overflow or conversion error.
            Case VK.Int4 : Return If(isNum, CObj(CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, Math.Round(d))))), Nothing)
            Case VK.Int8 : Return If(TypeOf v Is Long, v, If(isNum, CObj(CLng(Math.Round(d))), Nothing))
            Case VK.Flt : Return If(isNum, CObj(d), Nothing)
            Case VK.Dec
                If TypeOf v Is Long Then Return CDec(CLng(v))
                If TypeOf v Is String Then
                    Dim m As Decimal
                    If Decimal.TryParse(CStr(v), NumberStyles.Float, inv, m) Then Return m
                    Return Nothing
                End If
                If isNum Then Return CDec(d)
                Return Nothing
            Case VK.Bit
                If isNum Then Return d <> 0
                Dim s = CStr(v).Trim()
                Return s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse s = "Y"
            Case VK.DTime, VK.DDate
                Dim dt As DateTime
                If TypeOf v Is String AndAlso Translator.ParseDate(CStr(v), dt) Then Return If(c.Kind = VK.DDate, dt.Date, dt)
                Return Nothing
            Case VK.TTime
                Dim ts As TimeSpan, dt As DateTime
                If TypeOf v Is String Then
                    If TimeSpan.TryParse(CStr(v), inv, ts) Then Return ts
                    If Translator.ParseDate(CStr(v), dt) Then Return dt.TimeOfDay
                End If
                Return Nothing
            Case VK.NStr
                If TypeOf v Is Double Then Return CDbl(v).ToString("R", inv)
                If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
                Return Convert.ToString(v, inv)
            Case Else
                If TypeOf v Is Byte() Then Return v
                Return Encoding.UTF8.GetBytes(Convert.ToString(v, inv))
        End Select
    End Function
End Class
