' Stand-in for Microsoft SQL Server (part of stubs/SqlServer): turns the T-SQL that the POS program sends
' into SQLite SQL. Token based: a tokenizer with nested parenthesis groups, a statement splitter that knows
' IF ... BEGIN ... END ELSE ..., and rewrites of the constructs the program uses.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Friend Enum TK
    Ident
    Str
    Num
    Param
    Op
    Group
    Raw
End Enum

Friend Class Tok
    Public Kind As TK
    Public Text As String
    Public Kids As List(Of Tok)
    Public Sub New(k As TK, t As String, Optional kids As List(Of Tok) = Nothing)
        Kind = k : Text = t : Me.Kids = kids
    End Sub
    ' True when this is the unbracketed keyword/identifier w (any case).
    Public Function Kw(ParamArray words() As String) As Boolean
        If Kind <> TK.Ident OrElse Text.StartsWith("[") Then Return False
        For Each w In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
    Public ReadOnly Property Name As String
        Get
            Return If(Text.StartsWith("["), Text.Substring(1, Text.Length - 2), Text)
        End Get
    End Property
End Class

' One statement of a batch: a plain statement (Toks) or IF Cond Then/Else.
Friend Class Stmt
    Public Toks As List(Of Tok)
    Public Cond As List(Of Tok)
    Public ThenPart As New List(Of Stmt)
    Public ElsePart As New List(Of Stmt)
End Class

