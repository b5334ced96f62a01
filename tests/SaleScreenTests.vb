Imports System.Windows.Forms
Imports POS

''' <summary>
''' Every test in the "Database" collection shares one database and process-wide values such as
''' CurBranchOmni and PublicVar.TimerTick. xUnit runs the tests of one collection one at a time, so
''' a change to these values never meets a test that is running at the same moment.
''' </summary>
<Collection("Database")>
Public Class SaleScreenTests
    ''' <summary>
    ''' Starts the main window on the given database and opens the sale screen with the barcodes
    ''' scanned in order. When no barcode is passed the bill starts empty, which the delete and
    ''' search tests need.
    ''' </summary>
    Private Shared Function Sale(ByVal db As Db, ParamArray barcodes As String()) As FrmPOS
        Return Ui.OpenSaleScreen(Ui.StartMain(db), barcodes)
    End Function

    Private Shared Sub CalUpdate(ByVal pos As FrmPOS)
        ' Calls the form's non-public CalUpdate through reflection. If the method is renamed,
        ' GetMethod returns Nothing and the call fails at run time with a NullReferenceException,
        ' not at compile time.
        GetType(FrmPOS).GetMethod("CalUpdate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pos, Nothing)
    End Sub

    ''' <summary>
    ''' The news row is active, open-ended and tied to branch group 1, so the feed lists it. The row
    ''' count is checked again after Refresh to show that reloading replaces the feed's rows and
    ''' does not add to them.
    ''' </summary>
    <Fact>
    Public Sub ScreenShowsRankingAndNewsAndOpensANewsItem()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' The news header refers to this type ID, so the type row has to exist first.
                db.Exec("INSERT INTO AMNewsType (NewsTypeID, TypeCode) VALUES (1, 'INFO')")
                db.Exec("INSERT INTO AMNewsHD (NewsID, NewsTypeID, NewsDate, Subject, StartDate, ToDate, Priority, Active) VALUES (7, 1, '2024-01-01', 'New stock', '2024-01-01', '2099-12-31', 1, 1)")
                db.Exec("INSERT INTO AMNewsBrchGroup (NewsID, BrchGroupID) VALUES (7, 1)")
                ' Starts at 0, so the check against 7 fails if the detail form never opens.
                Dim opened As Long = 0
                ' The handler records which news item the detail form was opened for, then closes
                ' the form so that the modal call returns.
                ui.OnDialog(Of FrmNewsDetail)(Sub(f)
                                                  opened = f.NewsID
                                                  f.Close()
                                              End Sub)
                Dim pos As FrmPOS = Ui.OpenSaleScreen(Ui.StartMain(db))
                ' Row 0 is the header, so a count above one means the branch sales grid holds
                ' data.
                Assert.True(pos.fgBranchSale.Rows.Count > 1)
                ' Two rows are the header plus the single inserted news item.
                Assert.Equal(2, pos.fgNewsFeed.Rows.Count)
                pos.RefreshMenuItem1.PerformClick()
                Assert.Equal(2, pos.fgNewsFeed.Rows.Count)
                ' Row 1 is the first data row, the news item with ID 7.
                Ui.DoubleClick(pos.fgNewsFeed, 1)
                Assert.Equal(7L, opened)
                ' The promotion tab, which nothing fills, is hidden.
                Assert.False(pos.TabGoodsDetail.TabPages.Contains(pos.C1DockingTabPage6))
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' The seed data gives the second good its own 30% discount. 395 less the first line's 290
    ''' leaves 105 for that line after its discount.
    ''' </summary>
    <Fact>
    Public Sub ScanAddsTheItemAndUnknownBarcodeSaysSo()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Sale(db, "8850000000010", "8850000000041")
                ' The header row plus one line per scan.
                Assert.Equal(3, pos.fgSaleRow.Rows.Count)
                Assert.Equal("TS-001-BLK-M", pos.fgSaleRow(1, "Code"))
                Assert.Equal("30%", pos.fgSaleRow(2, "Discount"))
                Assert.Equal("395.00", pos.LblNetSale.Text)
                ' Prices include VAT at 7%: 290 is 271.03 before VAT and 18.97 VAT.
                Assert.Equal(271.03D, CDec(pos.fgSaleRow(1, "AmntExVAT")))
                Assert.Equal(18.97D, CDec(pos.fgSaleRow(1, "VatAmnt")))

                ' For an unknown code no line is added, and the message quotes the code that was
                ' entered.
                Ui.Enter(pos.TxtBarcodeScan, "0000")
                Assert.Equal(3, pos.fgSaleRow.Rows.Count)
                Assert.Contains("ไม่พบสินค้า 0000", ui.Messages)
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' The set price applies from a past date with no near end, covers every branch and quantities
    ''' 0 to 999, and replaces the good's price with 250 less 10%. That gives a net of 225.
    ''' </summary>
    <Fact>
    Public Sub ScanTakesTheSetPriceAndItsDiscount()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("INSERT INTO EMSetPriceHD (SetPriceID, DocuNo, Remark1, BeginDate, EndDate, DocuFlag, DocuType, AllBrch) VALUES (5, 'SP01', 'Sale', '2024-01-01', '2099-12-31', 'Y', 752, 1)")
                db.Exec("INSERT INTO EMSetPriceDT (SetPriceID, ListID, GoodDiscFormula, GoodPrice, GoodUnitID, StartGoodQty, EndGoodQty) VALUES (5, 1, '10%', 250, 1, 0, 999)")
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' The line records that its price came from a campaign and which set price it
                ' used.
                Assert.Equal("Camp", pos.fgSaleRow(1, "FromPrice"))
                Assert.Equal(5, CInt(pos.fgSaleRow(1, "SetPriceID")))
                Assert.Equal("225.00", pos.LblNetSale.Text)
                ' A campaign's discount is locked against the cashier's own.
                Ui.ClickCell(pos.fgSaleRow, 1, "Discount")
                Assert.Equal("10%", pos.fgSaleRow(1, "Discount"))

                ' Where two set prices apply, the cashier picks one.
                db.Exec("INSERT INTO EMSetPriceHD (SetPriceID, DocuNo, Remark1, BeginDate, EndDate, DocuFlag, DocuType, AllBrch) VALUES (6, 'SP02', 'Flash', '2024-01-01', '2099-12-31', 'Y', 752, 1)")
                ' The formula '20' has no percent sign, so it is an amount. 200 less 20 is 180,
                ' and the bill becomes 225 + 180 = 405.
                db.Exec("INSERT INTO EMSetPriceDT (SetPriceID, ListID, GoodDiscFormula, GoodPrice, GoodUnitID, StartGoodQty, EndGoodQty) VALUES (6, 1, '20', 200, 1, 0, 999)")
                ' The picker's row is found by its DocNo, not by its position, so the order in
                ' which the two set prices are listed does not matter. The range starts at 1 to
                ' skip the header.
                ui.OnDialog(Of FrmSelectSetPrice)(Sub(f) Ui.DoubleClick(f.fgSetPrice, Enumerable.Range(1, f.fgSetPrice.Rows.Count - 1).First(Function(r) CStr(f.fgSetPrice(r, "DocNo")) = "SP02")))
                Ui.Enter(pos.TxtBarcodeScan, "8850000000010")
                ' The repeat scan makes a second line, and that line uses the price chosen in the
                ' picker.
                Assert.Equal(6, CInt(pos.fgSaleRow(2, "SetPriceID")))
                Assert.Equal("405.00", pos.LblNetSale.Text)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SearchAddsEveryTickedGood()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' The handler presses OK once with nothing ticked, which gives the single message
                ' checked below. It then ticks the first two goods found and presses OK again, so
                ' one visit to the dialog covers both paths.
                ui.OnDialog(Of FrmSelectGood)(Sub(f)
                                                  f.TxtDesign.Text = "TS-001"
                                                  f.CmdSearch.PerformClick()
                                                  f.CmdOK.PerformClick()
                                                  f.fgDesign(1, "Chk") = True
                                                  f.fgDesign(2, "Chk") = True
                                                  f.CmdOK.PerformClick()
                                              End Sub)
                ' Opens an empty bill; the goods come only from the search dialog.
                Dim pos As FrmPOS = Sale(db)
                pos.CmdSearchRefNo.PerformClick()
                Assert.Equal({"ยังไม่ได้เลือกสินค้า"}, ui.Messages)
                Assert.Equal(3, pos.fgSaleRow.Rows.Count)
                ' Both TS-001 goods sell at 290, so two lines come to 580.
                Assert.Equal("580.00", pos.LblNetSale.Text)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub QuantityAndDiscountEditsKeepTheTotals()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' Quantity 2 of the 290 good makes 580.
                Ui.EditCell(pos.fgSaleRow, 1, "Qty", "2")
                Assert.Equal("580.00", pos.LblNetSale.Text)
                ' A zero quantity is refused without a message. The line keeps 2, and the message
                ' list checked later holds only the two messages from the non-numeric discount.
                Ui.EditCell(pos.fgSaleRow, 1, "Qty", "0")
                Assert.Equal(2, CInt(pos.fgSaleRow(1, "Qty")))
                ' A percent discount applies to the whole line: 580 less 10% is 522.
                Ui.EditCell(pos.fgSaleRow, 1, "Discount", "10%")
                Assert.Equal("522.00", pos.LblNetSale.Text)
                ' An amount discount follows the quantity per unit: 58 on 2 is 87 on 3.
                Ui.EditCell(pos.fgSaleRow, 1, "Discount", "58")
                Ui.EditCell(pos.fgSaleRow, 1, "Qty", "3")
                ' 3 × 290 = 870, less the scaled 87, makes 783.
                Assert.Equal("783.00", pos.LblNetSale.Text)
                ' Text that is not a number is refused with two messages and leaves the total
                ' unchanged.
                Ui.EditCell(pos.fgSaleRow, 1, "Discount", "abc")
                Assert.Equal({"ค่าที่ใส่ไม่ใช่ตัวเลข หรือต้องมากกว่า 0", "Not valid value!"}, ui.Messages)
                Assert.Equal("783.00", pos.LblNetSale.Text)

                ' Clicking the discount cell opens FrmAddDisc. The handler presses its 50% button,
                ' so 870 less half is 435.
                ui.OnDialog(Of FrmAddDisc)(Sub(f) f.Cmd50.PerformClick())
                Ui.ClickCell(pos.fgSaleRow, 1, "Discount")
                Assert.Equal("50%", pos.fgSaleRow(1, "Discount"))
                Assert.Equal("435.00", pos.LblNetSale.Text)
                ' Marks the line's discount as locked by writing its DiscLock column directly, and
                ' then clicks the cell again.
                pos.fgSaleRow(1, "DiscLock") = 1
                Ui.ClickCell(pos.fgSaleRow, 1, "Discount")
                Assert.Equal("50%", pos.fgSaleRow(1, "Discount"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub LineShipsFromAnotherBranchOnlyOnOmniBranches()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' A second location of HQ's inventory holds 4 of the good's 54 there.
                db.Exec("INSERT INTO EMLoca (LocaID, InveID, LocaCode, Inactive) VALUES (3, 1, 'HQ2', 'A')")
                ' Adds a stock row of 4 at location 3 of inventory 1 in branch 1. The dialog then
                ' lists it next to the 50 that the seed data places at location 1.
                db.Exec("INSERT INTO ICStockDetail (GoodID, BrchID, InveID, LocaID, RemaQty, ShelfID) VALUES (1, 1, 1, 3, 4, 1)")
                Dim hq As New List(Of String)
                ui.OnDialog(Of FrmCutBranch)(Sub(f)
                                                 ' Keeps only the rows of branch 1. The range starts
                                                 ' at 1 so the header row is skipped.
                                                 Dim rows = Enumerable.Range(1, f.fgCutBrch.Rows.Count - 1).Where(Function(r) CInt(f.fgCutBrch(r, "BrchID")) = 1)
                                                 ' Each row becomes "LocaID:Qty". The list is sorted
                                                 ' so that the check does not depend on the grid's
                                                 ' order.
                                                 hq.AddRange(rows.Select(Function(r) CStr(f.fgCutBrch(r, "LocaID")) & ":" & CDec(f.fgCutBrch(r, "Qty"))).OrderBy(Function(s) s))
                                                 ' Double-clicks the first branch-1 row in grid
                                                 ' order, not in sorted order, to choose where the
                                                 ' line ships from.
                                                 Ui.DoubleClick(f.fgCutBrch, rows.First())
                                             End Sub)
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' Clicking the ship-from cell opens FrmCutBranch, where the handler makes the
                ' choice.
                Ui.ClickCell(pos.fgSaleRow, 1, "CutBrchName")
                Assert.Equal({"1:50", "3:4"}, hq)
                ' Choosing a branch-1 row sets both the line's ship-from branch and its inventory
                ' to 1.
                Assert.Equal(1, CInt(pos.fgSaleRow(1, "CutBrchID")))
                Assert.Equal(1L, CLng(pos.fgSaleRow(1, "CutInveID")))
                ' A process-wide flag. With it off, the same click is refused with a message.
                CurBranchOmni = False
                Ui.ClickCell(pos.fgSaleRow, 1, "CutBrchName")
                Assert.Contains("สาขานี้ไม่สามารถใช้ O2O ได้", ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub DeleteALineAndCancelTheBill()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Sale(db)
                ' F4 on an empty bill is refused with the first message.
                Ui.Key(pos, Keys.F4)
                Ui.Enter(pos.TxtBarcodeScan, "8850000000010")
                Ui.Enter(pos.TxtBarcodeScan, "8850000000027")
                Ui.Enter(pos.TxtBarcodeScan, "8850000000034")
                ' Each F4 on a non-empty bill shows its prompt first, so a prompt text comes
                ' before each outcome in the message list. Item 5 matches none of the three lines
                ' and gets the no-item message. Item 1 removes the first scan.
                ui.InputText = "5"
                Ui.Key(pos, Keys.F4)
                ui.InputText = "1"
                Ui.Key(pos, Keys.F4)
                Assert.Equal({"No item to delete", "Enter item no.", "No item to delete", "Enter item no."}, ui.Messages)
                ' With the first scan gone, the second scan is now on row 1.
                Assert.Equal("TS-001-WHT-L", pos.fgSaleRow(1, "Code"))
                pos.fgSaleRow.Row = 1
                ' The menu deletes the selected row. Only the 990 line, the third scan, is left.
                pos.DeleteRowToolStripMenuItem.PerformClick()
                Assert.Equal("990.00", pos.LblNetSale.Text)
                ' The remaining line reads item 1, so item numbers follow the lines that are left.
                Assert.Equal(1, CInt(pos.fgSaleRow(1, "Item")))

                ' F6 asks before it clears the bill. No keeps the line; Yes empties the bill down
                ' to the header row and sets the net to zero.
                ui.Answer = DialogResult.No
                Ui.Key(pos, Keys.F6)
                Assert.Equal(2, pos.fgSaleRow.Rows.Count)
                ui.Answer = DialogResult.Yes
                Ui.Key(pos, Keys.F6)
                Assert.Equal(1, pos.fgSaleRow.Rows.Count)
                Assert.Equal("0.00", pos.LblNetSale.Text)
            End Using
        End Sub)
    End Sub
    <Fact>
    Public Sub MemberByCardTokenOrPickerGetsTheBenefitAndClearRemovesIt()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Two tokens for member 1: one that expires far in the future and one that has
                ' already expired.
                db.Exec("INSERT INTO AMMemberToken (TokenID, TokenNo, MemberID, Expire) VALUES (1, 'QR-OK', 1, '2099-01-01')")
                db.Exec("INSERT INTO AMMemberToken (TokenID, TokenNo, MemberID, Expire) VALUES (2, 'QR-OLD', 1, '2020-01-01')")
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' A lookup by member code. The member's benefit takes 14.50, which is 5% of 290,
                ' off the bill, leaving 275.50.
                Ui.Enter(pos.TxtMemberSearch, "1000000001")
                Assert.Equal("มานี มีนา", pos.LblBuyer.Text)
                Assert.Equal("14.50", pos.LblBillDiscAmnt.Text)
                Assert.Equal("275.50", pos.LblNetSale.Text)
                ' Clearing returns the buyer to the cash-sale label and restores 290.
                pos.CmdClearMemberID.PerformClick()
                Assert.Equal("เงินสด", pos.LblBuyer.Text)
                Assert.Equal("290.00", pos.LblNetSale.Text)

                ' An unknown token and an expired token each give their own message and leave the
                ' buyer unchanged.
                Ui.Enter(pos.TxtMemberSearch, "QR-NONE")
                Ui.Enter(pos.TxtMemberSearch, "QR-OLD")
                Assert.Equal({"QR Code ไม่ถูกต้อง", "QR Code หมดอายุ"}, ui.Messages)
                Assert.Equal("เงินสด", pos.LblBuyer.Text)
                ' A valid token sets the same member as the code did, with the same 275.50.
                Ui.Enter(pos.TxtMemberSearch, "QR-OK")
                Assert.Equal("275.50", pos.LblNetSale.Text)

                pos.CmdClearMemberID.PerformClick()
                ' The picker handler searches by mobile number and takes the first match.
                ui.OnDialog(Of FrmSelectMember)(Sub(f)
                                                    Ui.Enter(f.TxtSearch, "0899999999")
                                                    Ui.DoubleClick(f.fgSearchMember, 1)
                                                End Sub)
                ' The member's mobile is set only now. The handler runs when F3 opens the picker,
                ' so its search still sees the updated row.
                db.Exec("UPDATE EMMember SET Mobile='0899999999' WHERE MemberID=1")
                Ui.Key(pos, Keys.F3)
                Assert.Equal("มานี มีนา", pos.LblBuyer.Text)
                Assert.Equal("275.50", pos.LblNetSale.Text)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub OnTopDiscountNeedsItsMinimumAndItsCodeServesOneBill()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' The on-top discount is 10%, needs a net sale of at least 500, has a LimitUse of
                ' 1, and applies to all branches.
                db.Exec("INSERT INTO EMOnTop (OnTopID, OnTopCode, OnTopName, DateStart, DateEnd, DiscFormula, MinNetSale, KB1, GradeS, GradeSPC, ACC, FullPrice, LimitUse, Active, ForMember, AllBrch, MemberTypeID) VALUES (2, 'OT10', 'Ten off', '2024-01-01', '2099-12-31', '10%', 500, 0, 0, 0, 0, 0, 1, 1, 0, 1, 0)")
                ' An earlier bill in branch 2 has already used the code USED1.
                db.Exec("INSERT INTO SOInvHD (SOInvID, BrchID, DocuType, OnTopID, OnTopCode) VALUES (900, 2, 107, 2, 'USED1')")
                ui.OnDialog(Of FrmSelectOnTop)(Sub(f) Ui.DoubleClick(f.fgOnTop, Enumerable.Range(1, f.fgOnTop.Rows.Count - 1).First(Function(r) CStr(f.fgOnTop(r, "Name")) = "Ten off")))
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' F5 opens FrmSelectOnTop. The formula shows 10%, but 290 is below the 500
                ' minimum, so nothing is taken off yet.
                Ui.Key(pos, Keys.F5)
                Assert.Equal({"290.00", "10%"}, {pos.LblNetSale.Text, pos.LblBillDiscFormula.Text})
                Ui.Enter(pos.TxtBarcodeScan, "8850000000034")
                ' Adding the 990 good makes 1,280, which is over the minimum. 10% of that is 128,
                ' leaving 1,152.
                Assert.Equal("128.00", pos.LblBillDiscAmnt.Text)
                Assert.Equal("1,152.00", pos.LblNetSale.Text)

                pos.TxtOnTopCode.Text = "USED1"
                ' Saving with a code that another bill has used, even a bill of another branch, is
                ' refused with a message naming the code.
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"รหัส On Top นี้ถูกใช้ไปแล้ว" & vbCrLf & "USED1"}, ui.Messages)
                ' No bill other than the existing 900 has been written.
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD WHERE SOInvID<>900")))

                ' Clearing the on-top discount asks first. No keeps 1,152; Yes drops the discount
                ' and returns the net to 1,280.
                ui.Answer = DialogResult.No
                pos.CmdClearOnTop.PerformClick()
                Assert.Equal("1,152.00", pos.LblNetSale.Text)
                ui.Answer = DialogResult.Yes
                pos.CmdClearOnTop.PerformClick()
                Assert.Equal("1,280.00", pos.LblNetSale.Text)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ShippingAddressFollowsThePostcodeAndContactsAreCheckedAtSave()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' An unknown postcode gives a message. A known one fills the province and loads
                ' two CmbShipAmphur items.
                Ui.Enter(pos.TxtShipPostalCode, "99999")
                Ui.Enter(pos.TxtShipPostalCode, "10500")
                Assert.Equal({"รหัสไปรษณีย์ไม่ถูกต้อง"}, ui.Messages)
                Assert.Equal("กรุงเทพมหานคร", pos.CmbShipProvince.Text)
                Assert.Equal(2, pos.CmbShipAmphur.Items.Count)
                pos.CmbShipAmphur.SelectedValue = "บางรัก"
                ' Setting SelectedValue from code does not raise SelectionChangeCommitted, which
                ' WinForms raises only for changes made by the user. The protected
                ' OnSelectionChangeCommitted is therefore invoked through reflection, which loads
                ' CmbShipDistrict.
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pos.CmbShipAmphur, New Object() {EventArgs.Empty})
                Assert.Equal(5, pos.CmbShipDistrict.Items.Count)

                pos.TxtShipTel.Text = "02-123"
                ' The phone is checked only at save. The second save gets past the mobile check
                ' and stops at the email.
                Ui.Key(pos, Keys.F2)
                pos.TxtShipTel.Text = "0812345678"
                pos.TxtShipEmail.Text = "somchai@"
                Ui.Key(pos, Keys.F2)
                ' There are exactly three messages, so the valid postcode raised none.
                Assert.Equal({"รหัสไปรษณีย์ไม่ถูกต้อง", "หมายเลขมือถือไม่ถูกต้อง", "อีเมล์ไม่ถูกต้อง"}, ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ClosedPeriodAndFutureSaleDatesAreRefused()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' A date in a closed period and a date after today are each refused by F2, each
                ' with its own message.
                pos.DTSaleDate.Value = #12/31/2023#
                Ui.Key(pos, Keys.F2)
                pos.DTSaleDate.Value = Date.Today.AddDays(1)
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"ไม่สามารถบันทึกตามวันที่เลือกได้ เนื่องจากปิดงวดไปแล้ว", "วันที่ขายเกินจากวันที่ปัจจุบัน ตรวจสอบวันที่ขาย"}, ui.Messages)
                ' Neither refused save wrote a bill header.
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ScreenLocksOnCtrlLAndCtrlPChoosesThePrinter()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim locks As Integer = 0
                ' While the lock screen is up the idle count runs out again: it is not shown twice.
                ui.OnDialog(Of FrmScreenSaver)(Sub(f)
                                                   ' Counts how often the lock screen appears. The idle
                                                   ' wait below must bring this to 2, not 3.
                                                   locks += 1
                                                   PublicVar.TimerTick = 0
                                                   ' An InvalidOperationException from the wait goes
                                                   ' into the messages and does not escape the dialog
                                                   ' handler, so the final Assert.Empty reports it.
                                                   Try
                                                       Ui.Wait(1500)
                                                   Catch ex As InvalidOperationException
                                                       ui.Messages.Add(ex.Message)
                                                   End Try
                                                   ' Closing the lock screen returns control to the
                                                   ' sale screen.
                                                   f.Close()
                                               End Sub)
                ui.OnDialog(Of FrmSelectPrinter)(Sub(f)
                                                     f.PrinterSelected = "Counter-2"
                                                     ' Setting DialogResult on a modal form closes it and
                                                     ' returns OK, and the screen then takes
                                                     ' PrinterSelected as the choice.
                                                     f.DialogResult = DialogResult.OK
                                                 End Sub)
                Dim pos As FrmPOS = Sale(db)
                ' Ctrl+L locks at once, without waiting for the idle count.
                Ui.Key(pos, Keys.Control Or Keys.L)
                Assert.Equal(1, locks)
                ' Idle: the timer counts the seconds left down and locks at none. The pointer moves
                ' that the lock screen's closing brings reset the count, so they come in first.
                Ui.Wait(500)
                ' Leaves one second in the count. The 2.5-second wait lets the timer reach zero
                ' and lock again.
                PublicVar.TimerTick = 1
                Ui.Wait(2500)
                Assert.Equal(2, locks)
                Ui.Key(pos, Keys.Control Or Keys.P)
                ' Reads the configuration file again from Db.ConfigPath, so the check shows that
                ' Ctrl+P wrote the choice to disk under Default, print_slip_name.
                Dim ini As New IniFile
                ini.Load(Db.ConfigPath, False)
                Assert.Equal("Counter-2", ini.GetKeyValue("Default", "print_slip_name"))
                ' F10 closes the screen, and its idle timer stays stopped.
                Ui.Key(pos, Keys.F10)
                Assert.Equal({True, False}, {pos.IsDisposed, pos.Timer1.Enabled})
                ' An empty list shows that the wait inside the lock screen never threw.
                Assert.Empty(ui.Messages)
            End Using
        End Sub)
    End Sub
    <Fact>
    Public Sub TaxInvoiceDetailsOrderReferenceAndSlipGoOnTheBillOnly()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pos As FrmPOS = Sale(db, "8850000000010")
                ' The bill contact, tax details, order reference and slip are all set before a
                ' single F2 save.
                pos.ChkUseBillContact.Checked = True
                pos.TxtBillTaxID.Text = "0105536048651"
                pos.TxtBillTaxBrch.Text = "00001"
                pos.TxtShipName.Text = "Somchai Co."
                pos.TxtOrderNoRef.Text = "ORD-1"
                ' A unique name in the temp folder keeps runs from clashing. Using disposes the
                ' bitmap once the 4×4 PNG has been written.
                Dim image As String = IO.Path.Combine(IO.Path.GetTempPath(), "slip-" & Guid.NewGuid().ToString("N") & ".png")
                Using bmp As New Drawing.Bitmap(4, 4)
                    bmp.Save(image, Drawing.Imaging.ImageFormat.Png)
                End Using
                pos.TabGoodsDetail.SelectedTab = pos.TabPageShipment
                ' The path is handed to Ui.PickFile before CmdBrowse is clicked, so browsing loads
                ' this image.
                Ui.PickFile(image)
                pos.CmdBrowse.PerformClick()
                Ui.Key(pos, Keys.F2)
                Assert.Equal({"Success"}, ui.Messages)
                ' Rows(0) is this bill, because a fresh Db holds no bills, as the closed-period
                ' test shows.
                Dim bill As DataRow = GetDataTable("SELECT BillTAXID, BillBrchTxt, ContactName, OrderNoRef, PaymentSlip FROM SOInvHD", Conn).Rows(0)
                Assert.Equal({"0105536048651", "00001", "Somchai Co.", "ORD-1"}, {bill("BillTAXID"), bill("BillBrchTxt"), bill("ContactName"), bill("OrderNoRef")})
                ' The slip image is stored with the bill.
                Assert.False(IsDBNull(bill("PaymentSlip")))
                ' The next bill starts without the last one's reference and slip.
                Assert.Equal("", pos.TxtOrderNoRef.Text)
                Assert.Null(pos.PictureBox1.Image)

                ' A second image is loaded to test clearing. No keeps it; Yes removes it after
                ' asking, and that question is the last message.
                pos.TabGoodsDetail.SelectedTab = pos.TabPageShipment
                Ui.PickFile(image)
                pos.CmdBrowse.PerformClick()
                ui.Answer = DialogResult.No
                pos.CmdClearImg.PerformClick()
                Assert.NotNull(pos.PictureBox1.Image)
                ui.Answer = DialogResult.Yes
                pos.CmdClearImg.PerformClick()
                Assert.Equal("ต้องการเคลียร์รูปภาพ?", ui.Messages.Last())
                Assert.Null(pos.PictureBox1.Image)
                Dim uploads As Integer = 0
                ' Counts how many times FrmSlipUpload opens. The handler closes the form so that
                ' the menu click returns.
                ui.OnDialog(Of FrmSlipUpload)(Sub(f)
                                                  uploads += 1
                                                  f.Close()
                                              End Sub)
                pos.ToolStripUploadSlip.PerformClick()
                Assert.Equal(1, uploads)
                ' Removes the temp image.
                IO.File.Delete(image)
            End Using
        End Sub)
    End Sub
End Class
