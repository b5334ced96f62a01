' Drives a payment terminal (called EDC in the code) over a serial port, one request and one
' response at a time. Each public command builds a list of typed fields and hands it to
' SendTransaction, which frames it as STX, BCD length, header, fields, ETX and LRC. It then waits
' for ACK or NAK, reads and checks the reply frame, acknowledges it, and parses the reply into a
' HypercomResult. The AutoRecovery methods wrap a sale so that a timed-out sale is checked with a
' reference inquiry rather than sent again. Every status change is reported through the
' TransactionStatusChanged event, and a shared busy flag rejects overlapping calls.
Imports System.IO.Ports
Imports System.Text

Namespace POS
Public Class KbankHypercomClient
    Implements IDisposable

    ''' <summary>
    ''' Standard ASCII control bytes used for framing. STX opens a frame, ETX closes it before the
    ''' LRC byte, ACK and NAK are the single-byte handshake replies, and FS separates the header and
    ''' each field.
    ''' </summary>
    Private Const STX As Byte = &H2
    Private Const ETX As Byte = &H3
    Private Const ACK As Byte = &H6
    Private Const NAK As Byte = &H15
    Private Const FS As Byte = &H1C

    ''' <summary>
    ''' Built by CreateSerialPort from Config at construction, or again by Open after Dispose has
    ''' cleared it. Changing Config later does not reconfigure an existing port.
    ''' </summary>
    Private _sp As SerialPort
    ''' <summary>
    ''' True while a SendTransaction exchange is in progress. It is read and written only under
    ''' _lockObj, so a second caller is turned away instead of interleaving bytes on the port.
    ''' </summary>
    Private _busy As Boolean = False
    Private ReadOnly _lockObj As New Object()

    ''' <summary>
    ''' Supplies the port settings and also the per-command timeouts, the log path and the recovery
    ''' switches, which are read on every call.
    ''' </summary>
    Public Property Config As HypercomConfig

    Public Delegate Sub TransactionStatusChangedEventHandler(sender As Object, e As HypercomStatusEventArgs)
    ''' <summary>
    ''' Raised synchronously on the calling thread from RaiseStatus for waiting, approved, declined,
    ''' cancelled, timeout, error and recovery steps, so handlers run inside the serial exchange.
    ''' </summary>
    Public Event TransactionStatusChanged As TransactionStatusChangedEventHandler

    ''' <summary>
    ''' Starts from a default HypercomConfig and overrides only the port name and baud rate.
    ''' </summary>
    Public Sub New(portName As String, Optional baudRate As Integer = 9600)
        Config = New HypercomConfig()
        Config.PortName = portName
        Config.BaudRate = baudRate
        CreateSerialPort()
    End Sub

    ''' <summary>
    ''' A Nothing config is replaced with defaults, so Config is never Nothing after construction.
    ''' </summary>
    Public Sub New(config As HypercomConfig)
        Me.Config = If(config, New HypercomConfig())
        CreateSerialPort()
    End Sub

    ''' <summary>
    ''' Fixed 8-N-1 with no flow control and ASCII text encoding. Timeouts here govern the port's
    ''' own reads and writes, while response waits are enforced separately by ReadByteWait.
    ''' </summary>
    Private Sub CreateSerialPort()
        _sp = New SerialPort(Config.PortName, Config.BaudRate, Parity.None, 8, StopBits.One)
        _sp.Handshake = Handshake.None
        _sp.ReadTimeout = Config.ReadTimeoutMs
        _sp.WriteTimeout = Config.WriteTimeoutMs
        _sp.Encoding = Encoding.ASCII
    End Sub

    ''' <summary>
    ''' Recreates the port if Dispose cleared it, then opens it only if it is not already open, so
    ''' repeated calls are harmless.
    ''' </summary>
    Public Sub Open()
        If _sp Is Nothing Then CreateSerialPort()
        If Not _sp.IsOpen Then _sp.Open()
    End Sub

    Public Sub Close()
        If _sp IsNot Nothing AndAlso _sp.IsOpen Then _sp.Close()
    End Sub

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return _sp IsNot Nothing AndAlso _sp.IsOpen
        End Get
    End Property

    ' =====================================================
    ' COMMANDS
    ' =====================================================
#Region "Commands"


    ''' <summary>
    ''' Field "40" carries the amount text produced by FormatAmount. It uses the sale timeout from
    ''' Config, which is passed down as the per-byte wait.
    ''' </summary>
    Public Function Sale(amount As Decimal, Optional billNo As String = "", Optional cashierOrRef2 As String = "") As HypercomResult
        Dim fields As New List(Of HypercomField)
        fields.Add(New HypercomField("40", HypercomUtility.FormatAmount(amount)))

        ' The references are sent only when non-blank and are passed through SafeRef with a limit
        ' of 20, the same limit recovery uses when it compares R1.
        If billNo.Trim() <> "" Then fields.Add(New HypercomField("R1", HypercomUtility.SafeRef(billNo, 20)))
        If cashierOrRef2.Trim() <> "" Then fields.Add(New HypercomField("R2", HypercomUtility.SafeRef(cashierOrRef2, 20)))

        Return SendTransaction(HypercomTxnCode.SaleCard, fields, Config.SaleTimeoutMs)
    End Function

    ''' <summary>
    ''' The three wallet wrappers differ only in the wallet type code passed to SaleWallet.
    ''' </summary>
    Public Function SaleQRPayment(amount As Decimal, Optional billNo As String = "", Optional cashierOrRef2 As String = "") As HypercomResult
        Return SaleWallet(amount, "05", billNo, cashierOrRef2)
    End Function

    Public Function SaleAliPay(amount As Decimal, Optional billNo As String = "", Optional cashierOrRef2 As String = "") As HypercomResult
        Return SaleWallet(amount, "01", billNo, cashierOrRef2)
    End Function

    Public Function SaleWeChatPay(amount As Decimal, Optional billNo As String = "", Optional cashierOrRef2 As String = "") As HypercomResult
        Return SaleWallet(amount, "02", billNo, cashierOrRef2)
    End Function

    ''' <summary>
    ''' Same field layout as Sale plus field "A1" for the wallet type, sent under the wallet
    ''' transaction code with the QR timeout.
    ''' </summary>
    Public Function SaleWallet(amount As Decimal, walletType As String, Optional billNo As String = "", Optional cashierOrRef2 As String = "") As HypercomResult
        Dim fields As New List(Of HypercomField)
        fields.Add(New HypercomField("40", HypercomUtility.FormatAmount(amount)))
        ' Left-pads to two characters, so "5" becomes "05". A longer value is sent unchanged
        ' because PadLeft never truncates.
        fields.Add(New HypercomField("A1", walletType.Trim().PadLeft(2, "0"c)))

        If billNo.Trim() <> "" Then fields.Add(New HypercomField("R1", HypercomUtility.SafeRef(billNo, 20)))
        If cashierOrRef2.Trim() <> "" Then fields.Add(New HypercomField("R2", HypercomUtility.SafeRef(cashierOrRef2, 20)))

        Return SendTransaction(HypercomTxnCode.WalletSale, fields, Config.QRTimeoutMs)
    End Function

    Public Function VoidSale(traceOrInvoiceNo As String) As HypercomResult
        Dim fields As New List(Of HypercomField)
        ' Nothing becomes an empty string and is then padded to six zeros. "123" becomes "000123".
        fields.Add(New HypercomField("65", (If(traceOrInvoiceNo, "")).Trim().PadLeft(6, "0"c)))
        Return SendTransaction(HypercomTxnCode.VoidSale, fields, Config.VoidTimeoutMs)
    End Function

    ''' <summary>
    ''' Only R1 is supported here. There is no R2 parameter, unlike the sale methods.
    ''' </summary>
    Public Function Refund(amount As Decimal, Optional billNo As String = "") As HypercomResult
        Dim fields As New List(Of HypercomField)
        fields.Add(New HypercomField("40", HypercomUtility.FormatAmount(amount)))
        If billNo.Trim() <> "" Then fields.Add(New HypercomField("R1", HypercomUtility.SafeRef(billNo, 20)))
        Return SendTransaction(HypercomTxnCode.Refund, fields, Config.RefundTimeoutMs)
    End Function

    Public Function Settlement(nii As String) As HypercomResult
        Dim fields As New List(Of HypercomField)
        ' Field "HN" is left-padded to three digits, so "12" is sent as "012".
        fields.Add(New HypercomField("HN", (If(nii, "")).Trim().PadLeft(3, "0"c)))
        Return SendTransaction(HypercomTxnCode.Settlement, fields, Config.SettlementTimeoutMs)
    End Function

    ''' <summary>
    ''' These wrappers pass fixed codes to Settlement.
    ''' </summary>
    Public Function SettlementAllHost() As HypercomResult
        Return Settlement("999")
    End Function

    Public Function SettlementKbank() As HypercomResult
        Return Settlement("120")
    End Function

    Public Function SettlementQRPayment() As HypercomResult
        Return Settlement("130")
    End Function

    Public Function InquiryByReference1(ref1 As String, Optional bankId As String = "04") As HypercomResult
        Dim fields As New List(Of HypercomField)
        ' R1 goes through the same SafeRef(…, 20) as in Sale, which lets recovery look up a sale
        ' by the bill number it was sent with.
        fields.Add(New HypercomField("R1", HypercomUtility.SafeRef(ref1, 20)))
        ' A Nothing bank id becomes "00" after padding.
        fields.Add(New HypercomField("J6", (If(bankId, "")).Trim().PadLeft(2, "0"c)))
        Return SendTransaction(HypercomTxnCode.InquiryByRef1, fields, Config.InquiryTimeoutMs)
    End Function

    ''' <summary>
    ''' Sends the transaction code with no fields at all. BuildPacket then emits only the header and
    ''' its trailing FS.
    ''' </summary>
    Public Function InquiryQRPayment() As HypercomResult
        Dim fields As New List(Of HypercomField)
        Return SendTransaction(HypercomTxnCode.InquiryQR, fields, Config.InquiryTimeoutMs)
    End Function

    Public Function CancelQRPayment() As HypercomResult
        Dim fields As New List(Of HypercomField)
        Return SendTransaction(HypercomTxnCode.CancelQR, fields, Config.InquiryTimeoutMs)
    End Function