Friend Module Translator
    Private ReadOnly MdyRx As New Regex("^(\d{1,2})/(\d{1,2})/(\d{4})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?\s*([AaPp][Mm])?)?$")
    Private ReadOnly YmdRx As New Regex("^(\d{4})[-/.](\d{1,2})[-/.](\d{1,2})(?:[ T](\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?$")
    Public Const NowSql As String = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"

    ' ---- dates: one canonical text form 'yyyy-MM-dd HH:mm:ss.fff' ----
    Public Function ParseDate(s As String, ByRef d As DateTime) As Boolean
        s = s.Trim()
        Dim m = YmdRx.Match(s)
        Dim y, mo, dd As Integer
        If m.Success Then
            y = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : dd = CInt(m.Groups(3).Value)
        Else
            ' Slash dates are always read month first, so 03/04/2020 is March 4. In SQL Server the
            ' order follows SET DATEFORMAT.
            m = MdyRx.Match(s)
            If Not m.Success Then Return False
            mo = CInt(m.Groups(1).Value) : dd = CInt(m.Groups(2).Value) : y = CInt(m.Groups(3).Value)
        End If
        If mo < 1 OrElse mo > 12 OrElse dd < 1 OrElse dd > DateTime.DaysInMonth(y, mo) Then Return False
        Dim h = If(m.Groups(4).Success, CInt(m.Groups(4).Value), 0)
        Dim mi = If(m.Groups(5).Success, CInt(m.Groups(5).Value), 0)
        Dim se = If(m.Groups(6).Success, CInt(m.Groups(6).Value), 0)
        If m.Groups.Count > 8 AndAlso m.Groups(8).Success Then
            Dim pm = m.Groups(8).Value.ToUpperInvariant() = "PM"
            If pm AndAlso h < 12 Then h += 12
            If Not pm AndAlso h = 12 Then h = 0
        End If
        If h > 23 OrElse mi > 59 OrElse se > 59 Then Return False
        d = New DateTime(y, mo, dd, h, mi, se)
        If m.Groups(7).Success Then d = d.AddTicks(CLng(m.Groups(7).Value.PadRight(7, "0"c)))
        Return True
    End Function

    Public Function Canon(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
    End Function

    ' A date string in any accepted form becomes canonical; anything else stays as it is.
    Public Function NormDate(s As String) As String
        Dim d As DateTime
        If s.Length >= 8 AndAlso s.Length <= 30 AndAlso ParseDate(s, d) Then Return Canon(d)
        Return s
    End Function

    ' ---- tokenizer ----
    Public Function Tokenize(s As String) As List(Of Tok)
        Dim root As New List(Of Tok), stack As New Stack(Of List(Of Tok))
        Dim cur = root, i = 0, n = s.Length
        While i < n
            Dim c = s(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                Dim e = s.IndexOf(ControlChars.Lf, i)
                i = If(e < 0, n, e + 1)
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                Dim e = s.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                i += 1
                Dim sb As New StringBuilder
                While i < n
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then
                            sb.Append("'"c) : i += 2
                            Continue While
                        End If
                        i += 1
                        Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                cur.Add(New Tok(TK.Str, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim e = s.IndexOf(close, i + 1)
                If e < 0 Then e = n
                cur.Add(New Tok(TK.Ident, "[" & s.Substring(i + 1, e - i - 1) & "]"))
                i = e + 1
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
                Dim m = Regex.Match(s.Substring(i), "^(0x[0-9a-fA-F]*|\d*\.?\d*(?:[eE][+-]?\d+)?)")
                cur.Add(New Tok(TK.Num, m.Value))
                i += Math.Max(1, m.Length)
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim st = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "@"c OrElse s(i) = "#"c OrElse s(i) = "$"c)
                    i += 1
                End While
                cur.Add(New Tok(If(c = "@"c, TK.Param, TK.Ident), s.Substring(st, i - st)))
            ElseIf c = "("c Then
                stack.Push(cur) : cur = New List(Of Tok) : i += 1
            ElseIf c = ")"c Then
                If stack.Count > 0 Then
                    Dim inner = cur
                    cur = stack.Pop()
                    cur.Add(New Tok(TK.Group, "()", inner))
                End If
                i += 1
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then
                    cur.Add(New Tok(TK.Op, two)) : i += 2
                Else
                    cur.Add(New Tok(TK.Op, c.ToString())) : i += 1
                End If
            End If
        End While
        While stack.Count > 0
            Dim inner = cur
            cur = stack.Pop()
            cur.Add(New Tok(TK.Group, "()", inner))
        End While
        Return root
    End Function

    Private ReadOnly GlueKw As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "AND", "OR", "ON", "IN", "JOIN", "FROM", "AS", "EXISTS", "WHERE", "NOT", "SELECT", "THEN", "ELSE", "WHEN", "BY", "TABLE", "KEY", "INTO", "UNIQUE"}

    Public Function Render(toks As List(Of Tok)) As String
        Dim sb As New StringBuilder
        Dim prev As Tok = Nothing
        For Each t In toks
            If prev IsNot Nothing Then
                Dim tight = (t.Kind = TK.Op AndAlso (t.Text = "." OrElse t.Text = ",")) OrElse
                            (prev.Kind = TK.Op AndAlso prev.Text = ".") OrElse
                            (t.Kind = TK.Group AndAlso prev.Kind = TK.Ident AndAlso Not GlueKw.Contains(prev.Text))
                If Not tight Then sb.Append(" "c)
            End If
            Select Case t.Kind
                Case TK.Str : sb.Append("'"c).Append(t.Text.Replace("'", "''")).Append("'"c)
                Case TK.Group : sb.Append("("c).Append(Render(t.Kids)).Append(")"c)
                Case Else : sb.Append(t.Text)
            End Select
            prev = t
        Next
        Return sb.ToString()
    End Function

    ' ---- statements: split on ';', GO and statement keywords; IF/ELSE and BEGIN...END blocks ----
    Public Function ParseBatch(sql As String) As List(Of Stmt)
        Dim toks = Tokenize(sql)
        Dim i = 0
        Return ParseList(toks, i, False)
    End Function

    Private Function ParseList(toks As List(Of Tok), ByRef i As Integer, untilEnd As Boolean) As List(Of Stmt)
        Dim list As New List(Of Stmt)
        While i < toks.Count
            Dim t = toks(i)
            If (t.Kind = TK.Op AndAlso t.Text = ";") OrElse t.Kw("GO") Then
                i += 1
            ElseIf t.Kw("END") AndAlso untilEnd Then
                Exit While
            ElseIf t.Kw("ELSE") Then
                If untilEnd Then Exit While
                i += 1 ' stray ELSE at top level
            ElseIf t.Kw("BEGIN") AndAlso Not (i + 1 < toks.Count AndAlso toks(i + 1).Kw("TRAN", "TRANSACTION")) Then
                list.AddRange(ParseBody(toks, i))
            Else
                list.Add(ParseOne(toks, i))
            End If
        End While
        Return list
    End Function

    Private Function ParseBody(toks As List(Of Tok), ByRef i As Integer) As List(Of Stmt)
        If i < toks.Count AndAlso toks(i).Kw("BEGIN") AndAlso Not (i + 1 < toks.Count AndAlso toks(i + 1).Kw("TRAN", "TRANSACTION")) Then
            i += 1
            Dim l = ParseList(toks, i, True)
            If i < toks.Count AndAlso toks(i).Kw("END") Then i += 1
            Return l
        End If
        Dim one As New List(Of Stmt)
        If i < toks.Count Then one.Add(ParseOne(toks, i))
        Return one
    End Function

    Private ReadOnly Starters As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "CREATE", "INSERT", "IF", "BEGIN", "GO", "DROP", "ALTER", "DECLARE", "PRINT", "TRUNCATE", "USE", "COMMIT", "ROLLBACK"}

    Private Function ParseOne(toks As List(Of Tok), ByRef i As Integer) As Stmt
        Dim st As New Stmt
        If toks(i).Kw("IF") Then
            i += 1
            st.Cond = New List(Of Tok)
            While i < toks.Count AndAlso Not toks(i).Kw("BEGIN", "INSERT", "UPDATE", "DELETE", "SELECT", "SET", "IF", "RETURN", "PRINT")
                st.Cond.Add(toks(i)) : i += 1
            End While
            st.ThenPart = ParseBody(toks, i)
            While i < toks.Count AndAlso toks(i).Kind = TK.Op AndAlso toks(i).Text = ";"
                i += 1
            End While
            If i < toks.Count AndAlso toks(i).Kw("ELSE") Then
                i += 1
                st.ElsePart = ParseBody(toks, i)
            End If
            Return st
        End If
        st.Toks = New List(Of Tok) From {toks(i)}
        Dim first = toks(i)
        Dim caseDepth = If(first.Kw("CASE"), 1, 0)
        i += 1
        While i < toks.Count
            Dim t = toks(i)
            If t.Kind = TK.Op AndAlso t.Text = ";" Then Exit While
            If t.Kw("CASE") Then caseDepth += 1
            If t.Kw("END") Then
                If caseDepth = 0 Then Exit While
                caseDepth -= 1
            End If
            If caseDepth = 0 Then
                If t.Kw("ELSE") Then Exit While
                If t.Kind = TK.Ident AndAlso Not t.Text.StartsWith("[") AndAlso Starters.Contains(t.Text) AndAlso
                   Not (t.Kw("INSERT") AndAlso first.Kw("ALTER")) Then Exit While
                Dim prev = toks(i - 1)
                If t.Kw("UPDATE", "DELETE") AndAlso Not prev.Kw("ON") AndAlso Not prev.Kw("FOR") Then Exit While
                If t.Kw("SET") AndAlso Not first.Kw("UPDATE") AndAlso Not prev.Kw("ON", "DELETE", "UPDATE") Then Exit While
                If t.Kw("SELECT") AndAlso first.Kw("SET", "USE", "PRINT", "DECLARE") Then Exit While
            End If
            st.Toks.Add(t) : i += 1
        End While
        Return st
    End Function

    ' ---- expression rewrites ----
    Private Function SplitCommas(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok)) From {New List(Of Tok)}
        For Each t In toks
            If t.Kind = TK.Op AndAlso t.Text = "," Then res.Add(New List(Of Tok)) Else res(res.Count - 1).Add(t)
        Next
        Return res
    End Function

    Private Function ConvExpr(typeToks As List(Of Tok), expr As String) As String
        ' Only the type name is used. A length or precision such as varchar(3) or decimal(10,2) is
        ' ignored, so the conversion neither truncates nor rounds as SQL Server would. Decimal and
        ' money become REAL (floating point) rather than exact values.
        Dim tn = If(typeToks.Count > 0, typeToks(0).Name.ToLowerInvariant(), "")
        Select Case tn
            Case "date" : Return "tsql_date(" & expr & ")"
            Case "datetime", "smalldatetime", "datetime2" : Return "tsql_datetime(" & expr & ")"
            Case "int", "bigint", "smallint", "tinyint", "bit" : Return "CAST(" & expr & " AS INTEGER)"
            Case "decimal", "numeric", "money", "float", "real", "smallmoney" : Return "CAST(" & expr & " AS REAL)"
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext" : Return "tsql_str(" & expr & ")"
            Case Else : Return expr
        End Select
    End Function

    Private ReadOnly Hints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "NOLOCK", "READUNCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "NOWAIT", "READPAST", "TABLOCK", "TABLOCKX", "XLOCK", "PAGLOCK", "READCOMMITTED"}

    Private Function IsHintGroup(t As Tok) As Boolean
        Return t.Kind = TK.Group AndAlso t.Kids.Count > 0 AndAlso t.Kids.All(Function(k) (k.Kind = TK.Op AndAlso k.Text = ",") OrElse (k.Kind = TK.Ident AndAlso Hints.Contains(k.Text)))
    End Function

    ' Translates one level of tokens (recursing into groups).
    Public Function Translate(toks As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        Dim i = 0
        While i < toks.Count
            Dim t = toks(i)
            Dim nx = If(i + 1 < toks.Count, toks(i + 1), Nothing)
            Dim isCall = nx IsNot Nothing AndAlso nx.Kind = TK.Group
            If t.Kind = TK.Ident AndAlso t.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso nx IsNot Nothing AndAlso nx.Text = "." Then
                i += 2 : Continue While
            End If
            ' Locking hints such as NOLOCK or UPDLOCK are removed, so none of the locking they ask
            ' for in SQL Server applies.
            If t.Kw("WITH") AndAlso nx IsNot Nothing AndAlso IsHintGroup(nx) Then
                i += 2 : Continue While
            End If
            If i = 0 AndAlso nx IsNot Nothing AndAlso ((t.Kw("INSERT") AndAlso Not nx.Kw("INTO")) OrElse (t.Kw("DELETE") AndAlso Not nx.Kw("FROM"))) Then
                o.Add(t) : o.Add(New Tok(TK.Ident, If(t.Kw("INSERT"), "INTO", "FROM"))) : i += 1 : Continue While ' INSERT T / DELETE T
            End If
            If (IsHintGroup(t) AndAlso i > 0 AndAlso toks(i - 1).Kind = TK.Ident) OrElse t.Kw("CLUSTERED", "NONCLUSTERED") Then
                i += 1 : Continue While
            End If
            Select Case t.Kind
                Case TK.Ident
                    Dim up = If(t.Text.StartsWith("["), "", t.Text.ToUpperInvariant())
                    If isCall Then
                        Dim args = nx.Kids
                        Dim repl As String = Nothing
                        Select Case up
                            Case "GETDATE", "SYSDATETIME", "CURRENT_TIMESTAMP" : repl = NowSql
                            Case "GETUTCDATE", "SYSUTCDATETIME" : repl = "strftime('%Y-%m-%d %H:%M:%f','now')"
                            ' The argument of IDENT_CURRENT is discarded, so it yields the last
                            ' rowid this connection inserted into any table. In SQL Server it
                            ' gives the last identity of the named table from any session.
                            Case "SCOPE_IDENTITY", "IDENT_CURRENT" : repl = "last_insert_rowid()"
                            Case "CONVERT"
                                Dim parts = SplitCommas(args)
                                ' The third CONVERT argument (the style) is ignored. For example,
                                ' CONVERT(varchar, d, 103) does not produce a dd/mm/yyyy string as
                                ' in SQL Server.
                                If parts.Count >= 2 Then repl = ConvExpr(parts(0), Render(Translate(parts(1))))
                            Case "CAST"
                                Dim k = args.FindLastIndex(Function(a) a.Kw("AS"))
                                If k > 0 Then repl = ConvExpr(args.Skip(k + 1).ToList(), Render(Translate(args.Take(k).ToList())))
                        End Select
                        If repl IsNot Nothing Then
                            o.Add(New Tok(TK.Raw, repl)) : i += 2 : Continue While
                        End If
                        Dim fname As String = Nothing
                        Select Case up
                            Case "ISNULL" : fname = "ifnull"
                            Case "YEAR", "MONTH", "DAY", "RIGHT", "LEFT" : fname = "tsql_" & up.ToLowerInvariant()
                            ' On text, length counts trailing spaces, which SQL Server's LEN
                            ' excludes. DATALENGTH here gives a character count, not SQL Server's
                            ' byte count of two per nvarchar character.
                            Case "LEN", "DATALENGTH" : fname = "length"
                            Case "SUBSTRING" : fname = "substr"
                        End Select
                        If fname IsNot Nothing Then
                            o.Add(New Tok(TK.Ident, fname)) : o.Add(New Tok(TK.Group, "()", Translate(args))) : i += 2 : Continue While
                        End If
                    End If
                    If up = "CURRENT_TIMESTAMP" Then
                        o.Add(New Tok(TK.Raw, NowSql))
                    ElseIf up = "TRAN" Then
                        o.Add(New Tok(TK.Ident, "TRANSACTION"))
                    Else
                        o.Add(t)
                    End If
                Case TK.Param
                    Select Case t.Text.ToUpperInvariant()
                        Case "@@IDENTITY" : o.Add(New Tok(TK.Raw, "last_insert_rowid()"))
                        ' changes() counts only the rows altered by the latest INSERT, UPDATE or
                        ' DELETE. After a SELECT, SQL Server's @@ROWCOUNT gives the number of rows
                        ' returned instead.
                        Case "@@ROWCOUNT" : o.Add(New Tok(TK.Raw, "changes()"))
                        Case Else : o.Add(New Tok(TK.Param, t.Text.ToLowerInvariant()))
                    End Select
                Case TK.Str
                    ' Every string literal that parses as a date is rewritten to the canonical
                    ' form, even when it is plain text being stored. For example, '1/2/2020'
                    ' becomes '2020-01-02 00:00:00.000', while SQL Server keeps the literal as
                    ' written.
                    o.Add(New Tok(TK.Str, NormDate(t.Text)))
                Case TK.Group
                    o.Add(New Tok(TK.Group, "()", Translate(t.Kids)))
                Case Else
                    o.Add(t)
            End Select
            i += 1
        End While
        o = RewritePlus(o)
        Return TopToLimit(o)
    End Function

    ' SELECT [DISTINCT] TOP n / TOP (n) ... -> SELECT ... LIMIT n (at the end of this level).
    Private Function TopToLimit(toks As List(Of Tok)) As List(Of Tok)
        For j = 0 To toks.Count - 3
            If toks(j).Kw("SELECT") Then
                Dim k = j + 1
                If toks(k).Kw("DISTINCT", "ALL") Then k += 1
                If k + 1 < toks.Count AndAlso toks(k).Kw("TOP") Then
                    Dim n = toks(k + 1)
                    Dim lim = If(n.Kind = TK.Group, Render(n.Kids), n.Text)
                    toks.RemoveRange(k, 2)
                    toks.Add(New Tok(TK.Raw, "LIMIT " & lim))
                End If
                Exit For
            End If
        Next
        Return toks
    End Function

    Private ReadOnly BoundaryKw As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "DISTINCT", "TOP", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "AS", "BY", "GROUP", "ORDER", "HAVING", "THEN",
        "WHEN", "ELSE", "CASE", "END", "IN", "IS", "LIKE", "BETWEEN", "SET", "VALUES", "INTO", "JOIN", "INNER", "LEFT", "RIGHT",
        "OUTER", "FULL", "CROSS", "UNION", "ALL", "EXISTS", "ASC", "DESC", "LIMIT", "INSERT", "UPDATE", "DELETE", "ESCAPE", "WITH", "OFFSET"}

    Private Function IsBoundary(t As Tok) As Boolean
        If t.Kind = TK.Op Then Return t.Text <> "+" AndAlso t.Text <> "-" AndAlso t.Text <> "*" AndAlso t.Text <> "/" AndAlso t.Text <> "%" AndAlso t.Text <> "."
        Return t.Kind = TK.Ident AndAlso Not t.Text.StartsWith("[") AndAlso BoundaryKw.Contains(t.Text)
    End Function

    Private Function IsOperandEnd(t As Tok) As Boolean
        Return t.Kind <> TK.Op
    End Function

    ' a + b -> tsql_add(a, b): adds numbers, joins strings (NULL if either is NULL), like T-SQL's '+'.
    Private Function RewritePlus(toks As List(Of Tok)) As List(Of Tok)
        If Not toks.Any(Function(t) t.Kind = TK.Op AndAlso t.Text = "+") Then Return toks
        Dim o As New List(Of Tok), run As New List(Of Tok)
        For Each t In toks
            If IsBoundary(t) Then
                FlushRun(run, o) : o.Add(t)
            Else
                run.Add(t)
            End If
        Next
        FlushRun(run, o)
        Return o
    End Function

    Private Sub FlushRun(run As List(Of Tok), o As List(Of Tok))
        Dim terms As New List(Of List(Of Tok)), ops As New List(Of String), cur As New List(Of Tok)
        For Each t In run
            If t.Kind = TK.Op AndAlso (t.Text = "+" OrElse t.Text = "-") AndAlso cur.Count > 0 AndAlso IsOperandEnd(cur(cur.Count - 1)) Then
                terms.Add(cur) : ops.Add(t.Text) : cur = New List(Of Tok)
            Else
                cur.Add(t)
            End If
        Next
        terms.Add(cur)
        If Not ops.Contains("+") Then
            o.AddRange(run)
        Else
            Dim acc = Render(terms(0))
            For k = 0 To ops.Count - 1
                acc = If(ops(k) = "+", "tsql_add(" & acc & ", " & Render(terms(k + 1)) & ")", acc & " - " & Render(terms(k + 1)))
            Next
            o.Add(New Tok(TK.Raw, acc))
        End If
        run.Clear()
    End Sub

    ' ---- CREATE TABLE: T-SQL column types kept as SQLite declared types; IDENTITY -> INTEGER PRIMARY KEY AUTOINCREMENT;
    '      text columns get COLLATE NOCASE so that = and LIKE ignore case ----
    Private ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname"}

    Public Function CreateTable(toks As List(Of Tok)) As String
        Dim gi = toks.FindIndex(Function(t) t.Kind = TK.Group)
        If gi < 0 Then Return Render(Translate(toks))
        Dim head = Render(Translate(toks.Take(gi).ToList()))
        Dim items = SplitCommas(toks(gi).Kids).Where(Function(x) x.Count > 0).ToList()
        Dim identCol = items.FirstOrDefault(Function(it) it.Any(Function(t) t.Kw("IDENTITY")))
        Dim defs As New List(Of String)
        For Each it In items
            ' FOREIGN KEY, CHECK and INDEX table constraints are dropped. A table-level PRIMARY
            ' KEY is also dropped when an IDENTITY column exists, because that column becomes the
            ' key instead.
            If it(0).Kw("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX") Then
                Dim isPk = it.Any(Function(t) t.Kw("PRIMARY")), isUq = it.Any(Function(t) t.Kw("UNIQUE"))
                Dim cols = it.FirstOrDefault(Function(t) t.Kind = TK.Group)
                If cols Is Nothing OrElse Not (isPk OrElse isUq) Then Continue For
                Dim names = String.Join(", ", SplitCommas(cols.Kids).Select(Function(c) "[" & c(0).Name & "]"))
                If isPk AndAlso identCol IsNot Nothing Then Continue For
                defs.Add(If(isPk, "PRIMARY KEY (", "UNIQUE (") & names & ")")
                Continue For
            End If
            Dim name = "[" & it(0).Name & "]"
            If it Is identCol Then
                ' Any declared type and IDENTITY seed or increment is replaced. For example,
                ' IDENTITY(100,5) still numbers from SQLite's own rowid sequence.
                defs.Add(name & " INTEGER PRIMARY KEY AUTOINCREMENT")
                Continue For
            End If
            Dim p = 1
            Dim typ = ""
            If p < it.Count AndAlso it(p).Kind = TK.Ident Then
                typ = it(p).Name.ToLowerInvariant() : p += 1
                If typ = "integer" Then typ = "int"
                If typ = "double" AndAlso p < it.Count AndAlso it(p).Kw("PRECISION") Then p += 1
                If p < it.Count AndAlso it(p).Kind = TK.Group Then typ &= "(" & Render(it(p).Kids).Replace(" ", "").ToLowerInvariant().Replace("max", "2147483647") & ")" : p += 1
            End If
            Dim sb As New StringBuilder(name & " " & typ)
            If TextTypes.Contains(Regex.Replace(typ, "\(.*", "")) Then sb.Append(" COLLATE NOCASE")
            While p < it.Count
                Dim t = it(p)
                If t.Kw("NOT") Then
                    sb.Append(" NOT NULL") : p += 2
                ElseIf t.Kw("DEFAULT") Then
                    Dim e As New List(Of Tok)
                    p += 1
                    While p < it.Count AndAlso (e.Count = 0 OrElse Not it(p).Kw("NOT", "NULL", "PRIMARY", "UNIQUE", "CONSTRAINT", "CHECK", "REFERENCES"))
                        e.Add(it(p)) : p += 1
                    End While
                    sb.Append(" DEFAULT (" & Render(Translate(e)) & ")")
                ElseIf t.Kw("PRIMARY") Then
                    sb.Append(" PRIMARY KEY") : p += 2
                ElseIf t.Kw("UNIQUE") Then
                    sb.Append(" UNIQUE") : p += 1
                ElseIf t.Kw("CONSTRAINT", "COLLATE") Then
                    p += 2
                ElseIf t.Kw("REFERENCES", "CHECK") Then
                    ' REFERENCES or CHECK ends the column definition, so the reference or check
                    ' and everything after it are dropped. Neither is enforced, unlike in SQL
                    ' Server.
                    Exit While
                Else
                    p += 1 ' NULL, CLUSTERED, NONCLUSTERED, ROWGUIDCOL, ...
                End If
            End While
            defs.Add(sb.ToString())
        Next
        Return head & " (" & String.Join(", ", defs) & ")"
    End Function
End Module
