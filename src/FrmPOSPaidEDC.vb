' Drives a bank payment terminal over a serial port to collect payment for the current bill, and
' hands back one approved payment line. A button or helper calls StartWork, which checks the
' amount and chooses a channel and reference. StartWork then copies everything into a WorkRequest
' and runs it on a BackgroundWorker. Bg_DoWork talks to the shared terminal client, and
' Bg_RunWorkerCompleted sends the result to ProcessSaleResult or ShowNonSaleResult back on the UI
' thread. Only an approved outcome, a "00" response, or a recovery the cashier confirms reaches
' FinishSales, which fills the Payment arrays and closes the dialog with OK. Ref1, the last sale
' channel and the terminal client are shared by these steps, so only one job may run at a time.
Imports System.Management
Imports System.Text
Imports System.IO.Ports
Imports System.Threading
Namespace POS
Public Class FrmPOSPaidEDC

    Public com_port As Integer = 0
    Public baud_rate As Integer = 0

    ''' <summary>
    ''' Bill total. The amount charged everywhere below is NetAmnt - RoundAmnt, e.g. a total of
    ''' 100.25 with RoundAmnt 0.25 charges 100.00.
    ''' </summary>
    Public NetAmnt As Decimal
    Public CashRecv As Decimal = 0
    ''' <summary>
    ''' Set by FinishSales to the amount paid through the terminal.
    ''' </summary>
    Public CardRecv As Decimal = 0
    Public CouponRecv As Decimal = 0
    Public CashChange As Decimal = 0
    Public OnTopRound As Decimal = 0
    Public RoundAmnt As Decimal = 0
    Public MemID As Long = 0
    Public isCash As Boolean = False


    ''' <summary>
    ''' These stay Nothing until FinishSales resizes each one to a single element at index 0,
    ''' describing the one terminal payment.
    ''' </summary>
    Public PaymentID() As Long = Nothing
    Public PaymentRefNo() As String = Nothing
    Public PaymentAmnt() As Double = Nothing
    Public PaymentText() As String = Nothing
    Public PaymentisPoint() As Boolean = Nothing
    Public PaymentEDCParam() As HypercomResult = Nothing

    Public PointBalance As Double = 0

    Dim dt_payment As DataTable

    Private ValBeforeEdit As Object

    ''' <summary>
    ''' Bill reference sent as BillNo. Sale actions replace it each time, while inquiry actions
    ''' reuse it, so an inquiry after a timeout looks up the same reference as the sale that timed
    ''' out.
    ''' </summary>
    Dim Ref1 As String = ""
    ''' <summary>
    ''' Passed as the client's InquiryBankId and as each request's BankId. Of the request fields,
    ''' BankId is read only for the reference inquiry.
    ''' </summary>
    Dim bank_id As String = "04"
    ''' <summary>
    ''' Copied upper-cased into each request. The reprint action returns a fixed message and does
    ''' not read it.
    ''' </summary>
    Dim ReprintTxnCode As String = ""

    ''' <summary>
    ''' The action chooses the terminal call in Bg_DoWork, the countdown length in StartProgress,
    ''' and how Bg_RunWorkerCompleted treats the result.
    ''' </summary>
    Private Enum WorkAction
        None = 0

        ' --- New KBank QR Payment Flow ---
        SaleQR = 1              ' ขาย QR
        CancelQR = 2            ' ยกเลิก QR เฉพาะรายการสุดท้าย
        InquiryQR = 3           ' ตรวจสอบยอด QR สุดท้าย
        InquiryRef1 = 4         ' ตรวจสอบยอดด้วย R1 / billNo เดิม
        AutoRecoveryQR = 5      ' ขาย QR พร้อม recovery อัตโนมัติ
        AutoRecoverySale = 6
        ReprintTest = 7

        ' --- Compatibility with current POS flow ---
        SaleAliPay = 8
        SaleWeChatPay = 9
        SaleCard = 10
    End Enum

    ''' <summary>
    ''' Built on the UI thread, so Bg_DoWork takes the amount and references from here rather than
    ''' from Ref1 or controls that the UI thread may change meanwhile.
    ''' </summary>
    Private Class WorkRequest
        Public Action As WorkAction
        Public Amount As Decimal
        Public BillNo As String
        Public BankId As String
        Public Ref2 As String
        Public ReprintTxnCode As String
    End Class

    ''' <summary>
    ''' Carries the request back with the result, so the completion handler knows which action and
    ''' amount produced it.
    ''' </summary>
    Private Class WorkResponse
        Public Request As WorkRequest
        Public Result As HypercomResult
    End Class

    ''' <summary>
    ''' One client is kept for the life of the form and reused across jobs. EnsureEdcClient creates
    ''' or replaces it, Bg_DoWork opens it on the worker thread, and OnFormClosing closes it.
    ''' </summary>
    Private WithEvents _edc As KbankHypercomClient
    Private WithEvents _bg As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Channel of the most recently started plain sale (2, 4, 6 or 7, named in FinishSales). A
    ''' successful reference inquiry posts under this channel, and it is 2 when no sale has started
    ''' yet.
    ''' </summary>
    Private _lastChannelId As Integer = 2
    Private MinNetSalesRedeem As Decimal = 1000

    ''' <summary>
    ''' Handlers are attached only when the worker is first created, so calling this from both Load
    ''' and StartWork never adds duplicate handlers.
    ''' </summary>
    Private Sub InitBackgroundWorker()
        If _bg Is Nothing Then
            _bg = New System.ComponentModel.BackgroundWorker
            AddHandler _bg.DoWork, AddressOf Bg_DoWork
            AddHandler _bg.RunWorkerCompleted, AddressOf Bg_RunWorkerCompleted
        End If
    End Sub

    ''' <summary>
    ''' สร้าง KbankHypercomClient หรือสร้างใหม่ถ้า COM Port / Baud Rate เปลี่ยน
    ''' </summary>
    ''' <returns></returns>
    Private Function EnsureEdcClient() As Boolean
        ' Returns False after warning the cashier when the port is blank, the baud rate is not an
        ' integer, or building the client throws. An existing client is kept only if its port and
        ' baud rate equal the current combo values; for example, switching COM3 to COM4 closes the
        ' old client, ignoring close errors, and builds a new one.
        Try
            If CmbPort.Text.Trim = "" Then
                MessageBox.Show("ไม่พบ COM Port ของเครื่อง EDC", "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            Dim baud As Integer

            If Not Integer.TryParse(CmbBaudRate.Text.Trim, baud) Then
                MessageBox.Show("Baud Rate ไม่ถูกต้อง", "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If Not _edc Is Nothing Then
                If _edc.Config.PortName <> CmbPort.Text.Trim OrElse _edc.Config.BaudRate <> baud Then
                    Try
                        _edc.Close()
                    Catch
                    End Try
                    _edc = Nothing
                End If
            End If

            If _edc Is Nothing Then
                _edc = New KbankHypercomClient(CmbPort.Text.Trim, baud)

                ' Timeouts are in milliseconds and are applied only when a client is built, so
                ' changes take effect after the port or baud rate changes or the form reopens.
                ' StartProgress reads the same values, so 90000 gives a 90-step countdown.
                _edc.Config.SaleTimeoutMs = 90000
                _edc.Config.QRTimeoutMs = 120000
                _edc.Config.InquiryTimeoutMs = 30000
                _edc.Config.SettlementTimeoutMs = 90000
                _edc.Config.VoidTimeoutMs = 90000
                _edc.Config.RefundTimeoutMs = 90000

                ' Recovery options are set once per client: reference matching is off, while
                ' amount and identity checks are on. The Recovery fields of each result are what
                ' ShowUnknownTransaction inspects.
                _edc.Config.AutoInquiryOnTimeout = True
                _edc.Config.InquiryBankId = bank_id

                _edc.Config.RequireRecoveryReferenceMatch = False
                _edc.Config.RequireRecoveryAmountMatch = True
                _edc.Config.RequireRecoveryIdentityField = True

                ' The log file is written in the application's startup folder.
                _edc.Config.LogFilePath = Application.StartupPath & "\KbankHypercom.log"
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("Create EDC Client Error : " & ex.Message, "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ใช้ทั้งตอนขายจริง และตอนทดสอบแยก Function ต่าง ๆ โดย requestedAmount จะใช้เฉพาะ action ที่ต้องระบุยอดชำระ
    ''' เช่น SaleQR / SaleCard / AutoRecoveryQR / AutoRecoverySale
    ''' ส่วน CancelQR / InquiryQR / InquiryRef1 / ReprintTest ไม่ต้องระบุยอด
    ''' </summary>
    ''' <param name="action"></param>
    ''' <remarks></remarks>
    Private Sub StartWork(ByVal action As WorkAction)
        ' The default amount is the rounded net amount, the same figure Load shows in LblNetAmnt.
        StartWork(action, NetAmnt - RoundAmnt)
    End Sub

    ''' <param name="action"></param>
    ''' <param name="requestedAmount">ยอดชำระครั้งนี้ ใช้เฉพาะกับ Sale / Recovery Flow</param>
    ''' <remarks></remarks>
    Private Sub StartWork(ByVal action As WorkAction, ByVal requestedAmount As Decimal)
        ' The guards run in order: busy worker, client creation, then amount. Any failure returns
        ' before buttons are locked, so the form stays usable.
        InitBackgroundWorker()

        If _bg.IsBusy Then
            MessageBox.Show("EDC กำลังทำรายการ กรุณารอจนกว่ารายการเดิมจะเสร็จ", "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If Not EnsureEdcClient() Then Return

        Dim amount As Decimal = 0

        ' Only sale and recovery actions carry an amount; cancel, inquiry and reprint send 0 and
        ' ignore requestedAmount. A zero or negative sale amount, such as when RoundAmnt equals
        ' NetAmnt, is refused here.
        Select Case action
            Case WorkAction.SaleQR,
                 WorkAction.SaleAliPay,
                 WorkAction.SaleWeChatPay,
                 WorkAction.SaleCard,
                 WorkAction.AutoRecoveryQR,
                 WorkAction.AutoRecoverySale
                amount = requestedAmount
                If amount <= 0 Then
                    MessageBox.Show("ยอดชำระต้องมากกว่า 0.00", "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
        End Select

        ' Each plain sale takes a fresh reference and records its channel for a later reference
        ' inquiry. The two AutoRecovery actions fall into Case Else with the inquiries, so they
        ' reuse Ref1 and leave _lastChannelId unchanged. A blank Ref1 is replaced, so BillNo is
        ' never empty when it leaves here.
        Select Case action
            Case WorkAction.SaleCard
                _lastChannelId = 2
                Ref1 = CreateEDCReference()
            Case WorkAction.SaleQR
                _lastChannelId = 4
                Ref1 = CreateEDCReference()
            Case WorkAction.SaleAliPay
                _lastChannelId = 6
                Ref1 = CreateEDCReference()
            Case WorkAction.SaleWeChatPay
                _lastChannelId = 7
                Ref1 = CreateEDCReference()

            Case Else
                If Ref1.Trim = "" Then
                    Ref1 = CreateEDCReference()
                End If
        End Select

        ' Values are trimmed once here, and the reprint code is upper-cased, e.g. " ab1 " becomes
        ' "AB1".
        Dim req As New WorkRequest
        req.Action = action
        req.Amount = amount
        req.BillNo = Ref1.Trim
        req.BankId = bank_id.Trim
        req.Ref2 = PublicVar.CurBranch.ToString
        req.ReprintTxnCode = ReprintTxnCode.Trim.ToUpper

        ' Buttons and combos are locked and the countdown starts before the job runs.
        ' Bg_RunWorkerCompleted undoes both on every outcome, including errors.
        EnableButtons(False)
        StartProgress(action)
        _bg.RunWorkerAsync(req)
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. An exception from Open or a terminal call is caught by the
    ''' BackgroundWorker and reaches the completion handler as e.Error, so no WorkResponse is
    ''' produced then. An empty reference, reprint or unknown action gets a locally made result
    ''' holding only ErrorMessage, without contacting the terminal.
    ''' </summary>
    Private Sub Bg_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim req As WorkRequest = DirectCast(e.Argument, WorkRequest)
        Dim r As HypercomResult = Nothing

        ' The port is opened on first use and left open for later jobs.
        If Not _edc.IsOpen Then _edc.Open()

        ' The AutoRecovery actions call the same client methods as card and QR sales; they differ
        ' only in how StartWork chooses Ref1.
        Select Case req.Action
            Case WorkAction.SaleCard
                r = _edc.SaleWithAutoRecovery(req.Amount, req.BillNo, req.Ref2)
            Case WorkAction.SaleQR
                r = _edc.QRWithAutoRecovery(req.Amount, req.BillNo, req.Ref2)
            Case WorkAction.SaleAliPay
                r = _edc.AliPayWithAutoRecovery(req.Amount, req.BillNo, req.Ref2)
            Case WorkAction.SaleWeChatPay
                r = _edc.WeChatPayWithAutoRecovery(req.Amount, req.BillNo, req.Ref2)
            Case WorkAction.CancelQR
                r = _edc.CancelQRPayment()
            Case WorkAction.InquiryQR
                r = _edc.InquiryQRPayment()
            Case WorkAction.InquiryRef1
                If req.BillNo = "" Then
                    r = New HypercomResult
                    r.ErrorMessage = "R1/เลขอ้างอิงว่าง"
                Else
                    r = _edc.InquiryByReference1(req.BillNo, req.BankId)
                End If
            Case WorkAction.AutoRecoveryQR
                r = _edc.QRWithAutoRecovery(req.Amount, req.BillNo, req.Ref2)
            Case WorkAction.AutoRecoverySale
                r = _edc.SaleWithAutoRecovery(req.Amount, req.BillNo, req.Ref2)
            Case WorkAction.ReprintTest
                ' Reprint เป็นฟังก์ชันประกาศ/แก้ไขใหม่
                ' ยังไม่ควร Implement ใน SDK ถ้า Document / KBank ยังไม่ยืนยัน Transaction Code
                r = New HypercomResult
                r.ErrorMessage = "Reprint ยังไม่ถูก Implement ใน SDK เพราะยังไม่มี Transaction Code ที่ยืนยันจาก KBank/Firmware"
            Case Else
                r = New HypercomResult
                r.ErrorMessage = "Unknown WorkAction"
        End Select

        ' Returning the request with the result lets the completion handler post the exact amount
        ' that was sent.
        Dim rs = New WorkResponse
        rs.Request = req
        rs.Result = r
        e.Result = rs
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after Bg_DoWork. Progress and buttons are restored first, so every
    ''' return below leaves the form usable again.
    ''' </summary>
    Private Sub Bg_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        StopProgress()
        EnableButtons(True)

        ' A thrown error is only shown; nothing is posted and the cashier can retry.
        If Not e.Error Is Nothing Then
            MessageBox.Show("EDC Error : " & e.Error.Message, "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If e.Cancelled Then Return
        If e.Result Is Nothing Then Return

        Dim rs As WorkResponse = DirectCast(e.Result, WorkResponse)
        Dim req As WorkRequest = rs.Request
        Dim r As HypercomResult = rs.Result

        If r Is Nothing Then
            MessageBox.Show("ไม่ได้รับผลลัพธ์จาก EDC", "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Logging happens before any posting, so the debug output records every terminal answer.
        DebugEDCResult(req.Action, r)

        ' Sale actions map to their channel. AutoRecoverySale posts as card (2) and AutoRecoveryQR
        ' as QR (4).
        Select Case req.Action
            Case WorkAction.SaleCard
                ProcessSaleResult(2, req.Amount, r)
            Case WorkAction.SaleQR
                ProcessSaleResult(4, req.Amount, r)
            Case WorkAction.SaleAliPay
                ProcessSaleResult(6, req.Amount, r)
            Case WorkAction.SaleWeChatPay
                ProcessSaleResult(7, req.Amount, r)
            Case WorkAction.AutoRecoverySale
                ProcessSaleResult(2, req.Amount, r)
            Case WorkAction.AutoRecoveryQR
                ProcessSaleResult(4, req.Amount, r)
            Case WorkAction.CancelQR
                ShowNonSaleResult("Cancel QR", r)
            Case WorkAction.InquiryQR
                ' An inquiry counts as paid on "00" or Approved, and is posted with the current
                ' rounded net amount because the inquiry request itself carried 0.
                ' ProcessSaleResult still decides by FinalStatus, so a "00" with, say, a Declined
                ' status takes the declined branch.
                If r.ResponseCode = "00" OrElse r.FinalStatus = HypercomFinalStatus.Approved Then
                    ProcessSaleResult(4, NetAmnt - RoundAmnt, r)
                Else
                    ShowNonSaleResult("Inquiry QR", r)
                End If
            Case WorkAction.InquiryRef1
                ' The reference inquiry posts under the channel of the last plain sale, not a
                ' fixed channel.
                If r.ResponseCode = "00" OrElse r.FinalStatus = HypercomFinalStatus.Approved Then
                    ProcessSaleResult(_lastChannelId, NetAmnt - RoundAmnt, r)
                Else
                    ShowNonSaleResult("Inquiry R1", r)
                End If
            Case WorkAction.ReprintTest
                ShowNonSaleResult("Reprint", r)
        End Select
    End Sub

    ''' <summary>
    ''' Decides by FinalStatus. Only Approved, or a status not listed here with response code "00",
    ''' posts the payment directly. Unknown is handed to ShowUnknownTransaction, which may post
    ''' after cashier confirmation. Every other branch only informs the cashier and leaves the
    ''' dialog open for another attempt.
    ''' </summary>
    Private Sub ProcessSaleResult(ByVal channelId As Integer, ByVal amount As Decimal, ByVal r As HypercomResult)
        Select Case r.FinalStatus
            Case HypercomFinalStatus.Approved
                ' A recovered approval is posted like a normal one; the recovery is only noted in
                ' debug output.
                If r.RecoveryAttempted Then
                    Debug.WriteLine("EDC RECOVERED APPROVED : " & SafeText(r.RecoveryMessage))
                End If

                ' Point and cash amounts are passed as 0 because the whole amount went through the
                ' terminal.
                FinishSales(channelId, amount, 0, 0, r)

            Case HypercomFinalStatus.Declined
                MessageBox.Show("รายการถูกปฏิเสธ" & vbCrLf & _
                                "Code : " & SafeText(r.ResponseCode) & vbCrLf & _
                                "Text : " & SafeText(r.ResponseText), _
                                "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Case HypercomFinalStatus.Cancelled
                MessageBox.Show("ลูกค้ายกเลิกรายการที่เครื่อง EDC" & vbCrLf & _
                                "Code : " & SafeText(r.ResponseCode) & vbCrLf & _
                                "Text : " & SafeText(r.ResponseText), _
                                "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' On timeout the cashier may ask again: channel 4 re-queries the last QR, and any
            ' other channel queries by reference. Because inquiries keep Ref1, the reference
            ' inquiry looks up the bill number of the sale that just timed out.
            Case HypercomFinalStatus.Timeout
                Dim ans = MessageBox.Show("หมดเวลารอผลจากเครื่อง EDC (Timeout)" & vbCrLf & _
                                          "R1 : " & Ref1 & vbCrLf & _
                                          "Recovery : " & SafeText(r.RecoveryMessage) & vbCrLf & vbCrLf & _
                                          "ต้องการส่งคำสั่งตรวจสอบสถานะรายการล่าสุด (Inquiry) จากเครื่อง EDC อีกครั้งหรือไม่?", _
                                          "KBank EDC Timeout", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

                If ans = DialogResult.Yes Then
                    If channelId = 4 Then
                        StartWork(WorkAction.InquiryQR, 0)
                    Else
                        StartWork(WorkAction.InquiryRef1, 0)
                    End If
                End If

            Case HypercomFinalStatus.Unknown
                ShowUnknownTransaction(channelId, amount, r)

            Case HypercomFinalStatus.TransportError
                MessageBox.Show("เกิดข้อผิดพลาดในการติดต่อ EDC" & vbCrLf & _
                                "Error : " & SafeText(r.ErrorMessage) & vbCrLf & _
                                "R1 : " & Ref1, _
                                "KBank EDC Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Case Else
                ' Status values not handled above fall back to the raw response code.
                If r.ResponseCode = "00" Then
                    FinishSales(channelId, amount, 0, 0, r)
                Else
                    MessageBox.Show("ไม่สามารถระบุสถานะสุดท้ายของรายการได้" & vbCrLf & _
                                    "Code : " & SafeText(r.ResponseCode) & vbCrLf & _
                                    "Text : " & SafeText(r.ResponseText) & vbCrLf & _
                                    "Error : " & SafeText(r.ErrorMessage), _
                                    "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Uses the recovery inquiry's fields when one exists, so the cashier sees what recovery found.
    ''' If that code is "00" and the amounts matched, the cashier can confirm from the printed slip,
    ''' and the recovery result, not the original, is posted. Otherwise, or on No, only a warning is
    ''' shown and nothing is posted.
    ''' </summary>
    Private Sub ShowUnknownTransaction(ByVal channelId As Integer, ByVal amount As Decimal, ByVal r As HypercomResult)
        Dim inquiryCode As String = ""
        Dim inquiryText As String = ""
        Dim inquiryTrace As String = ""
        Dim inquiryRRN As String = ""
        Dim inquiryApproval As String = ""
        Dim finalResult As HypercomResult = r
        If Not r.RecoveryResult Is Nothing Then
            finalResult = r.RecoveryResult
            inquiryCode = SafeText(r.RecoveryResult.ResponseCode)
            inquiryText = SafeText(r.RecoveryResult.ResponseText)
            inquiryTrace = SafeText(r.RecoveryResult.TraceNo)
            inquiryRRN = SafeText(r.RecoveryResult.RefNo)
            inquiryApproval = SafeText(r.RecoveryResult.ApprovalCode)
        Else
            inquiryCode = SafeText(r.ResponseCode)
            inquiryText = SafeText(r.ResponseText)
            inquiryTrace = SafeText(r.TraceNo)
            inquiryRRN = SafeText(r.RefNo)
            inquiryApproval = SafeText(r.ApprovalCode)
        End If
        ' For example, recovery code "00" with RecoveryAmountMatched False falls through to the
        ' warning, even though the terminal approved something.
        If inquiryCode = "00" AndAlso r.RecoveryAmountMatched Then
            Dim ans = MessageBox.Show("พบรายการอนุมัติจากเครื่อง EDC แต่รหัสอ้างอิง R1 ไม่ตรงกันทั้งหมด" & vbCrLf & vbCrLf & _
                                      "Approval Code : " & inquiryApproval & vbCrLf & _
                                      "Trace / Invoice : " & inquiryTrace & vbCrLf & _
                                      "RRN : " & inquiryRRN & vbCrLf & _
                                      "ยอดเงินตรงกัน : " & Format(amount, "#,##0.00") & " บาท" & vbCrLf & vbCrLf & _
                                      "กรุณาตรวจสอบสลิปจากเครื่อง EDC หากสลิปพิมพ์ออกมาสำเร็จแล้ว กด [Yes] เพื่อบันทึกบิลทันที", _
                                      "ยืนยันผลการชำระเงินจากสลิป EDC", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If ans = DialogResult.Yes Then
                FinishSales(channelId, amount, 0, 0, finalResult)
                Exit Sub
            End If
        End If

        ' Every recovery flag is listed so the cashier can reconcile with the terminal or bank
        ' before any new sale.
        MessageBox.Show("สถานะรายการไม่แน่นอน (UNKNOWN)" & vbCrLf & vbCrLf & _
                        "R1 : " & Ref1 & vbCrLf & _
                        "Recovery Status : " & r.RecoveryStatus.ToString & vbCrLf & _
                        "Recovery Message : " & SafeText(r.RecoveryMessage) & vbCrLf & _
                        "R1 Match : " & r.RecoveryReferenceMatched.ToString & vbCrLf & _
                        "Amount Match : " & r.RecoveryAmountMatched.ToString & vbCrLf & _
                        "Identity Found : " & r.RecoveryIdentityFound.ToString & vbCrLf & vbCrLf & _
                        "Inquiry Code : " & inquiryCode & vbCrLf & _
                        "Inquiry Text : " & inquiryText & vbCrLf & _
                        "Trace : " & inquiryTrace & vbCrLf & _
                        "RRN : " & inquiryRRN & vbCrLf & vbCrLf & _
                        "ห้ามทำรายการ Sale ซ้ำจนกว่าจะตรวจสอบสถานะกับ EDC/ธนาคาร", _
                        "KBank EDC - UNKNOWN", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' CancelQR / InquiryQR / InquiryRef1 / ReprintTest
    ''' ไม่ใช่การขายเงินจริง จึงไม่ใช้ Finish Sale
    ''' </summary>
    ''' <param name="caption"></param>
    ''' <param name="r"></param>
    ''' <remarks></remarks>
    Private Sub ShowNonSaleResult(ByVal caption As String, ByVal r As HypercomResult)
        ' Only displays the result. Nothing is posted and the dialog stays open.
        MessageBox.Show("Code : " & SafeText(r.ResponseCode) & vbCrLf & _
                        "Text : " & SafeText(r.ResponseText) & vbCrLf & _
                        "Approval : " & SafeText(r.ApprovalCode) & vbCrLf & _
                        "Trace : " & SafeText(r.TraceNo) & vbCrLf & _
                        "RRN : " & SafeText(r.RefNo) & vbCrLf & _
                        "Error : " & SafeText(r.ErrorMessage), _
                        caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The client event may arrive off the UI thread. BeginInvoke re-raises this handler on the UI
    ''' thread without blocking the sender, and only that second pass writes the log line.
    ''' </summary>
    Private Sub _edc_TransactionStatusChanged(ByVal sender As Object, ByVal e As HypercomStatusEventArgs) Handles _edc.TransactionStatusChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(Of HypercomStatusEventArgs)(AddressOf _edc_TransactionStatusChanged), sender, e)
        Else
            Debug.WriteLine(Date.Now.ToString("HH:mm:ss") & " EDC STATUS=" & e.Status.ToString & " TXN=" & SafeText(e.TransactionCode) & " MSG=" & SafeText(e.Message))
        End If
    End Sub

    ''' <summary>
    ''' Sizes the countdown from the timeout matching the action: a card sale at 90000 ms gives 90
    ''' steps, QR and wallets at 120000 give 120, and inquiries and cancel at 30000 give 30. Reprint
    ''' and others use a fixed 30 seconds. It reads _edc, which StartWork ensures exists before
    ''' calling.
    ''' </summary>
    Private Sub StartProgress(ByVal action As WorkAction)
        Dim timeoutMs As Integer = 0

        Select Case action

            Case WorkAction.SaleCard,
                 WorkAction.AutoRecoverySale
                timeoutMs = _edc.Config.SaleTimeoutMs

            Case WorkAction.SaleAliPay,
                 WorkAction.SaleWeChatPay,
                 WorkAction.AutoRecoveryQR,
                 WorkAction.SaleQR
                timeoutMs = _edc.Config.QRTimeoutMs

            Case WorkAction.InquiryQR,
                 WorkAction.InquiryRef1,
                 WorkAction.CancelQR

                timeoutMs = _edc.Config.InquiryTimeoutMs

            Case Else
                timeoutMs = 30000
        End Select

        ' Rounds up so a partial second counts, e.g. 1500 ms gives 2. Zero or negative timeouts
        ' still get one step.
        Dim sec As Integer = CInt(Math.Ceiling(timeoutMs / 1000))

        If sec < 1 Then sec = 1

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = sec
        ' The bar starts full, and Timer1_Tick removes one step per second.
        ProgressBar1.Value = sec
        ProgressBar1.Visible = True

        Timer1.Interval = 1000
        Timer1.Enabled = True
    End Sub

    Private Sub StopProgress()
        Timer1.Enabled = False
        ProgressBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Stops itself at the minimum, so a job that outlasts its timeout leaves an empty bar until
    ''' StopProgress hides it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ProgressBar1.Value > ProgressBar1.Minimum Then
            ProgressBar1.Value -= 1
        Else
            Timer1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The port and baud combos are locked too, so the connection settings EnsureEdcClient reads
    ''' cannot change during a job.
    ''' </summary>
    Private Sub EnableButtons(ByVal isEnabled As Boolean)
        CmdSaleCR.Enabled = isEnabled
        CmdThaiQR.Enabled = isEnabled
        CmdAliPay.Enabled = isEnabled
        CmdWeChatPay.Enabled = isEnabled
        CmbPort.Enabled = isEnabled
        CmbBaudRate.Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' Closing is refused while a job runs, so this path never closes the client under the worker.
    ''' Otherwise the client is closed, ignoring errors, before the base handler runs.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If Not _bg Is Nothing AndAlso _bg.IsBusy Then
            MessageBox.Show("EDC กำลังทำรายการ กรุณารอจนกว่ารายการจะเสร็จ", "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
            Return
        End If

        Try
            If Not _edc Is Nothing Then
                _edc.Close()
            End If
        Catch
        End Try

        MyBase.OnFormClosing(e)
    End Sub
    ''' <summary>
    ''' Only 9600 is offered as a baud rate, and the terminal group is disabled when no port exists.
    ''' A reference is made here so an inquiry started before any sale still has a BillNo.
    ''' </summary>
    Private Sub FrmPOSPaidEDC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitBackgroundWorker()

        GetPortList(CmbPort)

        CmbBaudRate.Items.Clear()
        CmbBaudRate.Items.Add("9600")
        CmbBaudRate.SelectedIndex = 0

        ' GetPortList leaves nothing selected when the detected port is missing from the list, so
        ' the first port is chosen here.
        If CmbPort.Items.Count > 0 Then
            If CmbPort.SelectedIndex < 0 Then CmbPort.SelectedIndex = 0
            GrpBoxKbank.Enabled = True
        Else
            MessageBox.Show("ไม่พบ COM Port สำหรับเครื่อง EDC", "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GrpBoxKbank.Enabled = False
        End If

        LblTotalAmnt.Text = Format(NetAmnt, "#,##0.00")
        ' Rounding is shown with its sign reversed, e.g. RoundAmnt 0.25 shows -0.25, and the net
        ' line shows 100.00 for a 100.25 total.
        LblRoundingAmnt.Text = Format(RoundAmnt * -1, "#,##0.00")
        LblNetAmnt.Text = Format(NetAmnt - RoundAmnt, "#,##0.00")

        Ref1 = CreateEDCReference()
    End Sub

    ''' <summary>
    ''' Each of the four buttons charges the rounded net amount through the one-argument StartWork.
    ''' </summary>
    Private Sub CmdSaleCR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSaleCR.Click
        StartWork(WorkAction.SaleCard)
    End Sub
    Private Sub CmdThaiQR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdThaiQR.Click
        StartWork(WorkAction.SaleQR)
    End Sub
    Private Sub CmdAliPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAliPay.Click
        StartWork(WorkAction.SaleAliPay)
    End Sub
    Private Sub CmdWeChatPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWeChatPay.Click
        StartWork(WorkAction.SaleWeChatPay)
    End Sub

    ''' <summary>
    ''' Charges the given amount as a card sale. The connection always follows the combo boxes
    ''' through EnsureEdcClient.
    ''' </summary>
    Private Sub SalesCr(ByVal port As String, ByVal baudrate As Long, ByVal amount As Decimal)
        StartWork(WorkAction.SaleCard, amount)
    End Sub
    Private Sub SalesWallet(ByVal port As String, ByVal baudrate As Long, ByVal amount As Decimal, ByVal walletType As String)
        ' Codes are trimmed and left-padded to two characters, e.g. "1" becomes "01" and "5"
        ' becomes "05". A longer code such as "001" is not shortened and is rejected.
        Dim t As String = walletType.Trim.PadLeft(2, "0"c)

        If t = "01" Then
            StartWork(WorkAction.SaleAliPay, amount)
        ElseIf t = "02" Then
            StartWork(WorkAction.SaleWeChatPay, amount)
        ElseIf t = "05" Then
            StartWork(WorkAction.SaleQR, amount)
        Else
            MessageBox.Show("Wallet Type ไม่รองรับ : " & walletType, "KBank EDC", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub VoidSales(ByVal port As String, ByVal baudrate As Long, ByVal trace As String)
        MessageBox.Show("VoidSales ยังไม่ได้ผูกเข้ากับ BackgroundWorker ใน Form นี้")
    End Sub
    Private Sub InquiryByRef(ByVal port As String, ByVal baudrate As Long, ByVal reference1 As String)
        ' A non-blank reference replaces Ref1, so this inquiry and later ones use it. A blank one
        ' keeps the current Ref1.
        reference1 = reference1.Trim
        If reference1 <> "" Then Ref1 = reference1
        StartWork(WorkAction.InquiryRef1, 0)
    End Sub
    Private Sub InquiryLastQR(ByVal port As String, ByVal baudrate As Long)
        StartWork(WorkAction.InquiryQR, 0)
    End Sub
    ''' <summary>
    ''' Return "COM3","COM4";"" if error;
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DetectEDCPort() As String
        ' Queries WMI for Plug and Play devices whose name contains "(COM". Returns the port of
        ' the first device whose name holds one of the listed substrings, matched
        ' case-insensitively. Any WMI error is logged and treated as not found, returning "".
        Try
            Using searcher As New ManagementObjectSearcher( _
                "SELECT * FROM Win32_PnPEntity WHERE Name LIKE '%(COM%'")
            Using results As ManagementObjectCollection = searcher.Get
            For Each item As ManagementObject In results
            ' Each device object is disposed after inspection, including the one whose match ends
            ' the loop by returning.
            Using obj As ManagementObject = item
                Dim nm As String = ""
                If Not obj("Name") Is Nothing Then
                    nm = obj("Name").ToString
                End If
                Debug.Print(nm)
                If nm.IndexOf("USB Serial", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                   nm.IndexOf("Prolific", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                   nm.IndexOf("Castles", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                   nm.IndexOf("Verifone", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                   nm.IndexOf("Ingenico", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                   nm.IndexOf("PAX", StringComparison.OrdinalIgnoreCase) >= 0 Then

                    ' The port is cut from the last "(COM...)" group, e.g. "USB Serial Port
                    ' (COM5)" yields "COM5".
                    Dim posOpen As Integer = nm.LastIndexOf("(COM")
                    If posOpen >= 0 Then
                        Dim posClose As Integer = nm.IndexOf(")", posOpen)
                        If posClose > posOpen Then
                            Dim port As String = nm.Substring(posOpen + 1, _
                                                              posClose - posOpen - 1)
                            Return port
                        End If
                    End If
                End If
            End Using
            Next
            End Using
            End Using
        Catch ex As Exception
            Debug.Print("DetectEDCPort Error: " & ex.Message)
        End Try

        Return ""
    End Function
    Private Sub GetPortList_old(ByVal cmb As ComboBox)
        Dim ports As String() = SerialPort.GetPortNames()
        Array.Sort(ports)

        cmb.Items.Clear()

        Dim p As String
        For Each p In ports
            cmb.Items.Add(p)
        Next
    End Sub
    ''' <summary>
    ''' Lists ports sorted as strings, then selects the detected port if it is listed, otherwise the
    ''' last port. Because the sort is by string, {"COM3","COM10"} becomes "COM10","COM3", so COM3
    ''' is the fallback. A detected port missing from the list leaves nothing selected.
    ''' </summary>
    Private Sub GetPortList(ByVal cmb As ComboBox)
        Dim ports As String() = SerialPort.GetPortNames()
        Array.Sort(ports)

        cmb.Items.Clear()
        Dim p As String
        For Each p In ports
            cmb.Items.Add(p)
        Next

        Dim edcPort As String = DetectEDCPort()
        If Not edcPort = "" Then
            Dim idx As Integer = cmb.Items.IndexOf(edcPort)
            If idx >= 0 Then
                cmb.SelectedIndex = idx
            End If

            Debug.Print("EDC Port detected: " & edcPort)
        Else
            If cmb.Items.Count > 0 Then
                cmb.SelectedIndex = cmb.Items.Count - 1
                Debug.Print("EDC Port not detected, fallback to last port: " & cmb.Text)
            End If
        End If
    End Sub


    ''' <summary>
    ''' ท้าย สาขา 3 หลัก และ เวลา รับประกัน Unique
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateEDCReference() As String
        ' Builds "B", up to the last three characters of the branch, "-", then the time as
        ' yyMMdd-HHmmssff. For example, branch 12345 gives "B345-" plus 15 characters, exactly 20,
        ' and branch 7 gives 18. Uniqueness rests on the hundredths-of-a-second clock, so two
        ' calls within the same hundredth give the same reference.
        Dim BranchID As String = PublicVar.CurBranch.ToString

        If BranchID.Length > 3 Then
            BranchID = BranchID.Substring(BranchID.Length - 3)
        End If

        CreateEDCReference = "B" & BranchID & "-" & Date.Now.ToString("yyMMdd-HHmmssff")

        If CreateEDCReference.Length > 20 Then
            CreateEDCReference = CreateEDCReference.Substring(0, 20)
        End If
    End Function

    ''' <summary>
    ''' แทนที่ ' เพื่อกัน
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SafeText(ByVal value As String) As String
        ' Returns "" for Nothing and removes every apostrophe, e.g. "A'B" becomes "AB".
        If value Is Nothing Then Return ""
        Return value.Replace("'", "")
    End Function

    ''' <summary>
    ''' Ref1 is read at logging time, so the log shows the reference current when the result
    ''' arrived.
    ''' </summary>
    Private Sub DebugEDCResult(ByVal action As WorkAction, ByVal r As HypercomResult)
        Debug.WriteLine("========== KBank EDC RESULT ==========")
        Debug.WriteLine("Action       : " & action.ToString())
        Debug.WriteLine("FinalStatus  : " & r.FinalStatus.ToString())
        Debug.WriteLine("ResponseCode : " & SafeText(r.ResponseCode))
        Debug.WriteLine("ResponseText : " & SafeText(r.ResponseText))
        Debug.WriteLine("Recovery     : " & r.RecoveryStatus.ToString())
        Debug.WriteLine("Recover Msg  : " & SafeText(r.RecoveryMessage))
        Debug.WriteLine("R1 Match     : " & r.RecoveryReferenceMatched.ToString())
        Debug.WriteLine("Amount Match : " & r.RecoveryAmountMatched.ToString())
        Debug.WriteLine("Identity     : " & r.RecoveryIdentityFound.ToString())
        Debug.WriteLine("Approval     : " & SafeText(r.ApprovalCode))
        Debug.WriteLine("Trace        : " & SafeText(r.TraceNo))
        Debug.WriteLine("RRN          : " & SafeText(r.RefNo))
        Debug.WriteLine("Batch        : " & SafeText(r.BatchNo))
        Debug.WriteLine("CardType     : " & SafeText(r.CardType))
        Debug.WriteLine("CardBrand    : " & SafeText(r.CardBrand))
        Debug.WriteLine("R1           : " & Ref1)
        Debug.WriteLine("Error        : " & SafeText(r.ErrorMessage))
        Debug.WriteLine("======================================")
    End Sub

    ''' <summary>
    ''' Writes two uppercase hex digits per byte, e.g. {&amp;H0A, &amp;HFF} gives "0AFF". Nothing
    ''' gives "".
    ''' </summary>
    Private Function BytesToHex(ByVal data As Byte()) As String

        If data Is Nothing Then Return ""

        Dim sb As New System.Text.StringBuilder

        For Each b As Byte In data
            sb.Append(b.ToString("X2"))
        Next

        Return sb.ToString()

    End Function


#Region "For Old Code Test Only"
    ''' <summary>
    ''' ปิดยอด
    ''' </summary>
    ''' <param name="port"></param>
    ''' <param name="baudrate"></param>
    ''' <remarks></remarks>
    Private Sub SETTLEMENTAll(ByVal port As String, ByVal baudrate As Long)
        ' Uses its own client, independent of the form's shared client and worker, so it runs
        ' synchronously on the calling thread. Finally closes the client even if Open or the
        ' settlement throws.
        Dim edc As New KbankHypercomClient(port, CInt(baudrate))

        Try
            edc.Open()

            Dim r = edc.SettlementAllHost()

            MessageBox.Show("REQ: " & r.RequestHex & vbCrLf & _
                            "FIRST: " & r.FirstResponseHex & vbCrLf & _
                            "RESP: " & r.ResponseHex & vbCrLf & _
                            "Code: " & r.ResponseCode & vbCrLf & _
                            "Text: " & r.ResponseText & vbCrLf & _
                            "NII: " & r.NII & vbCrLf & _
                            "Batch: " & r.BatchNo & vbCrLf & _
                            "Error: " & r.ErrorMessage)
        Finally
            edc.Close()
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Makes the terminal payment the only payment line: each Payment array is reset to one
    ''' element, PaymentAmnt and CardRecv get the amount, and PaymentRefNo gets Ref1. Channels 2, 4,
    ''' 6 and 7 get their names, and any other channel gets "EDC". Setting DialogResult at the end
    ''' closes the form with OK when it is shown as a dialog.
    ''' </summary>
    Private Sub FinishSales(ByVal ChannelID As Integer, ByVal FiatAmnt As Double, ByVal PointAmnt As Double, ByVal CashRecv As Double, ByVal r As HypercomResult)

        ReDim PaymentID(0)
        ReDim PaymentAmnt(0)
        ReDim PaymentRefNo(0)
        ReDim PaymentText(0)
        ReDim PaymentisPoint(0)
        ReDim PaymentEDCParam(0)
        PaymentID(0) = ChannelID
        PaymentAmnt(0) = FiatAmnt
        CardRecv = CDec(FiatAmnt)
        PaymentRefNo(0) = Ref1

        If ChannelID = 2 Then
            PaymentText(0) = "Credit Card"
        ElseIf ChannelID = 4 Then
            PaymentText(0) = "QR PromptPay"
        ElseIf ChannelID = 6 Then
            PaymentText(0) = "AliPay"
        ElseIf ChannelID = 7 Then
            PaymentText(0) = "WeChatPay"
        Else
            PaymentText(0) = "EDC"
        End If

        PaymentisPoint(0) = False
        ' A Nothing result is replaced by an empty one, so PaymentEDCParam(0) is never Nothing
        ' after this.
        If r Is Nothing Then
            r = New HypercomResult
        End If
        ' Apostrophes are removed from the stored text fields in place, so the passed result
        ' object itself is changed.
        r.ApprovalCode = SafeText(r.ApprovalCode)
        r.InvoiceNo = SafeText(r.InvoiceNo)
        r.BatchNo = SafeText(r.BatchNo)
        r.RefNo = SafeText(r.RefNo)
        r.CardNo = SafeText(r.CardNo)
        r.CardType = SafeText(r.CardType)
        r.AmountText = SafeText(r.AmountText)
        r.TxnDate = SafeText(r.TxnDate)
        r.TxnTime = SafeText(r.TxnTime)
        r.ResponseCode = SafeText(r.ResponseCode)
        r.ResponseText = SafeText(r.ResponseText)

        PaymentEDCParam(0) = r

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel(ESC) closes the form with DialogResult Cancel, so nothing is saved; OnFormClosing keeps it
    ''' open while the terminal works.
    ''' </summary>
    Private Sub ToolStripCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub FrmPOSPaidEDC_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Escape goes through the cancel button, taking the same close path as clicking it.
        If e.KeyCode = Keys.Escape Then ToolStripCancel.PerformClick()
    End Sub

    Private Sub CmdPortRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPortRefresh.Click
        ' Re-detects and reselects the port. The client itself changes only when the next job
        ' starts, in EnsureEdcClient.
        GetPortList(CmbPort)
    End Sub

End Class
End Namespace