#End Region

    ' =====================================================
    ' Timeout recovery helper: DO NOT resend Sale on timeout
    ' =====================================================
#Region "Recovery"

    ''' <summary>
    ''' Sends the sale once and never resends it. A timeout leads only to an inquiry by billNo,
    ''' which must be the same value that was sent as R1.
    ''' </summary>
    Public Function SaleWithAutoRecovery(amount As Decimal, billNo As String, Optional cashierOrRef2 As String = "") As HypercomResult
        Dim original = Sale(amount, billNo, cashierOrRef2)
        Return RecoverByReference1IfNeeded(original, amount, billNo, Config.InquiryBankId, HypercomTxnCode.SaleCard)
    End Function

    Public Function QRWithAutoRecovery(amount As Decimal, billNo As String, Optional cashierOrRef2 As String = "") As HypercomResult
        Dim original = SaleQRPayment(amount, billNo, cashierOrRef2)
        Return RecoverByReference1IfNeeded(original, amount, billNo, Config.InquiryBankId, HypercomTxnCode.WalletSale)
    End Function

    Public Function AliPayWithAutoRecovery(amount As Decimal, billNo As String, Optional cashierOrRef2 As String = "") As HypercomResult
        Dim original = SaleAliPay(amount, billNo, cashierOrRef2)
        Return RecoverByReference1IfNeeded(original, amount, billNo, Config.InquiryBankId, HypercomTxnCode.WalletSale)
    End Function

    Public Function WeChatPayWithAutoRecovery(amount As Decimal, billNo As String, Optional cashierOrRef2 As String = "") As HypercomResult
        Dim original = SaleWeChatPay(amount, billNo, cashierOrRef2)
        Return RecoverByReference1IfNeeded(original, amount, billNo, Config.InquiryBankId, HypercomTxnCode.WalletSale)
    End Function

    ''' <summary>
    ''' Decides what a sale really did. A result that did not time out keeps its normal status. For
    ''' a timeout it runs one R1 inquiry and passes it through a chain of gates, and every gate that
    ''' fails leaves FinalStatus Unknown with a message and an Unknown event. Only when every
    ''' enabled check passes does it return the inquiry result, marked Approved, instead of the
    ''' original.
    ''' </summary>
    Private Function RecoverByReference1IfNeeded(original As HypercomResult, expectedAmount As Decimal, expectedRef1 As String, bankId As String, originalTxnCode As String) As HypercomResult
        If original Is Nothing Then
            Return New HypercomResult() With {
                .FinalStatus = HypercomFinalStatus.Error,
                .RecoveryStatus = HypercomRecoveryStatus.NotAttempted,
                .ErrorMessage = "Original transaction returned no result."
            }
        End If

        ' Recomputes FinalStatus from IsTimeout, ErrorMessage and ResponseCode so that every later
        ' branch starts from a consistent status.
        SetFinalStatusFromNormalResult(original)

        ' A normal reply, whether approved, declined, cancelled or error, needs no inquiry because
        ' the terminal already answered.
        If Not original.IsTimeout Then
            original.RecoveryStatus = HypercomRecoveryStatus.NotRequired
            Return original
        End If

        If Not Config.AutoInquiryOnTimeout Then
            original.FinalStatus = HypercomFinalStatus.Timeout
            original.RecoveryStatus = HypercomRecoveryStatus.NotAttempted
            original.RecoveryMessage = "Auto inquiry is disabled."
            Return original
        End If

        ' Normalises the bill number the same way Sale did, so the comparison with the inquiry's
        ' R1 uses identical text. A blank bill number gives "", and the inquiry is skipped because
        ' there is nothing to search by.
        Dim expectedRef = HypercomUtility.SafeRef(expectedRef1, 20)
        If expectedRef = "" Then
            original.FinalStatus = HypercomFinalStatus.Unknown
            original.RecoveryStatus = HypercomRecoveryStatus.Inconclusive
            original.RecoveryMessage = "Timeout occurred but R1 is empty; recovery cannot safely identify the transaction."
            RaiseStatus(HypercomTransactionStatus.Unknown, originalTxnCode, expectedAmount, original.RecoveryMessage, original)
            Return original
        End If

        ' These fields are set before the inquiry runs, so every later return shows that recovery
        ' was tried.
        original.RecoveryAttempted = True
        original.RecoveryStatus = HypercomRecoveryStatus.InquiryStarted
        RaiseStatus(HypercomTransactionStatus.Information, HypercomTxnCode.InquiryByRef1, expectedAmount, "Timeout: checking transaction by R1. Sale will NOT be retried.", original)

        ' This works only because SendTransaction has already cleared _busy for the sale. The
        ' inquiry is a second, separate exchange with its own inquiry timeout.
        Dim inquiry = InquiryByReference1(expectedRef, bankId)
        original.RecoveryResult = inquiry

        If inquiry Is Nothing Then
            original.FinalStatus = HypercomFinalStatus.Unknown
            original.RecoveryStatus = HypercomRecoveryStatus.InquiryError
            original.RecoveryMessage = "Inquiry returned no result. Original payment status is UNKNOWN."
            RaiseStatus(HypercomTransactionStatus.Unknown, originalTxnCode, expectedAmount, original.RecoveryMessage, original)
            Return original
        End If

        ' Uses the same test as the Error branch of SetFinalStatusFromNormalResult: an error
        ' message with no response code means the inquiry never got a terminal answer.
        If inquiry.IsTimeout OrElse ((inquiry.ErrorMessage IsNot Nothing AndAlso inquiry.ErrorMessage.Trim() <> "") AndAlso (inquiry.ResponseCode Is Nothing OrElse inquiry.ResponseCode.Trim() = "")) Then
            ' Timeout or error of the inquiry itself: still UNKNOWN.
            original.FinalStatus = HypercomFinalStatus.Unknown
            original.RecoveryStatus = HypercomRecoveryStatus.InquiryError
            original.RecoveryMessage = "Inquiry could not confirm the original payment. Status is UNKNOWN. Do not automatically repeat Sale."
            RaiseStatus(HypercomTransactionStatus.Unknown, originalTxnCode, expectedAmount, original.RecoveryMessage, original)
            Return original
        End If

        If inquiry.ResponseCode <> "00" Then
            ' Do not treat declined inquiry as original payment fail unless Hypercom confirms original is not approved.
            ' For QR timeout cases this is the safest course: keep UNKNOWN.
            original.FinalStatus = HypercomFinalStatus.Unknown
            original.RecoveryStatus = HypercomRecoveryStatus.Inconclusive
            original.RecoveryMessage = "Inquiry did not confirm an approved payment. Inquiry code=" & inquiry.ResponseCode & "."
            RaiseStatus(HypercomTransactionStatus.Unknown, originalTxnCode, expectedAmount, original.RecoveryMessage, original)
            Return original
        End If

        ' R1 must be non-blank and equal to the expected reference, ignoring case. An absent R1
        ' never counts as a match.
        Dim inquiryRef = HypercomUtility.SafeRef(inquiry.Ref1, 20)
        Dim referenceMatched = (inquiryRef <> "" AndAlso String.Equals(inquiryRef, expectedRef, StringComparison.OrdinalIgnoreCase))
        ' Compares the parsed decimal, so "150.00" and "150" count as equal. When field "40" is
        ' absent, amountMatched is False even if Amount happens to equal the expected value.
        Dim amountMatched = ((inquiry.AmountText IsNot Nothing AndAlso inquiry.AmountText.Trim() <> "") AndAlso inquiry.Amount = expectedAmount)
        ' True if any one of approval code, trace number or RRN is present. A single non-blank
        ' field is enough.
        Dim identityFound = ((inquiry.ApprovalCode IsNot Nothing AndAlso inquiry.ApprovalCode.Trim() <> "") OrElse
                              ((inquiry.TraceNo IsNot Nothing AndAlso inquiry.TraceNo.Trim() <> "")) OrElse
                              ((inquiry.RefNo IsNot Nothing AndAlso inquiry.RefNo.Trim() <> "")))

        ' These flags are recorded on the original before the gates, so an Unknown result still
        ' shows which checks passed.
        original.RecoveryReferenceMatched = referenceMatched
        original.RecoveryAmountMatched = amountMatched
        original.RecoveryIdentityFound = identityFound

        ' Strict mode: require R1 match, amount match when received, and an identity field.
        If Config.RequireRecoveryReferenceMatch AndAlso Not referenceMatched Then
            original.FinalStatus = HypercomFinalStatus.Unknown
            original.RecoveryStatus = HypercomRecoveryStatus.Inconclusive
            If inquiryRef = "" Then
                original.RecoveryMessage = "Inquiry returned code 00 but did not return R1, so the POS cannot prove it is the same transaction."
            Else
                original.RecoveryMessage = "Inquiry R1 does not match the original transaction."
            End If
            RaiseStatus(HypercomTransactionStatus.Unknown, originalTxnCode, expectedAmount, original.RecoveryMessage, original)
            Return original
        End If

        ' Runs only after the R1 gate. If RequireRecoveryReferenceMatch is off, a "00" inquiry
        ' with a different R1 still reaches this point.
        If Config.RequireRecoveryAmountMatch AndAlso Not amountMatched Then
            original.FinalStatus = HypercomFinalStatus.Unknown
            original.RecoveryStatus = HypercomRecoveryStatus.Inconclusive
            If inquiry.AmountText Is Nothing OrElse inquiry.AmountText.Trim() = "" Then
                original.RecoveryMessage = "Inquiry returned code 00 but did not return Amount, so the POS cannot verify the charged amount."
            Else
                original.RecoveryMessage = "Inquiry amount does not match the original Sale amount."
            End If
            RaiseStatus(HypercomTransactionStatus.Unknown, originalTxnCode, expectedAmount, original.RecoveryMessage, original)
            Return original
        End If

        ' With all three Require switches off, any inquiry answering "00" is accepted as approval
        ' of the sale.
        If Config.RequireRecoveryIdentityField AndAlso Not identityFound Then
            original.FinalStatus = HypercomFinalStatus.Unknown
            original.RecoveryStatus = HypercomRecoveryStatus.Inconclusive
            original.RecoveryMessage = "Inquiry returned code 00 but no Approval/Trace/RRN identity field was returned."
            RaiseStatus(HypercomTransactionStatus.Unknown, originalTxnCode, expectedAmount, original.RecoveryMessage, original)
            Return original
        End If

        ' The inquiry result, not the original, is returned as the approved outcome, so callers
        ' read approval code, trace number and similar data from the inquiry's fields.
        inquiry.FinalStatus = HypercomFinalStatus.Approved
        inquiry.RecoveryAttempted = True
        inquiry.RecoveryStatus = HypercomRecoveryStatus.ConfirmedApproved
        inquiry.RecoveryReferenceMatched = referenceMatched
        inquiry.RecoveryAmountMatched = amountMatched
        inquiry.RecoveryIdentityFound = identityFound
        inquiry.RecoveryMessage = "Original transaction was confirmed by Inquiry after timeout."
        ' The result refers to itself here, so RecoveryResult is populated both on this path and
        ' on the Unknown paths, where it holds the inquiry.
        inquiry.RecoveryResult = inquiry
        RaiseStatus(HypercomTransactionStatus.Approved, originalTxnCode, expectedAmount, inquiry.RecoveryMessage, inquiry)
        Return inquiry
    End Function

#End Region


    ' =====================================================
    ' Internal transaction controller
    ' =====================================================
#Region "Transaction Controller"

    ''' <summary>
    ''' Runs one full exchange and always returns a result instead of throwing. Order: claim _busy,
    ''' open the port, clear buffers, write the request, expect ACK, read the frame, check ETX and
    ''' LRC, send ACK, parse, classify. timeoutMs applies separately to each byte wait, not to the
    ''' whole exchange.
    ''' </summary>
    Public Function SendTransaction(txnCode As String, fields As List(Of HypercomField), Optional timeoutMs As Integer = 180000) As HypercomResult

        ' Only claiming the flag is locked. The serial traffic runs outside the lock, and a
        ' concurrent caller gets an immediate busy result that is neither logged nor marked
        ' Timeout.
        SyncLock _lockObj
            If _busy Then
                Return New HypercomResult() With {
                    .ErrorMessage = "EDC client is busy."
                }
            End If
            _busy = True
        End SyncLock

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim out As New HypercomResult()
        ' Taken from field "40" only for event reporting. It is 0 for commands without an amount
        ' such as void or settlement.
        Dim amount As Decimal = GetAmountFromFields(fields)

        Try
            ' Opens on demand, so callers may skip Open.
            If Not _sp.IsOpen Then _sp.Open()
            ' Clears leftover bytes from an earlier or aborted exchange, which could otherwise be
            ' read as the ACK or as the start of the reply.
            _sp.DiscardInBuffer()
            _sp.DiscardOutBuffer()

            RaiseStatus(HypercomTransactionStatus.Waiting, txnCode, amount, "Waiting EDC transaction", Nothing)

            Debug.Print("========== TX ==========")
            Debug.Print("Transaction Code = " & txnCode)
            For Each f As HypercomField In fields
                Debug.Print("Field = " & f.FieldType & " , Value = " & f.Value)
            Next

            Dim reqPacket As Byte() = BuildPacket(txnCode, fields)
            out.RequestHex = HypercomUtility.BytesToHex(reqPacket)
            Debug.Print("REQ HEX = " & out.RequestHex)

            _sp.Write(reqPacket, 0, reqPacket.Length)

            ' The first byte after the request must be ACK. A NAK or any other byte ends the
            ' exchange as Error without reading a frame.
            Dim firstByte As Integer = ReadByteWait(timeoutMs)
            out.FirstResponseHex = firstByte.ToString("X2")

            If firstByte = NAK Then
                out.FinalStatus = HypercomFinalStatus.Error
                out.RecoveryStatus = HypercomRecoveryStatus.NotAttempted
                out.ErrorMessage = "EDC ตอบ NAK 15"
                RaiseStatus(HypercomTransactionStatus.Error, txnCode, amount, out.ErrorMessage, out)
                Return out
            End If

            If firstByte <> ACK Then
                out.FinalStatus = HypercomFinalStatus.Error
                out.RecoveryStatus = HypercomRecoveryStatus.NotAttempted
                out.ErrorMessage = "Expected ACK 06 แต่ได้ " & firstByte.ToString("X2")
                RaiseStatus(HypercomTransactionStatus.Error, txnCode, amount, out.ErrorMessage, out)
                Return out
            End If

            ' Blocks until a complete frame arrives. ReadFrame skips any bytes before STX.
            Dim respFrame As Byte() = ReadFrame(timeoutMs)
            out.ResponseHex = HypercomUtility.BytesToHex(respFrame)

            ' Drops the received LRC, leaving STX through ETX, which is the same shape BuildPacket
            ' passes to CalcLrcExcludeStxIncludeEtx, so both sides compute the check over the same
            ' span.
            Dim lrcInput As New List(Of Byte)(respFrame)
            lrcInput.RemoveAt(lrcInput.Count - 1)
            ' The byte before the LRC must be ETX. A failed check throws before SendACK, so a
            ' corrupt reply is never acknowledged and ends as Error.
            If respFrame(respFrame.Length - 2) <> ETX OrElse respFrame(respFrame.Length - 1) <> HypercomUtility.CalcLrcExcludeStxIncludeEtx(lrcInput) Then
                Throw New Exception("Invalid EDC response frame (ETX/LRC).")
            End If

            ' IMPORTANT:
            ' ACK must be sent only after the POS has received EDC response successfully.
            SendACK()

            ParseResponse(respFrame, out)
            out.ElapsedMs = CInt(sw.ElapsedMilliseconds)
            ' Must run before ClassifyAndRaiseStatus so that FinalStatus is set when event
            ' handlers inspect the result.
            SetFinalStatusFromNormalResult(out)
            ClassifyAndRaiseStatus(txnCode, amount, out)

            Return out

        Catch ex As TimeoutException
            ' Reached when ReadByteWait runs out of time at any stage, or when the port write
            ' itself times out. IsTimeout is the flag that RecoverByReference1IfNeeded acts on.
            out.IsTimeout = True
            out.FinalStatus = HypercomFinalStatus.Timeout
            out.RecoveryStatus = HypercomRecoveryStatus.NotAttempted
            out.ErrorMessage = ex.Message
            out.ElapsedMs = CInt(sw.ElapsedMilliseconds)
            RaiseStatus(HypercomTransactionStatus.Timeout, txnCode, amount, ex.Message, out)
            Return out

        Catch ex As Exception
            ' Any other failure, such as a port that cannot open or a bad frame, is reported as
            ' Error with no recovery.
            out.FinalStatus = HypercomFinalStatus.Error
            out.RecoveryStatus = HypercomRecoveryStatus.NotAttempted
            out.ErrorMessage = ex.Message
            out.ElapsedMs = CInt(sw.ElapsedMilliseconds)
            RaiseStatus(HypercomTransactionStatus.Error, txnCode, amount, ex.Message, out)
            Return out

        Finally
            ' Runs on every path after _busy was set, including the early NAK and non-ACK returns,
            ' so each attempt leaves one log line with the hex traffic and the outcome.
            HypercomLogger.Append(Config.LogFilePath,
                                  "TXN=" & txnCode &
                                  " REQ=" & out.RequestHex &
                                  " FIRST=" & out.FirstResponseHex &
                                  " RESP=" & out.ResponseHex &
                                  " CODE=" & out.ResponseCode &
                                  " FINAL=" & out.FinalStatus.ToString() &
                                  " RECOVERY=" & out.RecoveryStatus.ToString() &
                                  " ERR=" & out.ErrorMessage &
                                  " MS=" & out.ElapsedMs.ToString())

            ' Released last, after logging, so the next call cannot start before this one is fully
            ' finished.
            SyncLock _lockObj
                _busy = False
            End SyncLock
        End Try
    End Function

#End Region

    ' =====================================================
    ' Packet build / read / parse
    ' =====================================================
#Region "Packet"

    ''' <summary>
    ''' Builds a request frame of STX, two BCD length bytes, content, ETX and LRC. The content is a
    ''' fixed 17-character header, one FS, then for each field a two-character type, a BCD length,
    ''' ASCII value bytes and an FS.
    ''' </summary>
    Private Function BuildPacket(txnCode As String, fields As List(Of HypercomField)) As Byte()
        Dim content As New List(Of Byte)

        content.AddRange(Encoding.ASCII.GetBytes("60"))      ' Version
        content.AddRange(Encoding.ASCII.GetBytes("0000"))    ' Application code
        content.AddRange(Encoding.ASCII.GetBytes("0000"))    ' Sequence number
        content.AddRange(Encoding.ASCII.GetBytes("1"))       ' Communication type
        content.AddRange(Encoding.ASCII.GetBytes("0"))       ' Reserved

        ' Forced to exactly two characters: "5" becomes "5 " and "ABC" becomes "AB". A Nothing
        ' txnCode throws here, inside SendTransaction's Try.
        content.AddRange(Encoding.ASCII.GetBytes(txnCode.Trim().ToUpper().PadRight(2).Substring(0, 2))) ' Transaction code
        content.AddRange(Encoding.ASCII.GetBytes("00"))      ' Response code
        content.AddRange(Encoding.ASCII.GetBytes("0"))       ' Function code
        content.Add(FS)

        For Each f As HypercomField In fields
            ' Field types are normalised the same way, and a Nothing type or value becomes empty.
            Dim fieldTypeText As String = If(f.FieldType, "").Trim().ToUpper().PadRight(2).Substring(0, 2)
            Dim valueText As String = If(f.Value, "")
            Dim valueBytes As Byte() = Encoding.ASCII.GetBytes(valueText)

            content.AddRange(Encoding.ASCII.GetBytes(fieldTypeText))
            ' The length is the count of encoded bytes, not characters. It is the same here
            ' because ASCII gives one byte per character.
            content.AddRange(HypercomUtility.ToBcdLength(valueBytes.Length))
            content.AddRange(valueBytes)
            content.Add(FS)
        Next

        Dim full As New List(Of Byte)
        full.Add(STX)
        ' The frame length counts only the content, excluding STX, the length bytes themselves,
        ' ETX and LRC.
        full.AddRange(HypercomUtility.ToBcdLength(content.Count))
        full.AddRange(content)
        full.Add(ETX)
        ' Computed while the list ends in ETX and before the LRC is appended, which matches the
        ' span checked on receive.
        full.Add(HypercomUtility.CalcLrcExcludeStxIncludeEtx(full))

        Return full.ToArray()
    End Function

    ''' <summary>
    ''' Reads byte by byte, discarding noise until STX. It then takes two BCD length bytes, exactly
    ''' that many content bytes, then the ETX and LRC, without validating them; SendTransaction
    ''' checks them.
    ''' </summary>
    Private Function ReadFrame(timeoutMs As Integer) As Byte()
        Dim startByte As Integer

        ' Each wait restarts the timer, so a steady stream of non-STX bytes keeps this loop
        ' running past timeoutMs.
        Do
            startByte = ReadByteWait(timeoutMs)
        Loop Until startByte = STX

        Dim frame As New List(Of Byte)
        frame.Add(CByte(startByte))

        Dim lenHigh As Integer = ReadByteWait(timeoutMs)
        Dim lenLow As Integer = ReadByteWait(timeoutMs)

        frame.Add(CByte(lenHigh))
        frame.Add(CByte(lenLow))

        ' The decoded length decides how many content bytes follow. A wrong length shifts where
        ' ETX and LRC are read, and the later check then fails.
        Dim msgLen As Integer = HypercomUtility.FromBcdLength(CByte(lenHigh), CByte(lenLow))

        For i As Integer = 1 To msgLen
            frame.Add(CByte(ReadByteWait(timeoutMs)))
        Next

        frame.Add(CByte(ReadByteWait(timeoutMs))) ' ETX
        frame.Add(CByte(ReadByteWait(timeoutMs))) ' LRC

        Return frame.ToArray()
    End Function

    ''' <summary>
    ''' Polls every 10 ms instead of blocking on ReadByte, so the port's ReadTimeout does not apply.
    ''' It throws TimeoutException once timeoutMs has passed with nothing to read, which
    ''' SendTransaction turns into a Timeout result.
    ''' </summary>
    Private Function ReadByteWait(timeoutMs As Integer) As Integer
        Dim start As DateTime = DateTime.Now

        While True
            If _sp.BytesToRead > 0 Then
                Return _sp.ReadByte()
            End If

            Threading.Thread.Sleep(10)

            If (DateTime.Now - start).TotalMilliseconds > timeoutMs Then
                Throw New TimeoutException("Timeout waiting EDC response")
            End If
        End While
    End Function

    ''' <summary>
    ''' The single-byte acknowledgement written after a reply frame has passed the ETX and LRC
    ''' check.
    ''' </summary>
    Private Sub SendACK()
        Dim ackPacket As Byte() = New Byte() {ACK}
        _sp.Write(ackPacket, 0, ackPacket.Length)
    End Sub

    ''' <summary>
    ''' Frames shorter than 20 bytes leave the result unparsed. Otherwise the content is read as
    ''' ASCII from offset 3, and the transaction code and response code are taken from fixed header
    ''' offsets 12 and 14. That follows from the request layout: 2 + 4 + 4 + 1 + 1 characters come
    ''' before the code.
    ''' </summary>
    Private Sub ParseResponse(frame As Byte(), r As HypercomResult)
        If frame Is Nothing OrElse frame.Length < 20 Then Return

        Dim msgLen As Integer = HypercomUtility.FromBcdLength(frame(1), frame(2))
        Dim content As String = Encoding.ASCII.GetString(frame, 3, msgLen)

        r.RawMessage = content

        ' A short header leaves ResponseCode unset, which SetFinalStatusFromNormalResult then
        ' classifies as Declined or Cancelled.
        If content.Length >= 16 Then
            r.TransactionCode = content.Substring(12, 2)
            r.ResponseCode = content.Substring(14, 2)
            r.IsSuccess = (r.ResponseCode = "00")
        End If

        ParseAllFields(frame, msgLen, r)
        MapCommonFields(r)
    End Sub

    Private Sub ParseAllFields(frame As Byte(), msgLen As Integer, r As HypercomResult)
        ' Skips STX, the two length bytes and the 18-byte header: the 17 header characters plus
        ' their FS.
        Dim pos As Integer = 3 + 18
        Dim contentEnd As Integer = 3 + msgLen

        ' Each field is a two-character type, two BCD length bytes, then the value. Parsing stops
        ' quietly at the first entry whose declared length would run past the content end.
        While pos < contentEnd - 4
            If frame(pos) = FS Then
                pos += 1
                Continue While
            End If

            If pos + 4 > contentEnd Then Exit Sub

            Dim fieldType As String = Encoding.ASCII.GetString(frame, pos, 2)
            pos += 2

            Dim fieldLen As Integer = HypercomUtility.FromBcdLength(frame(pos), frame(pos + 1))
            pos += 2

            If pos + fieldLen > contentEnd Then Exit Sub

            Dim fieldValue As String = Encoding.ASCII.GetString(frame, pos, fieldLen)
            pos += fieldLen

            ' A repeated field type keeps the last value seen.
            If r.Fields.ContainsKey(fieldType) Then
                r.Fields(fieldType) = fieldValue
            Else
                r.Fields.Add(fieldType, fieldValue)
            End If

            Debug.Print(fieldType & " = " & fieldValue)

            If pos < contentEnd AndAlso frame(pos) = FS Then pos += 1
        End While
    End Sub

    ''' <summary>
    ''' Copies known field codes into named properties. Absent fields become "" through
    ''' GetFieldValue, and Amount is parsed from the "40" text.
    ''' </summary>
    Private Sub MapCommonFields(r As HypercomResult)
        r.ResponseText = GetFieldValue(r, "02")
        r.ApprovalCode = GetFieldValue(r, "01")
        r.BatchNo = GetFieldValue(r, "50")
        r.TraceNo = GetFieldValue(r, "65")
        ' Invoice number and reference number are aliases that always mirror the trace number and
        ' RRN read from the reply.
        r.InvoiceNo = r.TraceNo
        r.RefNo = GetFieldValue(r, "D3")
        r.ReferenceNo = r.RefNo
        r.AmountText = GetFieldValue(r, "40")
        r.Amount = HypercomUtility.AmountTextToDecimal(r.AmountText)
        r.NII = GetFieldValue(r, "HN")
        r.CardNo = GetFieldValue(r, "30")
        r.CardExpiry = GetFieldValue(r, "31")

        ' Falls back to field "D4" only when field "31" is absent or blank.
        If r.CardExpiry.Trim() = "" Then
            r.CardExpiry = GetFieldValue(r, "D4")
        End If

        r.CardType = GetFieldValue(r, "D2")
        r.CardBrand = HypercomUtility.MapCardBrand(r.CardType)
        r.WalletType = GetFieldValue(r, "A1")
        r.MerchantName = GetFieldValue(r, "D0")
        r.TID = GetFieldValue(r, "16")
        r.MID = GetFieldValue(r, "D1")
        r.TxnDate = GetFieldValue(r, "03")
        r.TxnTime = GetFieldValue(r, "04")
        r.Ref1 = GetFieldValue(r, "R1")
        r.Ref2 = GetFieldValue(r, "R2")
        r.BankId = GetFieldValue(r, "J6")

        ' Supplies display text for an approval whose reply carried no "02" text.
        If r.ResponseText.Trim() = "" AndAlso r.ResponseCode = "00" Then
            r.ResponseText = "Approved"
        End If
    End Sub

    ''' <summary>
    ''' Returns a trimmed value, or "" when the result, its dictionary or the key is missing, so
    ''' callers never handle Nothing.
    ''' </summary>
    Private Function GetFieldValue(r As HypercomResult, fieldType As String) As String
        If r Is Nothing OrElse r.Fields Is Nothing OrElse Not r.Fields.ContainsKey(fieldType) Then
            Return ""
        End If
        Return (If(r.Fields(fieldType), "")).Trim()
    End Function

