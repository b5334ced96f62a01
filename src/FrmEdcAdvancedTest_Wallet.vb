' Runs a Windows Forms test bench for a serial payment terminal driven through a
' KbankHypercomClient. The user connects with a COM port and baud rate, then each button queues
' one terminal action. StartWork copies the form inputs into a WorkRequest and hands it to a
' BackgroundWorker, so the serial call blocks a pool thread rather than the UI. The worker's
' result comes back in RunWorkerCompleted, which dumps every result field to the log and sets the
' status line. Terminal status events can be raised while a call is running, so they are logged
' through a thread-marshalling helper.
Imports System.Text
Imports System.ComponentModel

Namespace POS
    Public Class FrmEdcAdvancedTest_Wallet

        ''' <summary>
        ''' WithEvents means assigning a new client in btnConnect_Click moves the Handles binding of
        ''' _edc_TransactionStatusChanged to that instance; the replaced client no longer reaches
        ''' this form.
        ''' </summary>
        Private WithEvents _edc As KbankHypercomClient

        ''' <summary>
        ''' Created at the end of BuildUi; the WithEvents assignment is what attaches _bg_DoWork and
        ''' _bg_RunWorkerCompleted, so StartWork must not run before BuildUi.
        ''' </summary>
        Private WithEvents _bg As BackgroundWorker

        ''' <summary>
        ''' The shown code only compares these members by name (in StartWork and the DoWork Select
        ''' Case), so their numeric values, which are not in declaration order, are not relied on
        ''' here.
        ''' </summary>
        Private Enum WorkAction
            None = 0
            SaleQR = 1
            SaleAliPay = 8
            SaleWeChatPay = 9
            CancelQR = 2
            InquiryQR = 3
            InquiryRef1 = 4
            AutoRecoveryQR = 5
            AutoRecoverySale = 6
            ReprintTest = 7
        End Enum

        ''' <summary>
        ''' Snapshot of the form's inputs, taken on the UI thread before the worker starts, so
        ''' DoWork never reads controls from the worker thread. Later edits to the text boxes do not
        ''' affect a request already running.
        ''' </summary>
        Private Class WorkRequest
            Public Action As WorkAction
            Public Amount As Decimal
            Public BillNo As String
            Public BankId As String
            Public ReprintTxnCode As String
        End Class

        Public Sub New()
            Me.Text = "KBank Hypercom Advanced Test Form"
            Me.Size = New Size(960, 640)
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Font = New Font("Tahoma", 9, FontStyle.Regular)

            BuildUi()
        End Sub

        ''' <summary>
        ''' Lays out controls by hand: x stays at the left margin and y moves down one row at a time
        ''' (38, 42, 42, 42, then 45 pixels), with each control offset from x inside its row. The
        ''' log box goes last and takes the rest of the space.
        ''' </summary>
        Private Sub BuildUi()
            Dim x As Integer = 12
            Dim y As Integer = 12

            Dim lblCom As New Label
            lblCom.Text = "COM Port"
            lblCom.Location = New Point(x, y + 4)
            lblCom.Size = New Size(70, 22)
            Controls.Add(lblCom)

            txtCom = New TextBox
            txtCom.Text = "COM4"
            txtCom.Location = New Point(x + 73, y)
            txtCom.Size = New Size(70, 22)
            Controls.Add(txtCom)

            Dim lblBaud As New Label
            lblBaud.Text = "Baud"
            lblBaud.Location = New Point(x + 153, y + 4)
            lblBaud.Size = New Size(45, 22)
            Controls.Add(lblBaud)

            txtBaud = New TextBox
            txtBaud.Text = "9600"
            txtBaud.Location = New Point(x + 198, y)
            txtBaud.Size = New Size(70, 22)
            Controls.Add(txtBaud)

            btnConnect = New Button
            btnConnect.Text = "Connect"
            btnConnect.Location = New Point(x + 283, y - 1)
            btnConnect.Size = New Size(90, 25)
            AddHandler btnConnect.Click, AddressOf btnConnect_Click
            Controls.Add(btnConnect)

            btnDisconnect = New Button
            btnDisconnect.Text = "Disconnect"
            btnDisconnect.Location = New Point(x + 378, y - 1)
            btnDisconnect.Size = New Size(100, 25)
            AddHandler btnDisconnect.Click, AddressOf btnDisconnect_Click
            Controls.Add(btnDisconnect)

            lblStatus = New Label
            lblStatus.Text = "Status: Not connected"
            lblStatus.Location = New Point(x + 493, y + 4)
            lblStatus.Size = New Size(420, 22)
            Controls.Add(lblStatus)

            y = y + 38

            Dim lblAmount As New Label
            lblAmount.Text = "Amount"
            lblAmount.Location = New Point(x, y + 4)
            lblAmount.Size = New Size(70, 22)
            Controls.Add(lblAmount)

            txtAmount = New TextBox
            txtAmount.Text = "1.00"
            txtAmount.Location = New Point(x + 73, y)
            txtAmount.Size = New Size(100, 22)
            Controls.Add(txtAmount)

            Dim lblBill As New Label
            lblBill.Text = "Bill/R1"
            lblBill.Location = New Point(x + 188, y + 4)
            lblBill.Size = New Size(60, 22)
            Controls.Add(lblBill)

            txtBillNo = New TextBox
            ' The default bill number is "TEST" plus a 10-digit month-day-hour-minute-second
            ' stamp, which gives a 14-character value that differs on each second the form is
            ' opened.
            txtBillNo.Text = "TEST" & DateTime.Now.ToString("MMddHHmmss")
            txtBillNo.Location = New Point(x + 248, y)
            txtBillNo.Size = New Size(160, 22)
            Controls.Add(txtBillNo)

            Dim lblBank As New Label
            lblBank.Text = "Bank ID"
            lblBank.Location = New Point(x + 423, y + 4)
            lblBank.Size = New Size(60, 22)
            Controls.Add(lblBank)

            txtBankId = New TextBox
            txtBankId.Text = "04"
            txtBankId.Location = New Point(x + 488, y)
            txtBankId.Size = New Size(45, 22)
            Controls.Add(txtBankId)

            btnClear = New Button
            btnClear.Text = "Clear Log"
            btnClear.Location = New Point(x + 548, y - 1)
            btnClear.Size = New Size(90, 25)
            AddHandler btnClear.Click, AddressOf btnClear_Click
            Controls.Add(btnClear)

            y = y + 42

            btnQR = New Button
            btnQR.Text = "Create QR A1=05"
            btnQR.Location = New Point(x, y)
            btnQR.Size = New Size(135, 32)
            AddHandler btnQR.Click, AddressOf btnQR_Click
            Controls.Add(btnQR)

            btnAliPay = New Button
            btnAliPay.Text = "AliPay A1=01"
            btnAliPay.Location = New Point(x + 143, y)
            btnAliPay.Size = New Size(130, 32)
            AddHandler btnAliPay.Click, AddressOf btnAliPay_Click
            Controls.Add(btnAliPay)

            btnWeChatPay = New Button
            btnWeChatPay.Text = "WeChat Pay A1=02"
            btnWeChatPay.Location = New Point(x + 283, y)
            btnWeChatPay.Size = New Size(140, 32)
            AddHandler btnWeChatPay.Click, AddressOf btnWeChatPay_Click
            Controls.Add(btnWeChatPay)

            y = y + 42

            btnCancelQR = New Button
            btnCancelQR.Text = "Cancel QR (CQ)"
            btnCancelQR.Location = New Point(x, y)
            btnCancelQR.Size = New Size(130, 32)
            AddHandler btnCancelQR.Click, AddressOf btnCancelQR_Click
            Controls.Add(btnCancelQR)

            btnInquiryQR = New Button
            btnInquiryQR.Text = "Inquiry QR (IQ)"
            btnInquiryQR.Location = New Point(x + 143, y)
            btnInquiryQR.Size = New Size(130, 32)
            AddHandler btnInquiryQR.Click, AddressOf btnInquiryQR_Click
            Controls.Add(btnInquiryQR)

            btnInquiryRef = New Button
            btnInquiryRef.Text = "Inquiry R1 (74)"
            btnInquiryRef.Location = New Point(x + 283, y)
            btnInquiryRef.Size = New Size(130, 32)
            AddHandler btnInquiryRef.Click, AddressOf btnInquiryRef_Click
            Controls.Add(btnInquiryRef)

            y = y + 42

            btnAutoRecoveryQR = New Button
            btnAutoRecoveryQR.Text = "QR Auto Recovery"
            btnAutoRecoveryQR.Location = New Point(x, y)
            btnAutoRecoveryQR.Size = New Size(135, 32)
            AddHandler btnAutoRecoveryQR.Click, AddressOf btnAutoRecoveryQR_Click
            Controls.Add(btnAutoRecoveryQR)

            btnAutoRecoverySale = New Button
            btnAutoRecoverySale.Text = "Sale Auto Recovery"
            btnAutoRecoverySale.Location = New Point(x + 143, y)
            btnAutoRecoverySale.Size = New Size(140, 32)
            AddHandler btnAutoRecoverySale.Click, AddressOf btnAutoRecoverySale_Click
            Controls.Add(btnAutoRecoverySale)

            Dim lblReprint As New Label
            lblReprint.Text = "Reprint Txn Code"
            lblReprint.Location = New Point(x + 303, y + 7)
            lblReprint.Size = New Size(100, 22)
            Controls.Add(lblReprint)

            txtReprintTxnCode = New TextBox
            txtReprintTxnCode.Text = "RP"
            txtReprintTxnCode.Location = New Point(x + 408, y + 5)
            txtReprintTxnCode.Size = New Size(45, 22)
            Controls.Add(txtReprintTxnCode)

            btnReprintTest = New Button
            btnReprintTest.Text = "Print Last Slip / Reprint"
            btnReprintTest.Location = New Point(x + 463, y)
            btnReprintTest.Size = New Size(170, 32)
            AddHandler btnReprintTest.Click, AddressOf btnReprintTest_Click
            Controls.Add(btnReprintTest)

            y = y + 45

            txtLog = New TextBox
            txtLog.Multiline = True
            txtLog.ScrollBars = ScrollBars.Both
            txtLog.WordWrap = False
            txtLog.Location = New Point(x, y)
            txtLog.Size = New Size(920, 420)
            txtLog.Font = New Font("Consolas", 9, FontStyle.Regular)
            Controls.Add(txtLog)

            ' This must come after the buttons exist, because the completion handler re-enables
            ' them through EnableButtons.
            _bg = New BackgroundWorker()
        End Sub

        ''' <summary>
        ''' Replaces any existing client instead of reusing it, then applies the per-operation
        ''' timeouts before Open. A non-numeric baud makes CInt throw; that is caught here, shown in
        ''' a message box and logged.
        ''' </summary>
        Private Sub btnConnect_Click(sender As Object, e As EventArgs)
            Try
                Dim baud As Integer = CInt(txtBaud.Text.Trim())
                If _edc IsNot Nothing Then
                    ' Closes the old client first so the port is released before the new client
                    ' opens the same or another COM port.
                    _edc.Close()
                End If
                _edc = New KbankHypercomClient(txtCom.Text.Trim(), baud)
                ' The timeouts are in milliseconds: 180000 is 3 minutes for sales, 300000 is 5
                ' minutes for QR, 30000 is 30 seconds for inquiries and 120000 is 2 minutes for
                ' settlement.
                _edc.Config.SaleTimeoutMs = 180000
                _edc.Config.QRTimeoutMs = 300000
                _edc.Config.InquiryTimeoutMs = 30000
                _edc.Config.SettlementTimeoutMs = 120000
                _edc.Open()

                SetStatus("Connected: " & txtCom.Text.Trim() & " / " & baud.ToString())
                AppendLog("CONNECTED")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                AppendLog("CONNECT ERROR: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Only closes the client. _edc keeps its reference, so a later Connect closes it again
        ''' before making a new one.
        ''' </summary>
        Private Sub btnDisconnect_Click(sender As Object, e As EventArgs)
            Try
                If _edc IsNot Nothing Then
                    _edc.Close()
                End If

                SetStatus("Disconnected")
                AppendLog("DISCONNECTED")
            Catch ex As Exception
                AppendLog("DISCONNECT ERROR: " & ex.Message)
            End Try
        End Sub

        Private Sub btnClear_Click(sender As Object, e As EventArgs)
            txtLog.Clear()
        End Sub

        Private Sub btnQR_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.SaleQR)
        End Sub

        Private Sub btnAliPay_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.SaleAliPay)
        End Sub

        Private Sub btnWeChatPay_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.SaleWeChatPay)
        End Sub

        Private Sub btnCancelQR_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.CancelQR)
        End Sub

        Private Sub btnInquiryQR_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.InquiryQR)
        End Sub

        Private Sub btnInquiryRef_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.InquiryRef1)
        End Sub

        Private Sub btnAutoRecoveryQR_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.AutoRecoveryQR)
        End Sub

        Private Sub btnAutoRecoverySale_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.AutoRecoverySale)
        End Sub

        Private Sub btnReprintTest_Click(sender As Object, e As EventArgs)
            StartWork(WorkAction.ReprintTest)
        End Sub

        ''' <summary>
        ''' Single entry point for every terminal action. It refuses to start while the worker is
        ''' busy or before any client exists, and it validates the amount only for actions that send
        ''' one. It then disables the buttons, and RunWorkerCompleted re-enables them, so the IsBusy
        ''' check backs up the disabled state.
        ''' </summary>
        Private Sub StartWork(action As WorkAction)
            If _bg IsNot Nothing AndAlso _bg.IsBusy Then
                MessageBox.Show("EDC is busy. Please wait.")
                Return
            End If

            If _edc Is Nothing Then
                MessageBox.Show("Please connect EDC first.")
                Return
            End If

            Dim amount As Decimal = 0D

            ' Only the three sale actions and the two auto-recovery actions carry an amount.
            ' Cancel, inquiry and reprint are sent with amount 0 and skip parsing, so a bad amount
            ' box does not block them.
            If action = WorkAction.SaleQR OrElse action = WorkAction.SaleAliPay OrElse action = WorkAction.SaleWeChatPay OrElse action = WorkAction.AutoRecoveryQR OrElse action = WorkAction.AutoRecoverySale Then
                ' TryParse uses the current culture, so "1.00" parses as 1.00 under a culture that
                ' uses a dot as the decimal separator.
                If Not Decimal.TryParse(txtAmount.Text.Trim(), amount) Then
                    MessageBox.Show("Invalid amount")
                    Return
                End If
            End If

            Dim req As New WorkRequest
            req.Action = action
            req.Amount = amount
            req.BillNo = txtBillNo.Text.Trim()
            req.BankId = txtBankId.Text.Trim()
            ' Upper-cased so that typing "rp" sends "RP" as the transaction code.
            req.ReprintTxnCode = txtReprintTxnCode.Text.Trim().ToUpper()

            EnableButtons(False)
            _bg.RunWorkerAsync(req)
        End Sub

        ''' <summary>
        ''' Runs on a thread-pool thread. An exception thrown by a client call is not caught here;
        ''' BackgroundWorker captures it and delivers it as e.Error to RunWorkerCompleted.
        ''' </summary>
        Private Sub _bg_DoWork(sender As Object, e As DoWorkEventArgs) Handles _bg.DoWork
            Dim req As WorkRequest = DirectCast(e.Argument, WorkRequest)
            Dim result As HypercomResult = Nothing

            ' An action without a Case, such as None, leaves result as Nothing, which the
            ' completion handler reports as "No result".
            Select Case req.Action
                Case WorkAction.SaleQR
                    result = _edc.SaleQRPayment(req.Amount, req.BillNo, "")

                Case WorkAction.SaleAliPay
                    result = _edc.SaleAliPay(req.Amount, req.BillNo, "")

                Case WorkAction.SaleWeChatPay
                    result = _edc.SaleWeChatPay(req.Amount, req.BillNo, "")

                Case WorkAction.CancelQR
                    result = _edc.CancelQRPayment()

                Case WorkAction.InquiryQR
                    result = _edc.InquiryQRPayment()

                Case WorkAction.InquiryRef1
                    result = _edc.InquiryByReference1(req.BillNo, req.BankId)

                Case WorkAction.AutoRecoveryQR
                    result = _edc.QRWithAutoRecovery(req.Amount, req.BillNo, "")

                Case WorkAction.AutoRecoverySale
                    result = _edc.SaleWithAutoRecovery(req.Amount, req.BillNo, "")

                Case WorkAction.ReprintTest
                    ' Sends the typed code as a raw transaction with no fields and a 60000 ms (60
                    ' second) timeout, so any code typed into the Reprint Txn Code box can be
                    ' tried.
                    result = _edc.SendTransaction(req.ReprintTxnCode, New List(Of HypercomField), 60000)
            End Select

            e.Result = result
        End Sub

        ''' <summary>
        ''' Raised on the UI thread because RunWorkerAsync was called from it, so controls can be
        ''' touched directly here.
        ''' </summary>
        Private Sub _bg_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _bg.RunWorkerCompleted
            EnableButtons(True)

            ' Must return before reading e.Result, because BackgroundWorker throws when e.Result
            ' is read after the work failed.
            If e.Error IsNot Nothing Then
                AppendLog("WORK ERROR: " & e.Error.Message)
                SetStatus("Error")
                Return
            End If

            Dim result As HypercomResult = DirectCast(e.Result, HypercomResult)
            AppendResult(result)

            ' The checks run in priority order: response code "00" wins even if other flags are
            ' set, then timeout, then cancelled, then a non-empty error message. Any other code
            ' falls through to show the raw code and text, for example "Response: " followed by
            ' the code and its text.
            If result Is Nothing Then
                SetStatus("No result")
            ElseIf result.ResponseCode = "00" Then
                SetStatus("Approved / Success")
            ElseIf result.IsTimeout Then
                SetStatus("Timeout")
            ElseIf result.IsCancelled Then
                SetStatus("Cancelled")
            ElseIf result.ErrorMessage <> "" Then
                SetStatus("Error: " & result.ErrorMessage)
            Else
                SetStatus("Response: " & result.ResponseCode & " " & result.ResponseText)
            End If
        End Sub

        ''' <summary>
        ''' The client may raise this while a call is in progress inside DoWork, so it can arrive
        ''' off the UI thread; that is why it logs through AppendLogSafe and not AppendLog.
        ''' </summary>
        Private Sub _edc_TransactionStatusChanged(sender As Object, e As HypercomStatusEventArgs) Handles _edc.TransactionStatusChanged
            ' The amount is formatted with two decimals, so 1.5 is logged as "1.50".
            AppendLogSafe("EVENT: " & e.Status.ToString() & " Txn=" & e.TransactionCode & " Amount=" & e.Amount.ToString("0.00") & " Msg=" & e.Message)
        End Sub

        ''' <summary>
        ''' Writes every field as one multi-line block, passed to AppendLog in a single call so that
        ''' only one timestamp heads the block. Concatenation with &amp; turns Nothing fields into
        ''' empty text, not an error.
        ''' </summary>
        Private Sub AppendResult(r As HypercomResult)
            If r Is Nothing Then
                AppendLog("RESULT: NULL")
                Return
            End If

            Dim sb As New StringBuilder
            sb.AppendLine("----- RESULT -----")
            sb.AppendLine("First     : " & r.FirstResponseHex)
            sb.AppendLine("Code      : " & r.ResponseCode)
            sb.AppendLine("Text      : " & r.ResponseText)
            sb.AppendLine("Success   : " & r.IsSuccess.ToString())
            sb.AppendLine("Timeout   : " & r.IsTimeout.ToString())
            sb.AppendLine("Cancelled : " & r.IsCancelled.ToString())
            sb.AppendLine("Error     : " & r.ErrorMessage)
            sb.AppendLine("Approval  : " & r.ApprovalCode)
            sb.AppendLine("Trace/Inv : " & r.TraceNo)
            sb.AppendLine("RRN       : " & r.RefNo)
            sb.AppendLine("Batch     : " & r.BatchNo)
            sb.AppendLine("Amount    : " & r.Amount.ToString("0.00") & " / " & r.AmountText)
            sb.AppendLine("Card      : " & r.CardNo)
            sb.AppendLine("CardType  : " & r.CardType)
            sb.AppendLine("Wallet A1 : " & r.WalletType)
            sb.AppendLine("R1        : " & r.Ref1)
            sb.AppendLine("R2        : " & r.Ref2)
            sb.AppendLine("DateTime  : " & r.TxnDate & " " & r.TxnTime)
            sb.AppendLine("REQ HEX   : " & r.RequestHex)
            sb.AppendLine("RESP HEX  : " & r.ResponseHex)

            AppendLog(sb.ToString())
        End Sub

        ''' <summary>
        ''' Toggles every button, Clear Log included, but leaves the text boxes editable. Edits made
        ''' while the worker runs only affect the next request.
        ''' </summary>
        Private Sub EnableButtons(enabled As Boolean)
            btnConnect.Enabled = enabled
            btnDisconnect.Enabled = enabled
            btnQR.Enabled = enabled
            btnAliPay.Enabled = enabled
            btnWeChatPay.Enabled = enabled
            btnCancelQR.Enabled = enabled
            btnInquiryQR.Enabled = enabled
            btnInquiryRef.Enabled = enabled
            btnAutoRecoveryQR.Enabled = enabled
            btnAutoRecoverySale.Enabled = enabled
            btnReprintTest.Enabled = enabled
            btnClear.Enabled = enabled
        End Sub

        ''' <summary>
        ''' When called off the UI thread, Invoke blocks the caller until the UI thread has applied
        ''' the text.
        ''' </summary>
        Private Sub SetStatus(text As String)
            If lblStatus.InvokeRequired Then
                lblStatus.Invoke(Sub() lblStatus.Text = "Status: " & text)
            Else
                lblStatus.Text = "Status: " & text
            End If
        End Sub

        ''' <summary>
        ''' Thread-safe wrapper for AppendLog. It marshals to the UI thread when needed and
        ''' otherwise calls straight through.
        ''' </summary>
        Private Sub AppendLogSafe(text As String)
            If txtLog.InvokeRequired Then
                txtLog.Invoke(Sub() AppendLog(text))
            Else
                AppendLog(text)
            End If
        End Sub

        ''' <summary>
        ''' Must run on the UI thread. Each line is prefixed with an HH:mm:ss time, and moving the
        ''' caret to the end before ScrollToCaret keeps the newest line in view.
        ''' </summary>
        Private Sub AppendLog(text As String)
            txtLog.AppendText(DateTime.Now.ToString("HH:mm:ss") & "  " & text & vbCrLf)
            txtLog.SelectionStart = txtLog.TextLength
            txtLog.ScrollToCaret()
        End Sub

        ''' <summary>
        ''' Close errors are swallowed so that a failing port cannot stop the form from closing. The
        ''' base call comes last, so the FormClosing event is still raised after the port is
        ''' released.
        ''' </summary>
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            Try
                If _edc IsNot Nothing Then
                    _edc.Close()
                End If
            Catch
            End Try

            MyBase.OnFormClosing(e)
        End Sub
    End Class
End Namespace
