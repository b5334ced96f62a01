' Stand-in for Microsoft SQL Server (part of stubs/SqlServer): the TDS 7.x token stream that the server writes,
' and the reader for typed RPC parameter values that the client sends.
Imports System.IO
Imports System.Numerics
Imports System.Text

Friend Enum VK
    Int4
    Int8
    Bit
    Dec
    Flt
    DTime
    DDate
    TTime
    NStr
    Bin
End Enum

' One result column as sent in COLMETADATA.
Friend Class ColInfo
    Public Name As String
    Public Kind As VK = VK.NStr
    Public Prec As Byte = 38
    Public Scale As Byte
    Public MaxChars As Integer = 4000 ' -1 = max (PLP)
    Public Identity As Boolean
    Public BaseTable As String
    Public BaseCol As String
    Public IsKey As Boolean
End Class

Friend Class TdsWriter
    Public Const TokDone As Byte = &HFD, TokDoneProc As Byte = &HFE, TokDoneInProc As Byte = &HFF
    Public ReadOnly Ms As New MemoryStream
    Private ReadOnly W As New BinaryWriter(Ms)
    Public LastDone As Integer = -1
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS
    Private Shared ReadOnly Day1900 As New DateTime(1900, 1, 1)

    Public Sub B(v As Integer)
        W.Write(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        W.Write(CUShort(v And &HFFFF))
    End Sub
    Public Sub I32(v As Integer)
        W.Write(v)
    End Sub
    Public Sub I64(v As Long)
        W.Write(v)
    End Sub
    Public Sub Bytes(b As Byte())
        W.Write(b)
    End Sub
    Public Sub BVarChar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ' A token with a USHORT length followed by the body that fill writes.
    Private Sub Sized(token As Byte, fill As Action(Of TdsWriter))
        Dim inner As New TdsWriter
        fill(inner)
        B(token) : U16(CInt(inner.Ms.Length)) : Bytes(inner.Ms.ToArray())
    End Sub

    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        B(token) : LastDone = CInt(Ms.Position) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub ClearMore()
        If LastDone >= 0 Then Ms.GetBuffer()(LastDone) = CByte(Ms.GetBuffer()(LastDone) And &HFE)
    End Sub

    ''' <summary>
    ''' The error token always carries state 1, line number 1, an empty procedure name and a fixed
    ''' server name, whereas SQL Server reports the real error state, the line in the batch and its
    ''' own instance name.
    ''' </summary>
    Public Sub [Error](number As Integer, msg As String, cls As Integer)
        Sized(&HAA, Sub(x)
                        x.I32(number) : x.B(1) : x.B(cls) : x.USVarChar(msg) : x.BVarChar("SqlServerStandIn") : x.BVarChar("") : x.I32(1)
                    End Sub)
    End Sub

    Public Sub Info(number As Integer, msg As String)
        Sized(&HAB, Sub(x)
                        x.I32(number) : x.B(1) : x.B(0) : x.USVarChar(msg) : x.BVarChar("SqlServerStandIn") : x.BVarChar("") : x.I32(1)
                    End Sub)
    End Sub

    Public Sub EnvString(type As Integer, nv As String, ov As String)
        Sized(&HE3, Sub(x)
                        x.B(type) : x.BVarChar(nv) : x.BVarChar(ov)
                    End Sub)
    End Sub

    Public Sub EnvBytes(type As Integer, nv As Byte(), ov As Byte())
        Sized(&HE3, Sub(x)
                        x.B(type) : x.B(nv.Length) : x.Bytes(nv) : x.B(ov.Length) : x.Bytes(ov)
                    End Sub)
    End Sub

    Public Sub LoginAck(tdsVersion As UInteger)
        Sized(&HAD, Sub(x)
                        x.B(1)
                        x.B(CInt(tdsVersion >> 24)) : x.B(CInt(tdsVersion >> 16)) : x.B(CInt(tdsVersion >> 8)) : x.B(CInt(tdsVersion))
                        x.BVarChar("Microsoft SQL Server")
                        x.B(12) : x.B(0) : x.B(&H7) : x.B(&HD0) ' 12.0.2000
                    End Sub)
    End Sub

    Public Sub ColMetadata(cols As List(Of ColInfo))
        B(&H81) : U16(cols.Count)
        For Each c In cols
            I32(0)
            ' nullable, updatability "unknown" (so nothing is read-only), identity
            U16(&H1 Or &H8 Or If(c.Identity, &H10, 0))
            Select Case c.Kind
                Case VK.Int4 : B(&H26) : B(4)
                Case VK.Int8 : B(&H26) : B(8)
                Case VK.Bit : B(&H68) : B(1)
                ' Every decimal column is declared with length 17, and every value is later sent
                ' with 16 mantissa bytes, whatever the precision. SQL Server instead uses 5, 9, 13
                ' or 17 bytes depending on the precision.
                Case VK.Dec : B(&H6A) : B(17) : B(c.Prec) : B(c.Scale)
                Case VK.Flt : B(&H6D) : B(8)
                Case VK.DTime : B(&H6F) : B(8)
                Case VK.DDate : B(&H28)
                Case VK.TTime : B(&H29) : B(7)
                Case VK.NStr : B(&HE7) : U16(If(c.MaxChars < 0, &HFFFF, c.MaxChars * 2)) : Bytes(Collation)
                ' Binary columns are always declared as varbinary(max), whatever length the table
                ' gives them.
                Case VK.Bin : B(&HA5) : U16(&HFFFF)
            End Select
            BVarChar(c.Name)
        Next
    End Sub

    ' Browse-mode data (SET NO_BROWSETABLE ON): TABNAME + COLINFO, from which the client's GetSchemaTable takes
    ' BaseTableName, BaseColumnName, IsKey and IsExpression.
    Public Sub BrowseInfo(cols As List(Of ColInfo))
        Dim tables = cols.Where(Function(c) c.BaseTable IsNot Nothing).Select(Function(c) c.BaseTable).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        Sized(&HA4, Sub(x)
                        For Each t In tables
                            x.B(1) : x.USVarChar(t)
                        Next
                    End Sub)
        Sized(&HA5, Sub(x)
                        For i = 0 To cols.Count - 1
                            Dim c = cols(i)
                            Dim tn = If(c.BaseTable Is Nothing, 0, tables.FindIndex(Function(t) String.Equals(t, c.BaseTable, StringComparison.OrdinalIgnoreCase)) + 1)
                            Dim diff = tn > 0 AndAlso Not String.Equals(c.BaseCol, c.Name, StringComparison.Ordinal)
                            x.B(i + 1) : x.B(tn)
                            x.B(If(tn = 0, &H4, 0) Or If(c.IsKey, &H8, 0) Or If(diff, &H20, 0))
                            If diff Then x.BVarChar(c.BaseCol)
                        Next
                    End Sub)
    End Sub

    Private Sub Plp(data As Byte())
        I64(data.Length)
        If data.Length > 0 Then I32(data.Length) : Bytes(data)
        I32(0)
    End Sub

    ' One value of a ROW token; v is already converted to the column's .NET type or Nothing.
    Public Sub Value(c As ColInfo, v As Object)
        If v Is Nothing Then
            Select Case c.Kind
                Case VK.NStr
                    If c.MaxChars < 0 Then I64(-1) Else U16(&HFFFF)
                Case VK.Bin : I64(-1)
                Case Else : B(0)
            End Select
            Return
        End If
        Select Case c.Kind
            Case VK.Int4 : B(4) : I32(CInt(v))
            Case VK.Int8 : B(8) : I64(CLng(v))
            Case VK.Bit : B(1) : B(If(CBool(v), 1, 0))
            Case VK.Flt : B(8) : W.Write(CDbl(v))
            Case VK.Dec
                Dim d = Math.Round(CDec(v), Math.Min(CInt(c.Scale), 28))
                Dim bits = Decimal.GetBits(d)
                Dim mant = New BigInteger(CUInt(bits(0))) + (New BigInteger(CUInt(bits(1))) << 32) + (New BigInteger(CUInt(bits(2))) << 64)
                Dim sc = (bits(3) >> 16) And &HFF
                If sc < c.Scale Then mant *= BigInteger.Pow(10, c.Scale - sc)
                If sc > c.Scale Then mant /= BigInteger.Pow(10, sc - c.Scale)
                Dim raw = mant.ToByteArray()
                Dim buf(15) As Byte
                Array.Copy(raw, buf, Math.Min(16, raw.Length))
                B(17) : B(If(d < 0, 0, 1)) : Bytes(buf)
            Case VK.DTime
                Dim dt = CDate(v)
                Dim ticks = CLng(Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                Dim days = CInt((dt.Date - Day1900).TotalDays)
                ' A time that rounds up to a whole day is clamped to the last tick of the same
                ' day. For example, 23:59:59.999 gives 25,920,000 ticks, which is clamped to
                ' 25,919,999 (23:59:59.997). SQL Server instead rounds that value to midnight of
                ' the next day.
                If ticks >= 300L * 86400 Then ticks = 300L * 86400 - 1
                B(8) : I32(days) : I32(CInt(ticks))
            Case VK.DDate
                Dim days = CInt((CDate(v).Date - DateTime.MinValue).TotalDays)
                B(3) : B(days) : B(days >> 8) : B(days >> 16)
            Case VK.TTime
                Dim t = CType(v, TimeSpan).Ticks
                B(5)
                For k = 0 To 4
                    B(CInt((t >> (8 * k)) And &HFF))
                Next
            Case VK.NStr
                Dim b = Encoding.Unicode.GetBytes(CStr(v))
                If c.MaxChars < 0 Then
                    Plp(b)
                Else
                    U16(b.Length) : Bytes(b)
                End If
            Case VK.Bin : Plp(CType(v, Byte()))
        End Select
    End Sub
End Class

' Reads the client's request bodies (LOGIN7, RPC parameters).
Friend Class TdsReader
    Public ReadOnly Buf As Byte()
    Public Pos As Integer
    Private Shared ReadOnly Day1900 As New DateTime(1900, 1, 1)
    Private Shared ReadOnly Cp1252 As Encoding = GetCp1252()

    Private Shared Function GetCp1252() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(1252)
    End Function

    Public Sub New(b As Byte(), Optional p As Integer = 0)
        Buf = b : Pos = p
    End Sub
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= Buf.Length
        End Get
    End Property
    Public Function B() As Integer
        Pos += 1 : Return Buf(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(Buf, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Buf, Pos - 4)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(Buf, Pos, r, 0, n) : Pos += n
        Return r
    End Function
    Public Function UStr(chars As Integer) As String
        Return Encoding.Unicode.GetString(Take(chars * 2))
    End Function
    Public Function BVarChar() As String
        Return UStr(B())
    End Function
    Public Sub SkipAllHeaders()
        If Buf.Length >= 4 Then
            Dim total = BitConverter.ToInt32(Buf, Pos)
            If total >= 4 AndAlso total <= Buf.Length - Pos Then Pos += total
        End If
    End Sub

    Private Function Le(b As Byte()) As Long
        Dim v As Long = 0
        For k = b.Length - 1 To 0 Step -1
            v = (v << 8) Or b(k)
        Next
        Return v
    End Function

    Private Function ReadPlp() As Byte()
        Dim total = BitConverter.ToUInt64(Buf, Pos) : Pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Buf, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function

    ' TYPE_INFO + value of one RPC parameter, as a value SQLite can bind (Long, Double, String, Byte(), DBNull).
    Public Function TypedValue() As Object
        Dim t = B()
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 ' INTN, BITN, FLTN, MONEYN, DATETIMN, GUID
                B()
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim raw = Take(n)
                Select Case t
                    Case &H26, &H68 : Return If(n = 1, CLng(raw(0)), If(n = 2, CLng(BitConverter.ToInt16(raw, 0)), If(n = 4, CLng(BitConverter.ToInt32(raw, 0)), BitConverter.ToInt64(raw, 0))))
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(raw, 0)), BitConverter.ToDouble(raw, 0))
                    ' Money parameters become Double, so amounts lose the exact scale of four
                    ' decimals that SQL Server keeps.
                    Case &H6E : Return If(n = 4, BitConverter.ToInt32(raw, 0) / 10000.0, ((CLng(BitConverter.ToInt32(raw, 0)) << 32) Or BitConverter.ToUInt32(raw, 4)) / 10000.0)
                    Case &H6F
                        If n = 4 Then Return Translator.Canon(Day1900.AddDays(BitConverter.ToUInt16(raw, 0)).AddMinutes(BitConverter.ToUInt16(raw, 2)))
                        Return Translator.Canon(Day1900.AddDays(BitConverter.ToInt32(raw, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(raw, 4) * 10.0 / 3)))
                    Case Else : Return New Guid(raw).ToString()
                End Select
            Case &H30 : Return CLng(B())
            Case &H34 : Pos += 2 : Return CLng(BitConverter.ToInt16(Buf, Pos - 2))
            Case &H38 : Return CLng(I32())
            Case &H7F : Pos += 8 : Return BitConverter.ToInt64(Buf, Pos - 8)
            Case &H32 : Return CLng(B())
            Case &H3E : Pos += 8 : Return BitConverter.ToDouble(Buf, Pos - 8)
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                B()
                B()
                Dim scale = B()
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim sign = B()
                Dim raw = Take(n - 1)
                Dim mant = New BigInteger(raw.Concat({CByte(0)}).ToArray())
                Dim d = CDec(mant) / CDec(BigInteger.Pow(10, scale))
                ' Decimal and numeric parameters are returned as Double, not as an exact decimal
                ' as in SQL Server.
                Return CDbl(If(sign = 0, -d, d))
            Case &H28 ' DATEN
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Return Translator.Canon(DateTime.MinValue.AddDays(Le(Take(3))))
            Case &H29, &H2A, &H2B ' TIMEN, DATETIME2N, DATETIMEOFFSETN
                Dim scale = B()
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim tlen = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim ticks = Le(Take(tlen)) * CLng(Math.Pow(10, 7 - scale))
                If t = &H29 Then Return New TimeSpan(ticks).ToString("hh\:mm\:ss\.fffffff").TrimEnd("0"c).TrimEnd("."c)
                Dim d = DateTime.MinValue.AddDays(Le(Take(3))).AddTicks(ticks)
                ' The offset is added to the stored UTC time and then dropped, so the value keeps
                ' the local wall time but loses its offset, which SQL Server would retain.
                If t = &H2B Then d = d.AddMinutes(BitConverter.ToInt16(Take(2), 0))
                Return Translator.Canon(d)
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD ' NVARCHAR, VARCHAR, NCHAR, CHAR, VARBINARY, BINARY
                Dim maxLen = U16()
                Dim isText = t <> &HA5 AndAlso t <> &HAD
                If isText Then Pos += 5
                Dim raw As Byte()
                If maxLen = &HFFFF Then
                    raw = ReadPlp()
                Else
                    Dim n = U16()
                    raw = If(n = &HFFFF, Nothing, Take(n))
                End If
                If raw Is Nothing Then Return DBNull.Value
                If Not isText Then Return raw
                Dim s = If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(raw), Cp1252.GetString(raw))
                Return Translator.NormDate(s)
            Case Else
                ' Parameter types not listed in this Select, for example xml or sql_variant, throw
                ' here, although SQL Server accepts them.
                Throw New NotSupportedException("parameter type 0x" & t.ToString("X2") & " is not supported")
        End Select
    End Function
End Class
