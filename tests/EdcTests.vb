Imports System.Reflection
Imports System.Windows.Forms
Imports POS

''' <summary>
''' "Save Credit" on the sale screen, paid through FrmPOSPaidEDC on the EDC terminal's stand-in.
''' </summary>
<Collection("Database")>
Public Class EdcTests
    ''' <summary>The sale screen of a self-cashier branch with one 290.00 line, less a line discount.</summary>
    Private Shared Function Bill(ByVal db As Db, Optional ByVal discount As String = "", Optional ByVal selfCashier As Integer = 1) As FrmPOS
        ' SelfCashier is what sends Save Credit through the terminal form. The no-self-cashier
        ' test passes 0 and finishes its bill without FrmPOSPaidEDC or an Edc. Print_Slip is
        ' switched on for every bill built here, and only branch 2's options change.
        db.Exec("UPDATE POSOption SET SelfCashier=" & selfCashier & ", Print_Slip=1 WHERE BrchID=2")
        Dim main As Main = Ui.StartMain(db)
        Dim pos As FrmPOS = Ui.OpenSaleScreen(main, "8850000000010")
        ' Row 0 of fgSaleRow is the header, so row 1 is the single sale line. A discount of 0.07,
        ' for example, makes the bill 289.93.
        If discount <> "" Then Ui.EditCell(pos.fgSaleRow, 1, "Discount", discount)
        Return pos
    End Function

    ''' <summary>
    ''' The cashier picks the terminal's port and presses a payment button; the form closes itself on a
    ''' payment, else Esc closes it once a message starting with escAfter has come and gone. A timeout
    ''' above 0 shortens the terminal's waits for the test.
    ''' </summary>
    Private Shared Sub Pay(ByVal ui As Ui, ByVal edc As Edc, ByVal button As String, Optional ByVal escAfter As String = "", Optional ByVal timeoutMs As Integer = 0)
        ' The handler runs when FrmPOSPaidEDC is shown, so it has to be registered before the Save
        ' Credit click that opens the form.
        ui.OnDialog(Of FrmPOSPaidEDC)(
            Sub(f)
                ' Choosing the Edc object's port connects the form to that terminal and not to any
                ' other serial port in the list.
                f.CmbPort.SelectedItem = edc.Port
                If timeoutMs > 0 Then
                    ' The form's client is created before the button would create it, so its
                    ' config can be changed first. It is read back through the non-public _edc
                    ' property.
                    GetType(FrmPOSPaidEDC).GetMethod("EnsureEdcClient", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                    Dim client = CType(GetType(FrmPOSPaidEDC).GetProperty("_edc", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), KbankHypercomClient)
                    ' Both waits are set, so a card button and a QR button each give up after
                    ' timeoutMs. With 1500 the sale wait ends and the form's inquiry decides the
                    ' result.
                    client.Config.SaleTimeoutMs = timeoutMs
                    client.Config.QRTimeoutMs = timeoutMs
                End If
                If escAfter <> "" Then
                    ' A WinForms Timer ticks on the UI thread, which lets it send a key to the
                    ' form while the form's own messages are being handled.
                    Dim esc As New Timer With {.Interval = 50}
                    AddHandler esc.Tick, Sub()
                                             ' Esc is held back until the expected message has
                                             ' been recorded and no message box is visible. An Esc
                                             ' sent while the box is open would close the box, not
                                             ' the form.
                                             If Not ui.Messages.Any(Function(m) m.StartsWith(escAfter)) OrElse
                                                Application.OpenForms.Cast(Of Form)().Any(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm") Then Return
                                             ' The timer stops before the key is sent, so Esc is
                                             ' sent at most once.
                                             esc.Stop()
                                             Ui.Key(f, Keys.Escape)
                                         End Sub
                    esc.Start()
                End If
                ' The button is read by name through reflection as a non-public instance property,
                ' so the name must match the form's control exactly.
                CType(GetType(FrmPOSPaidEDC).GetProperty(button, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button).PerformClick()
            End Sub)
    End Sub

    ''' <summary>The given columns of the saved payment line as text, Nothing when none was saved.</summary>
    Private Shared Function Payment(ByVal ParamArray cols As String()) As String()
        ' Every test builds its own Db, so the first payment row is the one the bill under test
        ' saved.
        Dim dt As DataTable = PublicVar.GetDataTable("SELECT * FROM SOInvPaymentChannel", PublicVar.Conn)
        If dt.Rows.Count = 0 Then Return Nothing
        ' PaidAmnt is formatted with "0", so 290.00 compares as "290". The other columns use
        ' ToString, so a NULL column such as ApprovalCode compares as "".
        Return cols.Select(Function(c) If(c = "PaidAmnt", CDec(dt.Rows(0)(c)).ToString("0"), dt.Rows(0)(c).ToString())).ToArray()
    End Function

    ''' <summary>
    ''' Each row is a payment button with the PaymentID, PaymentText prefix, card type and masked
    ''' card number the saved line must carry. Only the card button has a card number; the three QR
    ''' buttons save "".
    ''' </summary>
    <Theory>
    <InlineData("CmdSaleCR", 2, "Credit Card", "VISA", "411111XXXXXX1111")>
    <InlineData("CmdThaiQR", 4, "QR PromptPay", "THAI QR", "")>
    <InlineData("CmdAliPay", 6, "AliPay", "ALIPAY", "")>
    <InlineData("CmdWeChatPay", 7, "WeChatPay", "WECHAT PAY", "")>
    Public Sub SaveCreditPaysOnTheTerminalAndSavesItsAnswer(ByVal button As String, ByVal channel As Integer, ByVal text As String, ByVal cardType As String, ByVal cardNo As String)
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui, edc As New Edc
                Dim pos As FrmPOS = Bill(db)
                Pay(ui, edc, button)
                pos.ToolStripSaveCredit.PerformClick()
                Assert.Equal({"Success"}, ui.Messages)
                ' Amount is the paid sum in cents, padded to 12 digits: 290.00 gives
                ' "000000029000". ResponseCode "00" goes with "APPROVED".
                Assert.Equal({channel.ToString(), "290", "AP0001", "000001", "000001", "000000029000", "00", "APPROVED", cardType, cardNo, "Success"},
                             Payment("PaymentID", "PaidAmnt", "ApprovalCode", "InvoiceNo", "BatchNo", "Amount", "ResponseCode", "ResponseText", "CardType", "CardNo", "Status"))
                Dim p As String() = Payment("TxnDate", "TxnTime", "RefNo", "PaymentRefNo")
                ' Both the date and the time the terminal answered with are six characters long.
                Assert.Equal({6, 6}, {p(0).Length, p(1).Length})
                ' RefNo is TxnDate followed by the six-digit invoice number "000001".
                Assert.Equal(p(0) & "000001", p(2))
                Assert.StartsWith("B2-", p(3))
                Assert.Equal(290D, CDec(db.Scalar("SELECT CreditCardAmnt FROM SOInvHD")))
                Assert.StartsWith(text, db.Scalar("SELECT PaymentText FROM SOInvHD").ToString())
                ' Only the header row is left, which shows the sale screen was cleared once the
                ' bill was saved.
                Assert.Equal(1, pos.fgSaleRow.Rows.Count)
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' The rows differ only in their discount, so the amount sent (289.91 or 289.92) is what leads
    ''' to a decline in one row and a cancel on the terminal in the other.
    ''' </summary>
    <Theory>
    <InlineData("0.09", "รายการถูกปฏิเสธ" & vbCrLf & "Code : 51" & vbCrLf & "Text : DECLINED")>
    <InlineData("0.08", "ลูกค้ายกเลิกรายการที่เครื่อง EDC" & vbCrLf & "Code : UC" & vbCrLf & "Text : USER CANCEL")>
    Public Sub DeclinedOrCancelledOnTheTerminalSavesNothing(ByVal discount As String, ByVal message As String)
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui, edc As New Edc
                Dim pos As FrmPOS = Bill(db, discount)
                ' The form stays open after a refusal. The expected message doubles as escAfter,
                ' so Esc closes the form only after that message has been shown and dismissed.
                Pay(ui, edc, "CmdSaleCR", message)
                pos.ToolStripSaveCredit.PerformClick()
                Assert.Equal({message}, ui.Messages)
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD")))
                ' The header and the sale line are both still there: the bill stays on screen,
                ' ready to be paid again.
                Assert.Equal(2, pos.fgSaleRow.Rows.Count)
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' The Edc object gives no answer to the sale in time. Rows 0.07 and 0.05 expect an inquiry
    ''' that finds an approval, with or without a reference warning, and 0.06 expects an unknown
    ''' state that saves nothing.
    ''' </summary>
    <Theory>
    <InlineData("0.07", "", True)>
    <InlineData("0.05", "พบรายการอนุมัติจากเครื่อง EDC แต่รหัสอ้างอิง R1 ไม่ตรงกันทั้งหมด", True)>
    <InlineData("0.06", "สถานะรายการไม่แน่นอน (UNKNOWN)", False)>
    Public Sub TimeoutIsResolvedByTheInquiry(ByVal discount As String, ByVal message As String, ByVal saved As Boolean)
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui, edc As New Edc
                Dim pos As FrmPOS = Bill(db, discount)
                ' escAfter is given only when nothing is saved. When the inquiry finds an
                ' approval, the form closes itself as for any payment, even after the 0.05
                ' warning.
                Pay(ui, edc, "CmdSaleCR", If(saved, "", message), 1500)
                pos.ToolStripSaveCredit.PerformClick()
                If message <> "" Then Assert.StartsWith(message, ui.Messages(0))
                Assert.Equal(saved, ui.Messages.Contains("Success"))
                Dim p As String() = Payment("Amount")
                Assert.Equal(saved, p IsNot Nothing)
                ' The saved amount is 290.00 less the discount in cents. For 0.07 that is 100 - 7
                ' = 93, giving "000000028993". Val reads "0.07" without regard to culture.
                If saved Then Assert.Equal("0000000289" & (100 - CInt(Val(discount) * 100)).ToString(), p(0))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub PortListPicksTheTerminalAndRefreshFindsANewOne()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui, edc As New Edc
                Dim pos As FrmPOS = Bill(db)
                Dim ports As New List(Of String), picked As String = "", refreshed As Boolean
                ui.OnDialog(Of FrmPOSPaidEDC)(
                    Sub(f)
                        ' The port list is captured before the refresh, so the default choice can
                        ' be checked against the ports found at opening.
                        ports.AddRange(f.CmbPort.Items.Cast(Of String)())
                        picked = f.CmbPort.Text
                        ' A second Edc adds a port while the form is already open. Refresh must
                        ' list it before that object is disposed.
                        Using other As New Edc
                            f.CmdPortRefresh.PerformClick()
                            refreshed = f.CmbPort.Items.Contains(other.Port)
                        End Using
                        ' Cancelling closes the form without paying, so Save Credit ends with no
                        ' bill header saved.
                        f.ToolStripCancel.PerformClick()
                    End Sub)
                pos.ToolStripSaveCredit.PerformClick()
                Assert.Contains(edc.Port, ports)
                ' Without WMI the form falls back on the last port in name order.
                Assert.Equal(ports.Max(Function(p) p), picked)
                Assert.True(refreshed)
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveCreditWithoutSelfCashierSavesTheBillAsOnePayment()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' 290.00 less 10.07 is 279.93, rounded down to the baht: the one line pays 279.00.
                db.Exec("UPDATE POSOption SET OnTopRound=1, Print_Shipping=1 WHERE BrchID=2")
                ' The report engine's log is a shared list, so it is cleared to leave only the
                ' loads this bill causes.
                Dim log As List(Of String) = CrystalDecisions.CrystalReports.Engine.ReportDocument.Log
                log.Clear()
                Dim pos As FrmPOS = Bill(db, "10.07", 0)
                ' The report preview that printing opens is closed as soon as it shows, so the
                ' save can finish.
                ui.OnDialog(Of FrmShowReport)(Sub(f) f.Close())
                pos.ToolStripSaveCredit.PerformClick()
                ' With Print_Shipping on, saving loads the pickup form report.
                Assert.Contains(log, Function(l) l.StartsWith("[Crystal] Load ") AndAlso l.EndsWith("PickupForm.rpt"))
                Assert.Equal({"Success"}, ui.Messages)
                ' PaymentID 1 and an empty ApprovalCode show that the whole bill went in as one
                ' payment line without the terminal.
                Assert.Equal({"1", "279", "", "Success"}, Payment("PaymentID", "PaidAmnt", "ApprovalCode", "Status"))
                Assert.Equal(279D, CDec(db.Scalar("SELECT NetAmnt FROM SOInvHD")))
            End Using
        End Sub)
    End Sub
End Class
