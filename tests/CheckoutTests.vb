Imports System.Windows.Forms
Imports POS

''' <summary>Ending a sale on the sale screen: save, pay, points, print.</summary>
<Collection("Database")>
Public Class CheckoutTests

    ''' <summary>
    ''' Reads through the application's shared Conn, so the rows seen are those the sale code wrote
    ''' on the same connection.
    ''' </summary>
    Friend Shared Function Rows(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New SqlClient.SqlDataAdapter(sql, Conn)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Picks a payment channel and presses "+".</summary>
    Private Shared Sub AddPayment(ByVal f As FrmPOSPaidNew, ByVal paymentID As Integer)
        ' SelectedValue is the PaymentID. Each "+" appends a row to fgPayment, so the row numbers
        ' used with EditCell follow the order of the AddPayment calls.
        f.CmbPaymentType.SelectedValue = paymentID
        f.CmdAddPayment.PerformClick()
    End Sub

    <Fact>
    Public Sub F2SavesACashSale()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' OnTopRound rounds the net down to whole baht. The target row for this month sets
                ' a goal of 1,000,000, which one sale cannot reach.
                db.Exec("UPDATE POSOption SET OnTopRound=1 WHERE BrchID=2")
                db.Exec("INSERT INTO EMBrchTarget (BrchID, TargetYear, TargetMonth, IncenStep1_PC) VALUES (2, " & Date.Today.Year & ", " & Date.Today.Month & ", 1000000)")
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000010", "8850000000041")
                Ui.Enter(pos.TxtMemberSearch, "1000000001")
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"Success"}, ui.Messages.ToArray())
                ' Both numbers carry yyMM and a four-digit counter, and the first bill of the
                ' month is 0001.
                Dim yymm As String = Format(Date.Today, "yyMM")
                Dim hd As DataRow = Rows("SELECT * FROM SOInvHD").Rows(0)
                Assert.Equal("BL-" & yymm & "0001", hd("DocuNo"))
                Assert.Equal("INV-" & yymm & "0001/POSTEST", hd("InvNo"))
                ' 395.00 less the member's 5% is 375.25, rounded down to the baht.
                Assert.Equal({375D, 0.25D, 1D}, {CDec(hd("NetAmnt")), CDec(hd("RoundingAmnt")), CDec(hd("MemberID"))})
                ' Single() checks that the whole net went to one payment row, PaymentID 1.
                Dim pay As DataRow = Rows("SELECT PaymentID, PaidAmnt FROM SOInvPaymentChannel").Rows.Cast(Of DataRow).Single()
                Assert.Equal({1D, 375D}, {CDec(pay(0)), CDec(pay(1))})
                Assert.Equal(2, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvDT WHERE SOInvID=1")))
                ' The stock rows of this sale (DocuType 107, document 1) for InveID 2 sum to -2,
                ' one unit out per scanned item.
                Assert.Equal(-2D, CDec(db.Scalar("SELECT SUM(RemaQty) FROM ICStockDetail WHERE DocuType=107 AND DocuID=1 AND InveID=2")))
                ' After a save only the header row is left. fgBranchSale is read from row 1 for
                ' the same reason.
                Assert.Equal(1, pos.fgSaleRow.Rows.Count)
                Assert.Equal("POSTEST", pos.fgBranchSale(1, 0))
                Assert.Equal(395D, CDec(pos.fgBranchSale(1, 2)))
                ' Behind the month's target so far, so the branch shows red.
                Assert.Equal(System.Drawing.Color.Red, pos.fgBranchSale.Rows(1).Style.ForeColor)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub CustomerDisplayShowsTheNetAmount()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db))
                ' The customer display is a separate form, opened along with the sale screen.
                Dim ext As FrmPOS_Ext = Application.OpenForms.OfType(Of FrmPOS_Ext)().Single()
                Assert.True(ext.Visible)
                Assert.Equal("0.00", ext.LblNetSale.Text)
                Ui.Enter(pos.TxtBarcodeScan, "8850000000010")
                Ui.Enter(pos.TxtBarcodeScan, "8850000000041")
                Assert.Equal("395.00", ext.LblNetSale.Text)
                Ui.Key(pos, Keys.F2)
                Assert.Equal("0.00", ext.LblNetSale.Text)
                ' F10 leaves the sale screen, and the display goes with it.
                Ui.Key(pos, Keys.F10)
                Assert.False(ext.Visible)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub BenefitBranchTakesTheShelfAndALineCutElsewhereShips()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("UPDATE EMBrch SET BrchBenefit=1 WHERE BrchID=2")
                db.Exec("UPDATE ICStockDetail SET ShelfID=1 WHERE InveID=2")
                ' Row 0 is the header, so the search starts at row 1. It double-clicks the row
                ' whose BrchID is 1, making branch 1 the cutting branch for the line.
                ui.OnDialog(Of FrmCutBranch)(Sub(f) Ui.DoubleClick(f.fgCutBrch, Enumerable.Range(1, f.fgCutBrch.Rows.Count - 1).First(Function(r) CInt(f.fgCutBrch(r, "BrchID")) = 1)))
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000010", "8850000000027")
                Ui.ClickCell(pos.fgSaleRow, 2, "CutBrchName")
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"Success"}, ui.Messages.ToArray())
                Assert.Equal(1, CInt(db.Scalar("SELECT ShipStatusID FROM SOInvHD")))
                Assert.Equal("P", db.Scalar("SELECT ShipFlag FROM SOInvDT WHERE ListNo=2"))
                Dim cut As DataRow = Rows("SELECT BrchID, InveID, OmniFlag FROM ICStockDetail WHERE DocuType=107 AND ListNo=2").Rows(0)
                Assert.Equal({1D, 1D, 1D}, {CDec(cut(0)), CDec(cut(1)), CDec(cut(2))})
                Assert.Equal(1, CInt(db.Scalar("SELECT ShelfID FROM ICStockDetail WHERE DocuType=107 AND ListNo=1")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub BillNumbersRunPerBranchAndMonth()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim lastMonth As Date = Date.Today.AddMonths(-1)
                ' Seeded bills: branch 2 this month at 0007, branch 1 this month at 0050, and
                ' branch 2 last month at 0099. Branch 2's next bill this month must be 0008, not
                ' 0051, and a bill dated last month must be 0100.
                db.Exec("INSERT INTO SOInvHD (SOInvID, BrchID, DocuDate, DocuNo) VALUES (10, 2, '" & Format(Date.Today, "yyyy-MM-dd") & "', 'BL-" & Format(Date.Today, "yyMM") & "0007')")
                db.Exec("INSERT INTO SOInvHD (SOInvID, BrchID, DocuDate, DocuNo) VALUES (11, 1, '" & Format(Date.Today, "yyyy-MM-dd") & "', 'BL-" & Format(Date.Today, "yyMM") & "0050')")
                db.Exec("INSERT INTO SOInvHD (SOInvID, BrchID, DocuDate, DocuNo) VALUES (12, 2, '" & Format(lastMonth, "yyyy-MM-dd") & "', 'BL-" & Format(lastMonth, "yyMM") & "0099')")
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000010")
                ' Saving from the toolbar gives SOInvID 13, the next after the seeded 12.
                pos.ToolStripSave.PerformClick()
                Ui.Enter(pos.TxtBarcodeScan, "8850000000010")
                ' The date is moved back before Ctrl+K saves, so bill 14 is numbered in last
                ' month's run.
                pos.DTSaleDate.Value = lastMonth
                Ui.Key(pos, Keys.Control Or Keys.K)
                Assert.Equal("BL-" & Format(Date.Today, "yyMM") & "0008", db.Scalar("SELECT DocuNo FROM SOInvHD WHERE SOInvID=13"))
                Assert.Equal("BL-" & Format(lastMonth, "yyMM") & "0100", db.Scalar("SELECT DocuNo FROM SOInvHD WHERE SOInvID=14"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub StockCheckCountsEveryLineOfAGood()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' With MinusCanSale off, a sale beyond the stock on hand is refused.
                db.Exec("UPDATE POSOption SET MinusCanSale=0 WHERE BrchID=2")
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000010", "8850000000010")
                ' The good appears on two lines. 10 + 1 = 11 is refused and 9 + 1 = 10 passes, so
                ' the check sums every line of the good rather than each line alone.
                Ui.EditCell(pos.fgSaleRow, 1, "Qty", "10")
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"จำนวนสินค้ามีไม่พอขาย" & vbCrLf & "TS-001-BLK-M"}, ui.Messages.ToArray())
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD")))
                Ui.EditCell(pos.fgSaleRow, 1, "Qty", "9")
                Ui.Key(pos, Keys.F2)
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheSlipWithACouponAndTheTaxInvoice()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("UPDATE POSOption SET Print_Slip=1, Print_Slip_Stub=1, CouponCode=1, Print_Inv=1 WHERE BrchID=2")
                db.Exec("INSERT INTO POSCoupon (CouponCode) VALUES ('C-001')")
                ' The report log is shared by all tests, so it is cleared before this sale to
                ' count only its prints.
                Dim log As List(Of String) = CrystalDecisions.CrystalReports.Engine.ReportDocument.Log
                log.Clear()
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000010")
                ' The tax invoice opens in FrmShowReport. Closing it lets the F2 save finish.
                ui.OnDialog(Of FrmShowReport)(Sub(f) f.Close())
                Ui.Key(pos, Keys.F2)
                Assert.Empty(ui.Messages)
                Assert.Equal("C-001", db.Scalar("SELECT CouponCode FROM SOInvHD WHERE SOInvID=1"))
                Assert.Equal(1, CInt(db.Scalar("SELECT SOInvID FROM POSCoupon")))
                ' Two prints go to the Slip printer: the full slip first, then the stub with
                ' CopyDoc=1 and the grades 1005 and 1006 excluded.
                Dim prints As String() = log.Where(Function(l) l.StartsWith("[Crystal] PrintToPrinter")).ToArray()
                Assert.Equal(2, prints.Length)
                Assert.All(prints, Sub(l) Assert.Contains("printer=Slip ", l))
                Assert.EndsWith("POS_Slip.rpt params=SOInvID=1; ExceptGrade=0; CopyDoc=0", prints(0))
                Assert.EndsWith("POS_Slip.rpt params=SOInvID=1; ExceptGrade=[1005,1006]; CopyDoc=1", prints(1))
                Assert.Contains(log, Function(l) l.StartsWith("[Crystal] Load ") AndAlso l.EndsWith("POS_TaxInvHalf.rpt"))
                Assert.Contains("[Crystal] SetParameterValue OriginalText=ต้นฉบับ", log)
                Assert.Equal(1, pos.fgSaleRow.Rows.Count)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub LegacyPayDialogGivesTheChange()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000010")
                Ui.Enter(pos.TxtMemberSearch, "1000000001")
                ' The handler fills these while the dialog is open, so they can be asserted after
                ' it closes.
                Dim due As String = "", change As New List(Of String), result As DialogResult
                ui.OnDialog(Of FrmPOSPaid)(Sub(f)
                        due = f.LblNetAmnt.Text
                        Ui.Enter(f.TxtPayCash, "500")
                        change.Add(f.LblChangeAmnt.Text)
                        Ui.Enter(f.TxtPayCreditCard, "100")
                        change.Add(f.LblChangeAmnt.Text)
                        Ui.Key(f, Keys.F10)
                        result = f.DialogResult
                    End Sub)
                ' The button is hidden on the sale screen; its click is raised as a press would.
                Ui.Raise(pos.CmdPay, "OnClick", EventArgs.Empty)
                ' Change is what is paid less what is due: 500 − 275.50 = 224.50, then with 100
                ' more by card, 600 − 275.50 = 324.50.
                Assert.Equal("275.50", due)
                Assert.Equal({"224.50", "324.50"}, change.ToArray())
                Assert.Equal(DialogResult.OK, result)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub RecordsALostSale()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db))
                ui.OnDialog(Of FrmLostOppo)(Sub(f)
                        f.CmdSave.PerformClick()
                        ' Save with no code gives the first message, and the unknown code "0000"
                        ' gives the second. Only then is a real barcode entered.
                        Ui.Enter(f.TxtBarcodeScan, "0000")
                        Ui.Enter(f.TxtBarcodeScan, "8850000000010")
                        f.CmbReason.SelectedValue = 2
                        f.TxtRemark.Text = "อยากได้สีแดง"
                        f.CmdSave.PerformClick()
                    End Sub)
                pos.ToolStripLostOppo.PerformClick()
                Assert.Equal({"ยังไม่ได้กำหนดรหัสสินค้า", "ไม่พบรหัสสินค้า"}, ui.Messages.ToArray())
                Dim row As DataRow = Rows("SELECT BrchID, GoodID, ReasonID, Remark FROM AMLostOppo").Rows.Cast(Of DataRow).Single()
                ' The barcode 8850000000010 resolves to GoodID 1, saved for branch 2 with reason
                ' 2.
                Assert.Equal({2D, 1D, 2D}, {CDec(row(0)), CDec(row(1)), CDec(row(2))})
                Assert.Equal("อยากได้สีแดง", row("Remark"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SelfCashierPaysOnSeveralChannelsAndGetsChange()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("UPDATE POSOption SET SelfCashier=1 WHERE BrchID=2")
                ' With SelfCashier on, F2 opens FrmPOSPaidNew, and this sale is due 990.
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000034")
                Dim change As String = ""
                ui.OnDialog(Of FrmPOSPaidNew)(Sub(f)
                        AddPayment(f, 2)
                        Ui.EditCell(f.fgPayment, 1, "PaidAmount", "500")
                        Ui.EditCell(f.fgPayment, 1, "RefNo", "1234")
                        AddPayment(f, 4)
                        AddPayment(f, 1)
                        Ui.EditCell(f.fgPayment, 3, "PaidAmount", "600")
                        ' Row 2 is channel 4. Deleting it asks for confirmation, then the cash row
                        ' becomes row 2.
                        f.fgPayment.Row = 2
                        f.MnuDelPayment.PerformClick()
                        change = f.LblChangeAmnt.Text
                        f.CmdFinish.PerformClick()
                    End Sub)
                Ui.Key(pos, Keys.F2)
                ' The confirmation question before the deletion shows up among the messages.
                Assert.Equal({"ต้องการลบรายการชำระเงิน?", "Success"}, ui.Messages.ToArray())
                ' Card 500 plus cash 600 makes 1100 against 990 due, which leaves 110 change.
                Assert.Equal("110.00", change)
                Dim pay As DataTable = Rows("SELECT PaymentID, PaidAmnt, PaymentRefNo FROM SOInvPaymentChannel ORDER BY PaymentID")
                ' The cash line is stored net of change, 600 − 110 = 490, while the header keeps
                ' the cash tendered and the change apart.
                Assert.Equal({1D, 490D, 2D, 500D}, {CDec(pay.Rows(0)(0)), CDec(pay.Rows(0)(1)), CDec(pay.Rows(1)(0)), CDec(pay.Rows(1)(1))})
                Assert.Equal("1234", pay.Rows(1)("PaymentRefNo"))
                Dim hd As DataRow = Rows("SELECT CashAmnt, ChangeAmnt, CreditCardAmnt FROM SOInvHD").Rows(0)
                Assert.Equal({600D, 110D, 500D}, {CDec(hd(0)), CDec(hd(1)), CDec(hd(2))})
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub TwoCashChannelsGiveTheChangeOnce()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("UPDATE POSOption SET SelfCashier=1 WHERE BrchID=2")
                ' A second channel with isCash=1, so two lines can both take change.
                db.Exec("INSERT INTO AMPaymentChannel (PaymentID, PaymentCode, PaymentName, isCash, PointRedeemFlag, Active, PaymentSort) VALUES (3, 'USD', 'USD cash', 1, 0, 1, 7)")
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000034")
                ui.OnDialog(Of FrmPOSPaidNew)(Sub(f)
                        AddPayment(f, 1)
                        Ui.EditCell(f.fgPayment, 1, "PaidAmount", "600")
                        AddPayment(f, 3)
                        Ui.EditCell(f.fgPayment, 2, "PaidAmount", "500")
                        f.CmdFinish.PerformClick()
                    End Sub)
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"Success"}, ui.Messages.ToArray())
                ' Due 990: the 110 change comes off the first cash line only.
                Dim pay As DataTable = Rows("SELECT PaidAmnt FROM SOInvPaymentChannel ORDER BY PaymentID")
                ' 600 + 500 = 1100, and the 110 change comes off PaymentID 1 only: 490, with the
                ' USD line left at 500.
                Assert.Equal({490D, 500D}, {CDec(pay.Rows(0)(0)), CDec(pay.Rows(1)(0))})
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub PaymentDialogRefusesWhatCannotBePaid()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("UPDATE POSOption SET SelfCashier=1 WHERE BrchID=2")
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000010")
                Dim finish As New List(Of Boolean)
                Dim cash As String = ""
                ui.OnDialog(Of FrmPOSPaidNew)(Sub(f)
                        ' Enter in the cash box before any channel is picked.
                        Try
                            ' The Enter may throw, and that is tolerated, but the assert below
                            ' needs the box to read 100.00.
                            Ui.Enter(f.TxtPayCash, "100")
                            cash = f.TxtPayCash.Text
                        Catch ex As Exception
                        End Try
                        AddPayment(f, 1)
                        ' Adding channel 1 a second time gives the first message, and no second
                        ' row is added.
                        AddPayment(f, 1)
                        ' A non-numeric amount is refused with the second message.
                        Ui.EditCell(f.fgPayment, 1, "PaidAmount", "abc")
                        Ui.EditCell(f.fgPayment, 1, "PaidAmount", "50")
                        finish.Add(f.CmdFinish.Enabled)
                        ' Cash of 50 is less than the amount due, so F10 gives the third message
                        ' and the dialog stays open.
                        Ui.Key(f, Keys.F10)
                        AddPayment(f, 2)
                        Ui.EditCell(f.fgPayment, 2, "PaidAmount", "300")
                        finish.Add(f.CmdFinish.Enabled)
                        ' Channel 0 is refused on this sale with the fourth message, which states
                        ' a minimum purchase of 1,000.
                        AddPayment(f, 0)
                        ' Cancelling saves nothing. The sale grid keeps its header and the one
                        ' line.
                        f.ToolStripCancel.PerformClick()
                    End Sub)
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"มีช่องทางการชำระนี้อยู่แล้ว", "ค่าที่ใส่ไม่ใช่ตัวเลข", "ยอดรับเงินสดไม่เพียงพอในการทอนเงิน",
                              "ยอดซื้อขั้นต่ำต้องมากกว่าหรือเท่ากับ 1,000"}, ui.Messages.ToArray())
                Assert.Equal({False, False}, finish.ToArray())
                Assert.Equal("100.00", cash)
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD")))
                Assert.Equal(2, pos.fgSaleRow.Rows.Count)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub MemberPaysPartWithPointsAndF10Finishes()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("UPDATE POSOption SET SelfCashier=1 WHERE BrchID=2")
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db), "8850000000034", "8850000000010")
                ' The member is taken by double-clicking the first row of the search result.
                ui.OnDialog(Of FrmSelectMember)(Sub(f) Ui.DoubleClick(f.fgSearchMember, 1))
                ui.OnDialog(Of FrmMemberRedeemBaht)(Sub(f)
                        Ui.Enter(f.TxtSearch, "0812345678")
                        ' 600 points is refused for lack of points. 100 then passes, and the slip
                        ' later shows 400 left, so the member had 500.
                        f.TxtRedeem.Text = "600"
                        f.CmdOK.PerformClick()
                        f.TxtRedeem.Text = "100"
                        f.CmdOK.PerformClick()
                    End Sub)
                ui.OnDialog(Of FrmPOSPaidNew)(Sub(f)
                        ' The channel 0 row carries the 100 redeemed, and cash goes in the row
                        ' after it, which is row 2.
                        AddPayment(f, 0)
                        AddPayment(f, 1)
                        Ui.EditCell(f.fgPayment, 2, "PaidAmount", "1180")
                        Ui.Key(f, Keys.F10)
                    End Sub)
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"คะแนนไม่พอ", "Success"}, ui.Messages.ToArray())
                Dim pt As DataRow = Rows("SELECT MemberID, RefDocuID, RefDocuNo, Sign, PointNormal FROM AMMemberPointTrans WHERE RefDocuID=1").Rows(0)
                ' Sign −1 with PointNormal 100 records the 100 points spent, tied to bill 1 by
                ' RefDocuID and RefDocuNo.
                Assert.Equal({1D, 1D, -1D, 100D}, {CDec(pt("MemberID")), CDec(pt("RefDocuID")), CDec(pt("Sign")), CDec(pt("PointNormal"))})
                Assert.Equal("BL-" & Format(Date.Today, "yyMM") & "0001", pt("RefDocuNo"))
                Dim hd As DataRow = Rows("SELECT MemberID, CouponAmnt, PaymentText FROM SOInvHD").Rows(0)
                Assert.Equal({1D, 100D}, {CDec(hd(0)), CDec(hd(1))})
                Assert.EndsWith("คะแนนคงเหลือ   400   คะแนน", CStr(hd("PaymentText")))
                Assert.Equal(2, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvPaymentChannel")))
            End Using
        End Sub)
    End Sub
End Class
