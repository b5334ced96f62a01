Imports System.Windows.Forms
Imports POS

''' <summary>Undoing a sale: returns on a credit note and exchanges, through FrmBillVoid.</summary>
<Collection("Database")>
Public Class ReturnTests
    ''' <summary>
    ''' Sells TS-001-BLK-M (290) and BG-003-NAT-F (150 less 30%) on bill 1, pressing the given keys
    ''' before F2, and leaves the sale screen open.
    ''' </summary>
    Private Shared Function SaleScreenAfterABill(ByVal db As Db, ParamArray presses As Keys()) As FrmPOS
        ' Main starts against the seeded database, and the sale screen then scans the two barcodes
        ' in the order given.
        Dim main As Main = Ui.StartMain(db)
        Dim pos As FrmPOS = Ui.OpenSaleScreen(main, "8850000000010", "8850000000041")
        ' Keys reach the sale screen in the given order before F2 closes the bill, so a handler
        ' for any dialog a key opens must be registered before the call.
        For Each k As Keys In presses
            Ui.Key(pos, k)
        Next
        Ui.Key(pos, Keys.F2)
        ' The screen stays open so the caller can press F7 or F9 on it for bill 1.
        Return pos
    End Function

    <Fact>
    Public Sub F7ReturnsALineOnACreditNote()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' With Print_Slip on for branch 2, returns print slips, and those slips are
                ' checked through the report log below.
                db.Exec("UPDATE POSOption SET Print_Slip=1 WHERE BrchID=2")
                ' An active on-top promotion of 100 off (DiscFormula '100') for all branches,
                ' dated to cover today, with no minimum sale.
                db.Exec("INSERT INTO EMOnTop (OnTopID, OnTopCode, OnTopName, DateStart, DateEnd, DiscFormula, MinNetSale, KB1, GradeS, GradeSPC, ACC, FullPrice, LimitUse, Active, ForMember, AllBrch, MemberTypeID) VALUES (2, 'OT100', 'Hundred off', '2024-01-01', '2099-12-31', '100', 0, 0, 0, 0, 0, 0, 0, 1, 0, 1, 0)")
                ' Registered before F5 opens the picker; rows are searched from 1, past header row
                ' 0, for the one named "Hundred off".
                ui.OnDialog(Of FrmSelectOnTop)(Sub(f) Ui.DoubleClick(f.fgOnTop, Enumerable.Range(1, f.fgOnTop.Rows.Count - 1).First(Function(r) CStr(f.fgOnTop(r, "Name")) = "Hundred off")))
                ' F5 applies the 100 off to the whole bill, whose lines total 290 + 105 = 395.
                Dim pos As FrmPOS = SaleScreenAfterABill(db, Keys.F5)
                Dim log As List(Of String) = CrystalDecisions.CrystalReports.Engine.ReportDocument.Log
                ' The report log outlives each test, so only entries after this count are checked.
                Dim mark As Integer = log.Count
                Dim status As String = ""
                ' Each run of the void dialog adds one message, and the messages are matched in
                ' order below.
                ui.OnDialog(Of FrmBillVoid)(Sub(f)
                        ' Running before anything is selected fails.
                        f.CmdRun.PerformClick()
                        ' "BL" names no bill; "1" then loads bill 1 into the grid.
                        Ui.Enter(f.TxtBarcodeScan, "BL")
                        Ui.Enter(f.TxtBarcodeScan, "1")
                        ' Row 2 is the bag line, BG-003-NAT-F, whose net is 105.
                        Ui.ClickCell(f.fgBill, 2, "Select")
                        ' Dated next month, the credit note still takes this month's first number.
                        f.DTRtnDate.Value = Date.Today.AddMonths(1)
                        f.CmdRun.PerformClick()
                        ' Read right after the first return, this shows the line's returned state.
                        status = f.fgBill(2, "Status")
                        ' Returning the same line again fails.
                        Ui.ClickCell(f.fgBill, 2, "Select")
                        f.CmdRun.PerformClick()
                        Ui.ClickCell(f.fgBill, 2, "Select")
                        Ui.ClickCell(f.fgBill, 1, "Select")
                        f.DTRtnDate.Value = Date.Today
                        f.CmdRun.PerformClick()
                        f.Close()
                    End Sub)
                Ui.Key(pos, Keys.F7)
                Assert.Equal({"Success", "ยังไม่ได้เลือกรายการ", "ไม่พบเลขที่บิล", "Success", "รายการนี้คืนสินค้าไปแล้ว", "Success"}, ui.Messages.ToArray())
                Assert.Equal("คืนสินค้า", status)
                ' Credit note numbers use yyMM and a five-digit sequence; the first is 00001.
                Dim cn As String = "CN-" & Format(Date.Today, "yyMM") & "00001"
                Dim hd As DataRow = CheckoutTests.Rows("SELECT DocuNo, DocuType, Sign, RefNo, BillDiscAmnt, NetAmnt FROM SOInvHD WHERE SOInvID=2").Rows(0)
                ' RefNo ties the credit note to bill 1, whose number has a four-digit sequence.
                Assert.Equal({cn, "BL-" & Format(Date.Today, "yyMM") & "0001"}, {hd("DocuNo"), hd("RefNo")})
                ' The line's share of the bill's 100.00 off: 100 * 105 / 395 = 26.58.
                Assert.Equal({109D, -1D, 26.58D, 78.42D}, {CDec(hd("DocuType")), CDec(hd("Sign")), CDec(hd("BillDiscAmnt")), CDec(hd("NetAmnt"))})
                ' Two slips print after the mark; the first is credit note SOInvID 2 on the Slip
                ' printer, with no copy or grade flags.
                Dim prints As String() = log.Skip(mark).Where(Function(l) l.StartsWith("[Crystal] PrintToPrinter")).ToArray()
                Assert.Equal(2, prints.Length)
                Assert.StartsWith("[Crystal] PrintToPrinter printer=Slip ", prints(0))
                Assert.EndsWith("POS_Slip.rpt params=SOInvID=2; CopyDoc=0; ExceptGrade=0", prints(0))
                Assert.Equal(cn, db.Scalar("SELECT CNNo FROM SOInvDT WHERE SOInvID=1 AND ListNo=2"))
                Assert.Equal("CN-" & Format(Date.Today, "yyMM") & "00002", db.Scalar("SELECT CNNo FROM SOInvDT WHERE SOInvID=1 AND ListNo=1"))
                ' The first credit note holds the bag line only, good 4.
                Assert.Equal(4, CInt(db.Scalar("SELECT GoodID FROM SOInvDT WHERE SOInvID=2")))
                ' The return puts one unit of good 4 back as remaining stock in warehouse 2.
                Assert.Equal(1D, CDec(db.Scalar("SELECT RemaQty FROM ICStockDetail WHERE DocuType=109 AND DocuID=2 AND GoodID=4 AND InveID=2")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub F9ExchangesALineForAnotherGood()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' The bill is rounded by 5.00, paid 500.00 in cash with 110.00 change, and given coupon C-001.
                db.Exec("UPDATE POSOption SET SelfCashier=1, OnTopRound=10, CouponCode=1 WHERE BrchID=2")
                db.Exec("INSERT INTO POSCoupon (CouponCode) VALUES ('C-001')")
                ' The payment dialog adds a cash row (type 1) of 500, and F10 confirms it.
                ui.OnDialog(Of FrmPOSPaidNew)(Sub(f)
                        f.CmbPaymentType.SelectedValue = 1
                        f.CmdAddPayment.PerformClick()
                        Ui.EditCell(f.fgPayment, 1, "PaidAmount", "500")
                        Ui.Key(f, Keys.F10)
                    End Sub)
                ' No keys are pressed before F2, so this bill has no on-top discount.
                Dim pos As FrmPOS = SaleScreenAfterABill(db)
                ui.OnDialog(Of FrmBillVoid)(Sub(f)
                        ' The bill number alone, without the "BL" prefix, loads bill 1.
                        Ui.Enter(f.TxtBarcodeScan, "1")
                        Ui.ClickCell(f.fgBill, 1, "Select")
                        ' In exchange mode, the first run comes before any new good is scanned and
                        ' fails with the one-line rule message.
                        f.ChkChange.PerformClick()
                        f.CmdRun.PerformClick()
                        ' The new good is good 2 at 290, given 10% off: 290 * 0.9 = 261.
                        Ui.Enter(f.TxtNewGoodBarcode, "8850000000027")
                        f.TxtNewGoodDisc.Text = "10"
                        f.CmdRun.PerformClick()
                        f.Close()
                    End Sub)
                Ui.Key(pos, Keys.F9)
                Assert.Equal({"Success", "เปลี่ยนสินค้าได้ครั้งละหนึ่งรายการ และต้องเลือกสินค้าที่เปลี่ยน", "Success"}, ui.Messages.ToArray())
                Assert.Equal(290D, CDec(db.Scalar("SELECT NetAmnt FROM SOInvHD WHERE DocuType=109")))
                Dim hd As DataRow = CheckoutTests.Rows("SELECT SOInvID, DocuNo, Sign, NetAmnt, RoundingAmnt, CashAmnt, ChangeAmnt, CouponAmnt, CouponCode FROM SOInvHD WHERE DocuType=115").Rows(0)
                Assert.Equal("CH-" & Format(Date.Today, "yyMM") & "00001", hd("DocuNo"))
                ' The exchange bill, numbered CH-, carries only the new line at a net of 261; its
                ' rounding, cash, change and coupon amounts stay at zero even though the sale had
                ' them.
                Assert.Equal({1D, 261D, 0D, 0D, 0D, 0D}, {CDec(hd("Sign")), CDec(hd("NetAmnt")), CDec(hd("RoundingAmnt")), CDec(hd("CashAmnt")), CDec(hd("ChangeAmnt")), CDec(hd("CouponAmnt"))})
                Assert.Equal(DBNull.Value, hd("CouponCode"))
                Dim line As DataRow = CheckoutTests.Rows("SELECT GoodID, GoodPrice2, GoodAmnt FROM SOInvDT WHERE SOInvID=" & hd("SOInvID")).Rows(0)
                ' Good 2 at 290, discounted to 261.
                Assert.Equal({2D, 290D, 261D}, {CDec(line(0)), CDec(line(1)), CDec(line(2))})
                ' The new good leaves stock, giving RemaQty -1 in warehouse 2.
                Dim ic As DataRow = CheckoutTests.Rows("SELECT RemaQty, VatAmnt FROM ICStockDetail WHERE DocuType=115 AND GoodID=2 AND InveID=2").Rows(0)
                ' 261.00 holds 261 * 7 / 107 = 17.07 VAT.
                Assert.Equal({-1D, 17.07D}, {CDec(ic(0)), CDec(ic(1))})
            End Using
        End Sub)
    End Sub
End Class
