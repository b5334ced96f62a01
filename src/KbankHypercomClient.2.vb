' Drives a payment terminal over a serial port: it frames a request, waits for the terminal's
' acknowledgement, reads the reply frame and decodes it into a HypercomResult. Each public sale,
' void, refund, settlement and inquiry method builds a list of HypercomField values and passes it
' to SendTransaction with its own timeout. SendTransaction calls BuildPacket, writes the bytes,
' expects ACK, reads the reply with ReadFrame, acknowledges it, then calls ParseResponse, which
' uses GetFieldValue to look up fields. All calls share the one SerialPort in _sp, and every read
' goes through ReadByteWait.
Imports System.IO.Ports
Imports System.Text

Namespace POS
Public Class KbankHypercomClient
    Implements IDisposable

    ''' <summary>
    ''' STX opens a packet, ETX closes it ahead of the LRC byte, ACK and NAK answer a received
    ''' packet, and FS ends the header and each field.
    ''' </summary>
    Private Const STX As Byte = &H2S
    Private Const ETX As Byte = &H3S
    Private Const ACK As Byte = &H6S
    Private Const NAK As Byte = &H15S
    Private Const FS As Byte = &H1CS

    Private _sp As SerialPort
    Public Property TransactionTimeoutMs As Integer = 180000
    ''' <summary>
    ''' Each of these limits only ReadFrame's wait for the reply's STX; the ACK wait and every byte
    ''' after STX use a fixed 60 s.
    ''' </summary>
    Public Property SaleTimeoutMs As Integer = 180000
    Public Property QrTimeoutMs As Integer = 300000
    Public Property SettlementTimeoutMs As Integer = 120000
    Public Property VoidTimeoutMs As Integer = 60000
    Public Property RefundTimeoutMs As Integer = 120000
    Public Property InquiryTimeoutMs As Integer = 30000

    Public Sub New(portName As String, baudRate As Integer)
        ' The port uses 8 data bits, no parity, one stop bit and no flow control. ReadTimeout
        ' rarely applies, because ReadByteWait calls ReadByte only when BytesToRead shows data is
        ' buffered.
        _sp = New SerialPort(portName, baudRate, Parity.None, 8, StopBits.One)
        _sp.Handshake = Handshake.None
        _sp.ReadTimeout = 60000
        _sp.WriteTimeout = 10000

    End Sub

    Public Sub Open()
        If Not _sp.IsOpen Then
            _sp.Open()
            _sp.DiscardInBuffer()
            _sp.DiscardOutBuffer()
        End If
    End Sub

    Public Sub Close()
        If _sp IsNot Nothing AndAlso _sp.IsOpen Then _sp.Close()
    End Sub

    ''' <summary>
    ''' The card sale uses code 20. Field 40 holds the amount, R1 holds the bill number cut to 20
    ''' characters and is sent only when not blank, and R2 is always sent. billNo and cashierCode
    ''' must not be Nothing, because Trim is called on them directly.
    ''' </summary>
    Public Function SaleCr(amount As Decimal, billNo As String, cashierCode As String) As HypercomResult
        Dim fields As New List(Of HypercomField)()
        fields.Add(New HypercomField("40", FormatAmount(amount)))
        If billNo.Trim() <> "" Then
            fields.Add(New HypercomField("R1", Left(billNo.Trim(), 20)))
        End If
        ' ส่ง cashierCode ไปเป็น R2
        fields.Add(New HypercomField("R2", cashierCode.Trim()))

        Return SendTransaction("20", fields, SaleTimeoutMs)
    End Function

    Public Function SaleThaiQR(amount As Decimal) As HypercomResult
        Dim fields As New List(Of HypercomField)()
        fields.Add(New HypercomField("40", FormatAmount(amount)))
        fields.Add(New HypercomField("A1", "03"))
        Return SendTransaction("70", fields, QrTimeoutMs)
    End Function
    ''' <summary>
    ''' The bill number goes through SafeRef, so Nothing is accepted and R1 is left out when the
    ''' value is blank.
    ''' </summary>
    Public Function SaleQRPayment(amount As Decimal, billNo As String) As HypercomResult
        Dim fields As New List(Of HypercomField)()
        fields.Add(New HypercomField("40", FormatAmount(amount)))
        fields.Add(New HypercomField("A1", "05"))
        If SafeRef(billNo) <> "" Then fields.Add(New HypercomField("R1", SafeRef(billNo)))
        Return SendTransaction("70", fields, QrTimeoutMs)
    End Function
    ''' <summary>
    ''' walletType is sent unchanged in A1. R1 and R2 are always added, even when empty.
    ''' </summary>
    Public Function SaleWallet(amount As Decimal, walletType As String, billNo As String, cashierCode As String) As HypercomResult
        Dim fields As New List(Of HypercomField)()
        fields.Add(New HypercomField("40", FormatAmount(amount)))
        ' A1 = 06 WeChat Pay
        ' A1 = 07 Alipay
        ' A1 = 08 Rabbit Line Pay
        ' A1 = 09 TrueMoney Wallet
        ' A1 = 10 Thai Wallet
        fields.Add(New HypercomField("A1", walletType))
        fields.Add(New HypercomField("R1", Left(billNo.Trim(), 20)))
        fields.Add(New HypercomField("R2", cashierCode.Trim()))

        Return SendTransaction("70", fields, QrTimeoutMs)
    End Function
    Public Function VoidSale(invoiceNo As String) As HypercomResult
        Dim fields As New List(Of HypercomField)()
        ' The invoice is left-padded to six digits, so "42" is sent as "000042"; longer values are
        ' sent unchanged.
        fields.Add(New HypercomField("65", invoiceNo.Trim().PadLeft(6, "0"c)))
        Return SendTransaction("26", fields, VoidTimeoutMs)
    End Function

    Public Function Refund(amount As Decimal) As HypercomResult
        Dim fields As New List(Of HypercomField)()
        fields.Add(New HypercomField("40", FormatAmount(amount)))
        Return SendTransaction("27", fields, RefundTimeoutMs)
    End Function

    ''' <summary>
    ''' This method does not throw. Any exception, including a TimeoutException from ReadByteWait,
    ''' is stored in ErrorMessage and IsSuccess stays False. IsSuccess becomes True only when a
    ''' parsed reply carries response code 00.
    ''' </summary>
    Public Function SendTransaction(txnCode As String,
                                fields As List(Of HypercomField),
                                Optional timeoutMs As Integer = 180000) As HypercomResult
        Dim r As New HypercomResult()
        Try
            If Not _sp.IsOpen Then _sp.Open()

            ' Leftover bytes are dropped so that the first byte read next belongs to this request.
            _sp.DiscardInBuffer()
            _sp.DiscardOutBuffer()

            Debug.Print("========== TX ==========")
            Debug.Print("Transaction Code = " & txnCode)

            For Each f In fields
                Debug.Print("Field = " & f.FieldType & " , Value = " & f.Value)
            Next

            Dim req As Byte() = BuildPacket(txnCode, fields)
            r.RequestHex = BytesToHex(req)

            _sp.Write(req, 0, req.Length)

            ' ==============================
            ' รอ ACK/NAK
            ' ==============================
            Dim resp1 As Integer = ReadByteWait(60000)
            ' The terminal has a fixed 60 s to answer with one byte. Any byte other than ACK stops
            ' the exchange before a reply frame is read.
            r.FirstResponseHex = resp1.ToString("X2")

            If resp1 = NAK Then
                r.ErrorMessage = "EDC ตอบ NAK 15"
                Return r
            End If

            If resp1 <> ACK Then
                r.ErrorMessage = "Expected ACK 06 แต่ได้ " & resp1.ToString("X2")
                Return r
            End If

            ' ==============================
            ' อ่าน frame ตอบกลับ
            ' ==============================
            Dim respFrame As Byte() = ReadFrame(timeoutMs)
            r.ResponseHex = BytesToHex(respFrame)

            ' ---- ส่ง ACK (ต้องส่งเสมอ) ----
            SendACK()
            ' ==============================
            ' PARSE RESPONSE
            ' ==============================
            ParseResponse(respFrame, r)


        Catch ex As Exception
            ' A failure before the reply is complete means no ACK is sent back. A parse failure,
            ' such as non-BCD length bytes, also lands here, but after the ACK has gone out.
            r.ErrorMessage = ex.Message
        End Try

        Return r
    End Function

    ''' <summary>
    ''' The packet is STX, two BCD length bytes, data, ETX and LRC. The data starts with a 17-byte
    ''' ASCII header and an FS, then each field as a 2-character type, BCD length, value and FS. For
    ''' SaleThaiQR the data is 18 + 17 + 7 = 42 bytes, so the length bytes are 00 42.
    ''' </summary>
    Private Function BuildPacket(txnCode As String, fields As List(Of HypercomField)) As Byte()
        Dim data As New List(Of Byte)()

        ' Transaction Code (value = "60")
        data.AddRange(Encoding.ASCII.GetBytes("60"))

        ' Setting Amount (4 bytes)
        data.AddRange(Encoding.ASCII.GetBytes("0000"))

        ' CEN ID (4 bytes)
        data.AddRange(Encoding.ASCII.GetBytes("0000"))

        ' Language (1 byte)
        data.AddRange(Encoding.ASCII.GetBytes("1"))

        ' Print (1 byte)
        data.AddRange(Encoding.ASCII.GetBytes("0"))

        ' Transaction Code (sale=20,settlement=50)
        data.AddRange(Encoding.ASCII.GetBytes(txnCode))

        ' Reserved (2 bytes)
        data.AddRange(Encoding.ASCII.GetBytes("00"))

        ' Reserved (1 bytes)
        data.AddRange(Encoding.ASCII.GetBytes("0"))

        ' fs
        data.Add(FS)

        ' Data
        For Each field In fields
            ' Encoding.ASCII replaces non-ASCII characters with '?', so the length always matches
            ' the bytes actually sent.
            Dim valueBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(field.Value)

            ' FieldType
            data.AddRange(Encoding.ASCII.GetBytes(field.FieldType))

            ' Length 2 bytes (BCD)
            data.AddRange(ToBcdLength(valueBytes.Length))

            ' Value
            data.AddRange(valueBytes)

            ' FS
            data.Add(FS)
        Next

        ' -------------------
        ' Build full packet
        ' -------------------
        Dim packet As New List(Of Byte)()
        packet.Add(STX)

        ' Message Length 2 bytes BCD
        packet.AddRange(ToBcdLength(data.Count))

        ' Append message data
        packet.AddRange(data)

        ' ETX
        packet.Add(ETX)

        ' -------------------
        ' LRC (ETX ลงท้าย เริ่มนับ LRC ที่ตำแหน่งถัดจาก STX)
        ' -------------------
        Dim lrc As Byte = 0
        ' The XOR starts at index 1, which skips STX and covers the length bytes, the data and
        ' ETX.
        For i As Integer = 1 To packet.Count - 1
            lrc = lrc Xor packet(i)
        Next
        packet.Add(lrc)

        Return packet.ToArray()
    End Function


    ''' <summary>
    ''' Bytes before STX are discarded, and each one restarts the timeoutMs wait. It then reads the
    ''' length, exactly that many message bytes, ETX and LRC, stores all of them as received, and
    ''' returns msgLen + 5 bytes with the message starting at index 3.
    ''' </summary>
    Private Function ReadFrame(timeoutMs As Integer) As Byte()
        ' ===== อ่าน STX =====
        Dim b As Integer
        Do
            b = ReadByteWait(timeoutMs)
        Loop While b <> STX

        Dim frame As New List(Of Byte)()
        frame.Add(CByte(b))

        ' อ่าน 2 bytes ความยาวข้อความ
        Dim l1 As Integer = ReadByteWait(60000)
        Dim l2 As Integer = ReadByteWait(60000)

        frame.Add(CByte(l1))
        frame.Add(CByte(l2))

        ' คำนวณความยาวของข้อความ (BCD)
        Dim msgLen As Integer = FromBcdLength(CByte(l1), CByte(l2))

        ' อ่านข้อความ
        For i As Integer = 1 To msgLen
            Dim value As Integer = ReadByteWait(60000)
            frame.Add(CByte(value))
        Next

        ' อ่าน ETX
        Dim etxByte As Integer = ReadByteWait(60000)
        frame.Add(CByte(etxByte))

        ' อ่าน LRC
        Dim lrc As Integer = ReadByteWait(60000)
        frame.Add(CByte(lrc))

        Return frame.ToArray()
    End Function


    ''' <summary>
    ''' It polls every 10 ms instead of blocking, so Application.DoEvents keeps the Windows Forms UI
    ''' running during the wait. The elapsed time is checked after each sleep, so the timeout can be
    ''' overrun by about 10 ms.
    ''' </summary>
    Private Function ReadByteWait(timeoutMs As Integer) As Integer
        Dim start As DateTime = DateTime.Now

        While True

            If _sp.BytesToRead > 0 Then
                Return _sp.ReadByte()
            End If

            Threading.Thread.Sleep(10)

            Dim elapsed As TimeSpan = DateTime.Now - start

            If elapsed.TotalMilliseconds > timeoutMs Then
                Throw New TimeoutException("Timeout waiting EDC response")
            End If

            Application.DoEvents()

        End While
    End Function

    Private Sub SendACK()
        Dim ackBytes() As Byte = {ACK}
        _sp.Write(ackBytes, 0, ackBytes.Length)
    End Sub

    ''' <summary>
    ''' Frames under 20 bytes are skipped, which leaves the parsed fields Nothing. Offsets 12 and 14
    ''' follow the request header built by BuildPacket: the transaction code is at 12, and the two
    ''' bytes sent there as "00" come back as the response code.
    ''' </summary>
    Private Sub ParseResponse(frame As Byte(), r As HypercomResult)
        If frame Is Nothing OrElse frame.Length < 20 Then Exit Sub

        ' อ่านความยาวข้อความจริง
        Dim msgLen As Integer = FromBcdLength(frame(1), frame(2))

        ' แปลงข้อความจาก bytes → ASCII
        Dim txt As String = System.Text.Encoding.ASCII.GetString(frame, 3, msgLen)

        r.RawMessage = txt

        ' Transaction Code & Response Code
        r.TransactionCode = txt.Substring(12, 2)
        r.ResponseCode = txt.Substring(14, 2)
        r.IsSuccess = (r.ResponseCode = "00")

        ' Extract fields
        r.ResponseText = GetFieldValue(frame, msgLen, "02")   ' Message Text
        r.BatchNo = GetFieldValue(frame, msgLen, "50")
        r.InvoiceNo = GetFieldValue(frame, msgLen, "65")
        r.ApprovalCode = GetFieldValue(frame, msgLen, "01")
        r.RefNo = GetFieldValue(frame, msgLen, "D3")
        r.AmountText = GetFieldValue(frame, msgLen, "40")
        ' NII 
        r.NII = GetFieldValue(frame, msgLen, "HN")
        ' Date / Time
        r.TxnDate = GetFieldValue(frame, msgLen, "03")
        r.TxnTime = GetFieldValue(frame, msgLen, "04")

        ' Card info
        r.CardNo = GetFieldValue(frame, msgLen, "30")   ' Account Number
        r.CardType = GetFieldValue(frame, msgLen, "D2") ' Additional Message (Card Type/Wallet Type)
        r.MerchantName = GetFieldValue(frame, msgLen, "D0")
        r.CardExpiry = GetFieldValue(frame, msgLen, "D4")

        ' Terminal / MID
        r.TID = GetFieldValue(frame, msgLen, "41")
        r.MID = GetFieldValue(frame, msgLen, "42")

        DumpAllFields(frame, msgLen)

    End Sub


    ''' <summary>
    ''' Index 21 is message offset 18, just past the 17-byte header and its FS, because the message
    ''' starts at index 3; msgEnd is the ETX index. It returns the first field of a matching type,
    ''' trimmed. A missing field, or a length that runs past msgEnd, gives "".
    ''' </summary>
    Private Function GetFieldValue(frame As Byte(), msgLen As Integer, findType As String) As String
        Dim i As Integer = 21   ' จุดเริ่มต้น Field (หลัง HEADER)
        Dim msgEnd As Integer = 3 + msgLen

        While i < msgEnd - 4
            If frame(i) = FS Then
                i += 1
                Continue While
            End If

            ' FieldType (2 bytes)
            Dim fieldType As String = System.Text.Encoding.ASCII.GetString(frame, i, 2)
            i += 2

            ' Length (2 bytes BCD)
            Dim len As Integer = FromBcdLength(frame(i), frame(i + 1))
            i += 2

            ' ป้องกัน error เกิน buffer
            If i + len > msgEnd Then Exit While

            ' Value (ASCII)
            Dim value As String = System.Text.Encoding.ASCII.GetString(frame, i, len)
            i += len

            If fieldType = findType Then
                Return value.Trim()
            End If

            If i < msgEnd AndAlso frame(i) = FS Then i += 1
        End While
        Return ""
    End Function

    ''' <summary>
    ''' Decimal digits are packed as BCD, so 42 becomes "0042" and then bytes 0x00 and 0x42. Only
    ''' 0–9999 fits in two bytes.
    ''' </summary>
    Private Function ToBcdLength(value As Integer) As Byte()
        Dim s As String = value.ToString("0000")
        Dim b(1) As Byte
        b(0) = Convert.ToByte(s.Substring(0, 2), 16)
        b(1) = Convert.ToByte(s.Substring(2, 2), 16)
        Return b
    End Function

    ''' <summary>
    ''' This reverses ToBcdLength: 0x01 and 0x23 give "0123", which is 123. A nibble above 9
    ''' produces text such as "001A", and CInt then throws.
    ''' </summary>
    Private Function FromBcdLength(b1 As Byte, b2 As Byte) As Integer
        Dim s As String = b1.ToString("X2") & b2.ToString("X2")
        Return CInt(s)
    End Function

    ''' <summary>
    ''' The amount is written in hundredths as 12 zero-padded digits: 150.25 becomes "000000015025".
    ''' CLng rounds halves to even, so 0.125 gives 12.
    ''' </summary>
    Private Function FormatAmount(amount As Decimal) As String
        Dim satang As Long = CLng(amount * 100)
        Return satang.ToString("000000000000")  ' total 12 digits
    End Function

    Public Shared Function BytesToHex(data As Byte()) As String
        Dim sb As New Text.StringBuilder()
        For Each b In data
            sb.Append(b.ToString("X2"))
        Next
        Return sb.ToString()
    End Function


    ''' <summary>
    ''' _sp is set to Nothing, so a later SendTransaction stores the resulting exception in
    ''' ErrorMessage.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        If _sp IsNot Nothing Then
            _sp.Dispose()
            _sp = Nothing
        End If
    End Sub
    ' ========================================================
    '  SETTLEMENT
    ' ========================================================
    Public Function Settlement(nii As String) As HypercomResult
        ' Settlement uses code 50 and sends only HN, with the NII left-padded to three digits, so
        ' "5" is sent as "005".
        Dim fields As New List(Of HypercomField)()

        ' Field = HN ตาม NII ที่ระบบส่งเข้ามา (e.g., 120)
        fields.Add(New HypercomField("HN", nii.Trim().PadLeft(3, "0"c)))

        Return SendTransaction("50", fields, SettlementTimeoutMs)
    End Function

    Public Function SettlementAllHost() As HypercomResult
        Return Settlement("999")
    End Function
    Public Function SettlementKbank() As HypercomResult
        Return Settlement("120")
    End Function
    Public Function SettlementQRPayment() As HypercomResult
        Return Settlement("130")
    End Function

    ''' <summary>
    ''' It walks the fields the same way as GetFieldValue but prints each one. The FS after each
    ''' value is skipped by the check at the top of the loop.
    ''' </summary>
    Private Sub DumpAllFields(frame As Byte(), msgLen As Integer)
        Dim i As Integer = 21 ' จุดเริ่ม Field
        Dim msgEnd As Integer = 3 + msgLen

        While i < msgEnd - 4
            If frame(i) = FS Then
                i += 1
                Continue While
            End If

            ' Field Type 2 bytes
            Dim fieldType As String = System.Text.Encoding.ASCII.GetString(frame, i, 2)
            i += 2

            ' Length 2 bytes BCD
            Dim len As Integer = FromBcdLength(frame(i), frame(i + 1))
            i += 2

            ' Value
            Dim value As String = System.Text.Encoding.ASCII.GetString(frame, i, len)
            Debug.Print(fieldType & " = " & value)
            i += len

        End While
    End Sub

    ''' <summary>
    ''' Nothing becomes "", and the trimmed text is cut to its first 20 characters.
    ''' </summary>
    Private Function SafeRef(value As String) As String
        Dim s As String = If(value, "").Trim()
        If s.Length > 20 Then s = s.Substring(0, 20)
        Return s
    End Function

    ' Inquiry by Reference1 (R1)
    ' bankId ต้องเป็น 2 หลัก (default "04")
    Public Function InquiryByReference1(ref1 As String, Optional bankId As String = "04") As HypercomResult
        ' The code 74 inquiry sends R1 through SafeRef and pads the bank ID to two digits, so "4"
        ' becomes "04".
        Dim fields As New List(Of HypercomField)()

        ' R1 = Reference ที่แสดงบน QR (เช่น transactionId / paymentId)
        fields.Add(New HypercomField("R1", SafeRef(ref1)))

        ' J6 = Bank ID
        ' ค่าต้องเป็น 2 หลัก เช่น "04"
        fields.Add(New HypercomField("J6", bankId.Trim().PadLeft(2, "0"c)))

        Return SendTransaction("74", fields, InquiryTimeoutMs)
    End Function

    Public Function InquiryQRPayment() As HypercomResult
        ' With no fields, the data is only the 17-byte header with "IQ" plus one FS. The reply
        ' wait is a fixed 180000 ms.
        Dim fields As New List(Of HypercomField)()

        Return SendTransaction("IQ", fields, 180000)
    End Function

End Class
End Namespace