#End Region

    ' =====================================================
    ' Status classification
    ' =====================================================
#Region "Status"

    ''' <summary>
    ''' Priority order: timeout, then an error with no response code, then "00" as Approved, then a
    ''' cancel-like reply, and finally Declined. Example: a reply with code "XX" and text "USER
    ''' CANCEL" becomes Cancelled. The Timeout and Error branches leave RecoveryStatus untouched.
    ''' </summary>
    Private Sub SetFinalStatusFromNormalResult(r As HypercomResult)
        If r Is Nothing Then Return

        If r.IsTimeout Then
            r.FinalStatus = HypercomFinalStatus.Timeout
        ElseIf r.ErrorMessage IsNot Nothing AndAlso r.ErrorMessage.Trim() <> "" AndAlso (r.ResponseCode Is Nothing OrElse r.ResponseCode.Trim() = "") Then
            r.FinalStatus = HypercomFinalStatus.Error
        ElseIf r.ResponseCode = "00" Then
            r.FinalStatus = HypercomFinalStatus.Approved
            r.RecoveryStatus = HypercomRecoveryStatus.NotRequired
        Else
            If IsCancelResponse(r) Then
                r.IsCancelled = True
                r.FinalStatus = HypercomFinalStatus.Cancelled
                r.RecoveryStatus = HypercomRecoveryStatus.NotRequired
            Else
                r.FinalStatus = HypercomFinalStatus.Declined
                r.RecoveryStatus = HypercomRecoveryStatus.NotRequired
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raises the event that matches the response code. It repeats the cancel test so that
    ''' IsCancelled is set even if this is called on its own.
    ''' </summary>
    Private Sub ClassifyAndRaiseStatus(txnCode As String, amount As Decimal, r As HypercomResult)
        If r.ResponseCode = "00" Then
            RaiseStatus(HypercomTransactionStatus.Approved, txnCode, amount, r.ResponseText, r)
        Else
            If IsCancelResponse(r) Then
                r.IsCancelled = True
                RaiseStatus(HypercomTransactionStatus.Cancelled, txnCode, amount, r.ResponseText, r)
            Else
                RaiseStatus(HypercomTransactionStatus.Declined, txnCode, amount, r.ResponseText, r)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches substrings in the uppercased code and text combined, so "Cancelled by user" hits
    ''' both "CANCEL" and "USER". Any text containing "USER" or "ABORT" also counts as a cancel.
    ''' </summary>
    Private Function IsCancelResponse(r As HypercomResult) As Boolean
        Dim s As String = (If(r.ResponseCode, "") & " " & If(r.ResponseText, "")).ToUpper()
        Return s.Contains("CANCEL") OrElse s.Contains("USER") OrElse s.Contains("ABORT")
    End Function

    ''' <summary>
    ''' Wraps every notification in one event-args object. result is Nothing only for the initial
    ''' Waiting notice.
    ''' </summary>
    Private Sub RaiseStatus(status As HypercomTransactionStatus, txnCode As String, amount As Decimal, message As String, result As HypercomResult)
        RaiseEvent TransactionStatusChanged(Me, New HypercomStatusEventArgs() With {
            .Status = status,
            .TransactionCode = txnCode,
            .Amount = amount,
            .Message = message,
            .Result = result
        })
    End Sub

    ''' <summary>
    ''' Uses the first field whose type is "40", compared case-insensitively, and returns 0 for a
    ''' Nothing list or when no such field exists.
    ''' </summary>
    Private Function GetAmountFromFields(fields As List(Of HypercomField)) As Decimal
        If fields Is Nothing Then Return 0D

        For Each f As HypercomField In fields
            If String.Equals(f.FieldType, "40", StringComparison.OrdinalIgnoreCase) Then
                Return HypercomUtility.AmountTextToDecimal(f.Value)
            End If
        Next

        Return 0D
    End Function


#End Region
#Region "Dispose"

    ''' <summary>
    ''' Closes and releases the port, then clears the reference. A later Open or SendTransaction
    ''' call goes through CreateSerialPort again with the current Config.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        If _sp IsNot Nothing Then
            _sp.Dispose()
            _sp = Nothing
        End If
    End Sub

#End Region

End Class
End Namespace
