' Stand-in for the KBank Hypercom EDC terminal (card, Thai QR, Alipay, WeChat Pay) on a serial port, which can't
' be had here. It makes a pseudo-terminal pair with socat, links the POS's end as <link> (a name that Mono's
' SerialPort.GetPortNames lists, e.g. /dev/ttyUSB9) and answers on the other end as the terminal does: ACK to
' each request frame (NAK when its ETX or LRC is wrong), one response frame with the same transaction code,
' then it takes the POS's ACK. A sale's answer depends on the satang of its amount (field 40):
'   .91 declined (51 DECLINED)            .92 cancelled by the customer (UC USER CANCEL)
'   .93 approved, but the answer is lost: ACK and no frame, so the POS times out and its inquiry finds it
'   .94 ACK and no frame, nothing approved .95 as .93, but the terminal keeps no approval, trace or RRN
'   .96 NAK                               any other amount is approved
' Inquiry by R1 (74), inquiry of the last QR (IQ), cancel of the last QR (CQ), void by trace (26), refund (27)
' and settlement (50) answer from the transactions approved since it started; one not found is 25 NOT FOUND.
' Usage: Edc <link>   prints "port=<link>" when ready; stops, removing the links, when standard input closes.
Imports System.IO
Imports System.Text
Imports System.Threading

Module Program
    Const STX As Byte = 2, ETX As Byte = 3, ACK As Byte = 6, NAK As Byte = &H15, FS As Byte = &H1C

    Private Class Txn
        Public Code, Wallet, Amount, R1, R2, Approval, Trace, Rrn, CardNo, CardType, Day, Time As String
        ' False once voided, cancelled, refunded or settled.
        Public Open As Boolean = True
    End Class

    Private ReadOnly Done As New List(Of Txn)
    Private _io As FileStream
    Private _back As Integer = -1
    Private _trace As Integer
    Private _batch As Integer = 1

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: Edc <link, e.g. /dev/ttyUSB9>")
            Return 2
        End If
        Dim link As String = args(0)
        Dim term As String = Path.Combine(Path.GetTempPath(), "edc-" & Environment.ProcessId & ".pty")
        Dim socat As Process = Process.Start("socat", $"pty,raw,echo=0,link={link} pty,raw,echo=0,link={term}")
        Try
            For i = 1 To 100
                If File.Exists(link) AndAlso File.Exists(term) Then Exit For
                Thread.Sleep(50)
            Next
            _io = New FileStream(term, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
            Console.WriteLine("port=" & link)
            Console.Out.Flush()
            Console.In.ReadToEnd()
        Finally
            If Not socat.HasExited Then socat.Kill()
            socat.WaitForExit()
            File.Delete(link)
            File.Delete(term)
        End Try
        Return 0
    End Function

    Private Sub Serve()
        Try
            Do
                If NextByte() <> STX Then Continue Do
                Dim hi As Integer = NextByte(), lo As Integer = NextByte()
                Dim n As Integer
                If Not Integer.TryParse(hi.ToString("X2") & lo.ToString("X2"), n) Then
                    Write(NAK)
                    Continue Do
                End If
                Dim content(n - 1) As Byte
                For i = 0 To n - 1
                    content(i) = CByte(NextByte())
                Next
                Dim etx As Integer = NextByte(), lrc As Integer = NextByte()
                Dim x As Integer = hi Xor lo Xor etx
                For Each b In content
                    x = x Xor b
                Next
                If etx <> ETX OrElse x <> lrc OrElse n < 18 Then
                    Log("bad frame: NAK")
                    Write(NAK)
                    Continue Do
                End If
                Answer(content)
            Loop
        Catch ex As Exception
            Log("stopped: " & ex.Message)
        End Try
    End Sub

    Private Sub Answer(content As Byte())
        Dim code As String = Encoding.ASCII.GetString(content, 12, 2)
        Dim f As Dictionary(Of String, String) = Fields(content)
        Dim amount As String = Field(f, "40")
        Dim satang As Integer = If(amount.Length >= 2, CInt(Val(amount.Substring(amount.Length - 2))), 0)
        Dim sale As Boolean = code = "20" OrElse code = "70"
        Log(code & " " & String.Join(" ", f.Select(Function(p) p.Key & "=" & p.Value)))
        If sale AndAlso satang = 96 Then
            Write(NAK)
            Return
        End If
        Write(ACK)
        Select Case code
            Case "20", "70"
                Select Case satang
                    Case 91
                        Reply(code, "51", Echo(f, "DECLINED"))
                    Case 92
                        Reply(code, "UC", Echo(f, "USER CANCEL"))
                    Case 93, 94, 95
                        If satang <> 94 Then Approve(code, f, satang = 93)
                        Log("no answer")
                    Case Else
                        Reply(code, "00", Show(Approve(code, f, True), "APPROVED"))
                End Select
            Case "74"
                Found(code, Done.LastOrDefault(Function(t) String.Equals(t.R1, Field(f, "R1"), StringComparison.OrdinalIgnoreCase)), "APPROVED", False)
            Case "IQ"
                Found(code, Done.LastOrDefault(Function(t) t.Code = "70"), "APPROVED", False)
            Case "CQ"
                Found(code, Done.LastOrDefault(Function(t) t.Code = "70" AndAlso t.Open), "QR CANCELLED", True)
            Case "26"
                Found(code, Done.LastOrDefault(Function(t) t.Open AndAlso t.Trace = Field(f, "65")), "VOID APPROVED", True)
            Case "27"
                Dim r1 As String = Field(f, "R1")
                Dim sold As Txn = Done.LastOrDefault(Function(t) t.Open AndAlso t.Code = "20" AndAlso
                    If(r1 = "", t.Amount = amount, t.R1 = r1) AndAlso Val(amount) <= Val(t.Amount))
                If sold IsNot Nothing Then sold.Open = False
                Found(code, If(sold Is Nothing, Nothing, Approve(code, f, True)), "REFUND APPROVED", True)
            Case "50"
                Dim hn As String = Field(f, "HN")
                Dim batch = Done.Where(Function(t) t.Open AndAlso (hn = "999" OrElse (hn = "120" AndAlso t.Code = "20") OrElse (hn = "130" AndAlso t.Code = "70"))).ToList()
                batch.ForEach(Sub(t) t.Open = False)
                Reply(code, "00", "02", "SETTLED", "HN", hn, "50", _batch.ToString("000000"), "40", batch.Sum(Function(t) CLng(t.Amount)).ToString("000000000000"))
                _batch += 1
            Case Else
                Reply(code, "12", "02", "INVALID TRANSACTION")
        End Select
    End Sub

    ''' <summary>Records an approved transaction; without identity it keeps no approval code, trace or RRN.</summary>
    Private Function Approve(code As String, f As Dictionary(Of String, String), identity As Boolean) As Txn
        Dim now As Date = Date.Now
        Dim t As New Txn With {.Code = code, .Wallet = Field(f, "A1"), .Amount = Field(f, "40"), .R1 = Field(f, "R1"),
            .R2 = Field(f, "R2"), .Day = now.ToString("yyMMdd"), .Time = now.ToString("HHmmss")}
        Select Case If(code = "70", t.Wallet, code)
            Case "05" : t.CardType = "THAI QR"
            Case "01" : t.CardType = "ALIPAY"
            Case "02" : t.CardType = "WECHAT PAY"
            Case Else
                t.CardType = "VISA"
                t.CardNo = "411111XXXXXX1111"
        End Select
        If identity Then
            _trace += 1
            t.Trace = _trace.ToString("000000")
            t.Approval = "AP" & _trace.ToString("0000")
            t.Rrn = t.Day & t.Trace
        End If
        Done.Add(t)
        Return t
    End Function

    Private Sub Found(code As String, t As Txn, text As String, close As Boolean)
        If t Is Nothing Then
            Reply(code, "25", "02", "NOT FOUND")
            Return
        End If
        If close Then t.Open = False
        Reply(code, "00", Show(t, text))
    End Sub

    ''' <summary>The fields of a transaction, as type/value pairs.</summary>
    Private Function Show(t As Txn, text As String) As String()
        Return {"02", text, "01", t.Approval, "65", t.Trace, "50", _batch.ToString("000000"), "D3", t.Rrn, "40", t.Amount,
            "30", t.CardNo, "D2", t.CardType, "03", t.Day, "04", t.Time, "A1", t.Wallet, "R1", t.R1, "R2", t.R2}
    End Function

    Private Function Echo(f As Dictionary(Of String, String), text As String) As String()
        Return {"02", text, "40", Field(f, "40"), "03", Date.Now.ToString("yyMMdd"), "04", Date.Now.ToString("HHmmss"),
            "R1", Field(f, "R1"), "R2", Field(f, "R2")}
    End Function

    ''' <summary>Sends one response frame (empty fields left out), then takes the POS's ACK.</summary>
    Private Sub Reply(code As String, response As String, ParamArray kv As String())
        Dim c As New List(Of Byte)(Encoding.ASCII.GetBytes("600000000010" & code & response & "0"))
        c.Add(FS)
        For i = 0 To kv.Length - 1 Step 2
            If String.IsNullOrEmpty(kv(i + 1)) Then Continue For
            c.AddRange(Encoding.ASCII.GetBytes(kv(i)))
            c.AddRange(Bcd(kv(i + 1).Length))
            c.AddRange(Encoding.ASCII.GetBytes(kv(i + 1)))
            c.Add(FS)
        Next
        Dim frame As New List(Of Byte) From {STX}
        frame.AddRange(Bcd(c.Count))
        frame.AddRange(c)
        frame.Add(ETX)
        Dim lrc As Byte = 0
        For i = 1 To frame.Count - 1
            lrc = lrc Xor frame(i)
        Next
        frame.Add(lrc)
        _io.Write(frame.ToArray(), 0, frame.Count)
        _io.Flush()
        Log("-> " & code & " " & response)
        Dim b As Integer = NextByte()
        If b <> ACK Then
            _back = b
            Log("no ACK from the POS")
        End If
    End Sub

    Private Function Fields(content As Byte()) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)
        Dim pos As Integer = 18
        Do While pos + 4 <= content.Length
            If content(pos) = FS Then
                pos += 1
                Continue Do
            End If
            Dim len As Integer = CInt(content(pos + 2).ToString("X2") & content(pos + 3).ToString("X2"))
            If pos + 4 + len > content.Length Then Exit Do
            f(Encoding.ASCII.GetString(content, pos, 2)) = Encoding.ASCII.GetString(content, pos + 4, len)
            pos += 4 + len
        Loop
        Return f
    End Function

    Private Function Field(f As Dictionary(Of String, String), type As String) As String
        Dim v As String = Nothing
        Return If(f.TryGetValue(type, v), v, "")
    End Function

    Private Function Bcd(n As Integer) As Byte()
        Dim s As String = n.ToString("0000")
        Return {Convert.ToByte(s.Substring(0, 2), 16), Convert.ToByte(s.Substring(2, 2), 16)}
    End Function

    Private Function NextByte() As Integer
        Dim b As Integer = _back
        _back = -1
        If b < 0 Then b = _io.ReadByte()
        If b < 0 Then Throw New EndOfStreamException()
        Return b
    End Function

    Private Sub Write(b As Byte)
        _io.WriteByte(b)
        _io.Flush()
    End Sub

    Private Sub Log(text As String)
        Console.Error.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " " & text)
    End Sub
End Module
