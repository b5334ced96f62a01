Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports POS

''' <summary>
''' POS ▸ Set No Bill, Report ▸ Sale Report / แจ้งยอดขาย, โอนยอดงานแฟร์ and บันทึกยอดคู่แข่ง, each
''' opened from Main's menu and worked through the form's own controls.
''' </summary>
<Collection("Database")>
Public Class SaleReportTests
    ''' <summary>
    ''' Read once for the class, so every test and OtherDay use the same date even if a run crosses
    ''' midnight.
    ''' </summary>
    Private Shared ReadOnly Today As Date = Date.Today
    ' Another day of this month, for the monthly report.
    Private Shared ReadOnly OtherDay As Date = New Date(Today.Year, Today.Month, If(Today.Day = 1, 2, 1))

    ''' <summary>
    ''' Quotes a date as a literal for SQL built by concatenation, e.g. 5 March 2024 becomes
    ''' '2024-03-05'; the time of day is dropped.
    ''' </summary>
    Private Shared Function Sql(ByVal d As Date) As String
        Return "'" & d.ToString("yyyy-MM-dd") & "'"
    End Function

    ''' <summary>
    ''' Today at POSTEST: sale BL-001 (2 x 290 and 1 x 990 of grade 1002, 70 bill discount, paid
    ''' 1000 cash and 500 by card) and return CN-001 (1 x 290, 10 bill discount); BL-002 (1 x 290) on
    ''' another day of the month; a sale at HQ that no report of POSTEST shows.
    ''' </summary>
    Private Shared Sub SeedBills(ByVal db As Db)
        ' Sum 1570 is the two lines, 580 + 990; less the 70 bill discount that leaves 1500, which
        ' matches the two payments.
        Bill(db, 1, 2, Today, "BL-001", 107, 1, 1570, 70, 1500, "")
        Line(db, 1, 1, 1, 1001, 2, 290, 580)
        Line(db, 1, 2, 3, 1002, 1, 990, 990)
        ' Cash (PaymentID 1) of 1000 with no reference, and card (2) of 500 with invoice 000123.
        db.Exec("INSERT INTO SOInvPaymentChannel (SOInvID, PaymentID, PaidAmnt, InvoiceNo) VALUES (1, 1, 1000, ''), (1, 2, 500, '000123')")
        ' A type 109 return with Sign -1: 290 less 10 = 280, referring back to BL-001.
        Bill(db, 2, 2, Today, "CN-001", 109, -1, 290, 10, 280, "BL-001")
        Line(db, 2, 1, 1, 1001, 1, 290, 290)
        ' Same branch and month but a different day, so only the monthly view shows it.
        Bill(db, 3, 2, OtherDay, "BL-002", 107, 1, 290, 0, 290, "")
        Line(db, 3, 1, 2, 1001, 1, 290, 290)
        ' Branch 1 (HQ); Line puts this bill's line in warehouse 1 and all the others in warehouse
        ' 2.
        Bill(db, 4, 1, Today, "BL-900", 107, 1, 150, 0, 150, "")
        Line(db, 4, 1, 4, 1003, 1, 150, 150)
    End Sub

    Private Shared Sub Bill(ByVal db As Db, ByVal id As Integer, ByVal brch As Integer, ByVal d As Date, ByVal no As String, ByVal type As Integer, ByVal sign As Integer, ByVal sum As Decimal, ByVal disc As Decimal, ByVal net As Decimal, ByVal ref As String)
        ' Every value is formatted straight into the SQL text; RoundingAmnt is always 0, and an
        ' empty ref is stored as ''.
        db.Exec(String.Format("INSERT INTO SOInvHD (SOInvID, BrchID, DocuDate, DocuNo, DocuType, Sign, SumGoodAmnt, BillDiscAmnt, RoundingAmnt, NetAmnt, RefNo) VALUES ({0}, {1}, {2}, '{3}', {4}, {5}, {6}, {7}, 0, {8}, '{9}')", id, brch, Sql(d), no, type, sign, sum, disc, net, ref))
    End Sub

    Private Shared Sub Line(ByVal db As Db, ByVal id As Integer, ByVal no As Integer, ByVal good As Integer, ByVal grade As Integer, ByVal qty As Integer, ByVal price As Decimal, ByVal amnt As Decimal)
        ' Bill 4 is the only one in warehouse 1; every line has no discount and ShipFlag 'N'.
        db.Exec(String.Format("INSERT INTO SOInvDT (SOInvID, ListNo, GoodID, GoodGradeID, InveID, GoodQty2, GoodPrice2, GoodAmnt, GoodDiscAmnt, GoodDiscFomula, ShipFlag) VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, 0, '', 'N')", id, no, good, grade, If(id = 4, 1, 2), qty, price, amnt))
    End Sub

    ' What the dialog bodies threw; each test gets a new instance.
    Private ReadOnly Errors As New List(Of Exception)

    ''' <summary>
    ''' Runs body on each dialog of type T once it shows, then closes it unless body did. The body
    ''' waits while a dialog that the form's Load opened is still up (the form is disabled then),
    ''' and runs outside the tick that found the form, so the message boxes and dialogs it opens
    ''' are answered by later ticks.
    ''' </summary>
    Private Sub Handle(Of T As Form)(ByVal ui As Ui, ByVal body As Action(Of T))
        ' A new timer is created for each shown form, so each instance is handled on its own.
        ui.OnDialog(Of T)(
            Sub(f)
                ' Polls every 30 ms until the form can take input.
                Dim ready As New Timer With {.Interval = 30}
                AddHandler ready.Tick,
                    Sub()
                        ' While a dialog from Load keeps the form disabled, the tick returns here
                        ' and the timer ticks again later.
                        If Not f.Enabled Then Return
                        ' The timer is disposed before the body runs, so message pumping inside
                        ' the body's own dialogs can't tick it again and run the body twice.
                        ready.Dispose()
                        Try
                            body(f)
                        Catch ex As Exception
                            Errors.Add(ex)
                        End Try
                        ' Closing ends the form's modal loop, which lets the menu click in Drive
                        ' return.
                        If f.Visible Then f.Close()
                    End Sub
                ready.Start()
            End Sub)
    End Sub

    ''' <summary>Clicks the menu item that opens the modal form T and runs body on it (see Handle).</summary>
    Private Sub Drive(Of T As Form)(ByVal ui As Ui, ByVal item As ToolStripItem, ByVal body As Action(Of T))
        ' Registered first because the click shows T modally and only returns once T has closed.
        Handle(ui, body)
        item.PerformClick()
        ' The first error is rethrown with its original stack trace; any later ones are dropped.
        If Errors.Count > 0 Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Errors(0)).Throw()
    End Sub

    ''' <summary>
    ''' The prints and previews the Crystal stand-in logged since mark, without the report folder
    ''' and the times of day.
    ''' </summary>
    Private Shared Function Printed(ByVal mark As Integer) As String()
        ' Keeps only print and preview lines, cuts the report folder under StartupPath from paths,
        ' and removes times after a date, e.g. "2024-03-05 15:30:00" becomes "2024-03-05".
        Return ReportDocument.Log.Skip(mark).Where(Function(l) l.Contains("PrintToPrinter") OrElse l.Contains("Viewer ReportSource")).
            Select(Function(l) Text.RegularExpressions.Regex.Replace(l.Replace(Application.StartupPath & "\Report\", ""), "(\d{4}-\d\d-\d\d) \d\d:\d\d:\d\d", "$1")).ToArray()
    End Function

    ''' <summary>Clicks a bill row of the grid with the given mouse button.</summary>
    Private Shared Sub Click(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal button As MouseButtons)
        ' Aims 4 pixels inside the top-left corner of the row's DocNo cell, so the hit lands on
        ' that row.
        Dim rect As Drawing.Rectangle = fg.GetCellRect(row, fg.Cols("DocNo").Index)
        Dim e As New MouseEventArgs(button, 1, rect.X + 4, rect.Y + 4, 0)
        ' Down, click and up are raised in the order a real click produces them; the button is
        ' passed through so right-click menus open.
        Ui.Raise(fg, "OnMouseDown", e)
        Ui.Raise(fg, "OnClick", e)
        Ui.Raise(fg, "OnMouseUp", e)
    End Sub

    <Fact>
    Public Sub SetNoBillMarksAndUnmarksTheBranchsDay()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' A mark on another warehouse's day doesn't count for POSTEST (InveID 2).
                db.Exec("INSERT INTO AMNoBill (SaleDate, InveID, TimeStamp) VALUES ('2024-03-05', 1, '2024-03-05')")
                Dim main As Main = Ui.StartMain(db)
                Dim seen As New List(Of String)
                Dim rows As New List(Of Integer)
                Drive(Of FrmSetNoBill)(ui, main.SetNoBillToolStripMenuItem,
                    Sub(f)
                        ' The 15:30 time of day doesn't stop the mark from matching the plain date
                        ' 2024-03-05 in the count below.
                        f.DTSetNoBill.Value = New Date(2024, 3, 5, 15, 30, 0)
                        ' Each entry pairs the status label with the button caption, taken before
                        ' and after a click.
                        seen.Add(f.LblNoBillStatus.Text & "|" & f.CmdUpdateNoBill.Text)
                        ' The first click adds the branch's mark for the day and flips the caption
                        ' to cancel.
                        f.CmdUpdateNoBill.PerformClick()
                        seen.Add(f.LblNoBillStatus.Text & "|" & f.CmdUpdateNoBill.Text)
                        rows.Add(CInt(db.Scalar("SELECT COUNT(*) FROM AMNoBill WHERE InveID=2 AND SaleDate='2024-03-05'")))
                        ' A day without a mark shows the normal status.
                        f.DTSetNoBill.Value = New Date(2024, 3, 6)
                        seen.Add(f.LblNoBillStatus.Text)
                        ' Back on the 5th the mark shows again, so this click removes it.
                        f.DTSetNoBill.Value = New Date(2024, 3, 5)
                        f.CmdUpdateNoBill.PerformClick()
                        seen.Add(f.LblNoBillStatus.Text & "|" & f.CmdUpdateNoBill.Text)
                        rows.Add(CInt(db.Scalar("SELECT COUNT(*) FROM AMNoBill WHERE InveID=2")))
                    End Sub)
                ' Status and caption change together; after the removal the day is back in its
                ' first state.
                Assert.Equal({"ปกติ|กำหนด No bill", "No Bill|ยกเลิก No bill", "ปกติ", "ปกติ|กำหนด No bill"}, seen)
                Assert.Equal({1, 0}, rows)
                Assert.Equal({"Update เรียบร้อย", "Update เรียบร้อย"}, ui.Messages)
                ' The mark on warehouse 1's day is left as it was.
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM AMNoBill WHERE InveID=1")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SaleReportShowsTheDaysBillsLinesPaymentsAndTotals()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                SeedBills(db)
                Dim main As Main = Ui.StartMain(db)
                Dim got As New List(Of String)
                Drive(Of FrmRptSale)(ui, main.SaleReportToolStripMenuItem,
                    Sub(f)
                        Dim hd = f.fgShowBillHD
                        ' Rows.Count includes header row 0, so 3 means BL-001 and CN-001 only:
                        ' BL-002 is on another day and BL-900 at another branch. The return's net
                        ' shows signed, as -280.
                        got.Add(String.Format("{0} {1} {2} {3} {4} {5}", f.CmdPrintDaily.Visible, hd.Rows.Count, hd(1, "DocNo"), CDbl(hd(1, "NetAmnt")), hd(2, "DocNo"), CDbl(hd(2, "NetAmnt"))))
                        got.Add(f.fgShowBillDT.Rows.Count & " " & f.fgShowBillDT(2, "GoodCode") & " " & CDbl(f.fgPayment(2, "PaidAmnt")) & " " & f.fgPayment(2, "PaymentRefNo"))
                        ' Sale qty 3 = 2 + 1, and on-top 70 is the bill discount; the return qty,
                        ' net and on-top are signed, and 1500 - 280 = 1220.
                        got.Add(String.Join(" ", f.LblSaleQtyD.Text, f.LblSaleNetSaleD.Text, f.LblSaleOnTopD.Text, f.LblRtnQtyD.Text, f.LblRtnNetSaleD.Text, f.LblRtnOnTopD.Text, f.LblSumNetSaleD.Text))
                        ' Selecting the credit note reloads its lines (one, qty 1) and its
                        ' payments (none).
                        Click(hd, 2, MouseButtons.Left)
                        got.Add(f.fgShowBillDT.Rows.Count & " " & CDbl(f.fgShowBillDT(1, "Qty")) & " " & (f.fgPayment.Rows.Count - 1))
                        ' A new date reloads the bills and totals for that day alone.
                        f.DTSaleDate.Value = OtherDay
                        got.Add(hd.Rows.Count & " " & hd(1, "DocNo") & " " & f.LblSumNetSaleD.Text & " " & f.LblRtnNetSaleD.Text)
                    End Sub)
                Assert.Equal({"False 3 BL-001 1500 CN-001 -280",
                              "3 PT-002-NVY-32 500 000123",
                              "3 1,500.00 70.00 -1 -280.00 -10.00 1,220.00",
                              "2 1 0",
                              "2 BL-002 290.00 0.00"}, got)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SaleReportSShowsTheDaysBillsWithoutGrade1002Lines()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                SeedBills(db)
                Dim main As Main = Ui.StartMain(db)
                Dim got As New List(Of String)
                Drive(Of FrmRptSale_S)(ui, main.SaleReport_SToolStripMenuItem,
                    Sub(f)
                        ' The credit note still lists as row 2 with its signed net.
                        got.Add(f.fgShowBillHD.Rows.Count & " " & CDbl(f.fgShowBillHD(2, "NetAmnt")))
                        ' Row 1 is BL-001; its grade 1002 line is left out, so only one line
                        ' shows.
                        Click(f.fgShowBillHD, 1, MouseButtons.Left)
                        got.Add(f.fgShowBillDT.Rows.Count & " " & f.fgShowBillDT(1, "GoodCode"))
                        ' The return's net is its lines less its own signed bill discount: -290 + 10.
                        got.Add(String.Join(" ", f.LblSaleNetSaleD.Text, f.LblRtnQtyD.Text, f.LblRtnNetSaleD.Text, f.LblSumNetSaleD.Text))
                    End Sub)
                ' The net totals stay at the bill's 1,500.00 although the grade 1002 line is
                ' hidden.
                Assert.Equal({"3 -280", "2 TS-001-BLK-M", "1,500.00 -1 -280.00 1,220.00"}, got)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub MonthlyTabShowsTheMonthByDayAndType()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                SeedBills(db)
                Dim main As Main = Ui.StartMain(db)
                Dim got As New List(Of String)
                ' Steps shared by both report forms, whose monthly tabs differ only in the labels
                ' they have.
                Dim monthly = Sub(tab As TabControl, fg As C1.Win.C1FlexGrid.C1FlexGrid, year As ComboBox, month As ComboBox, show As Button, labels As Label())
                                  tab.SelectedIndex = 1
                                  ' Clicking Show before a year and month are chosen gives the
                                  ' not-chosen message and no rows.
                                  show.PerformClick()
                                  ' Year index 0 must be the seeded year for rows to appear; month
                                  ' indexes start at 0 for January.
                                  year.SelectedIndex = 0
                                  month.SelectedIndex = Today.Month - 1
                                  show.PerformClick()
                                  Dim rows As New List(Of String)
                                  For r = 1 To fg.Rows.Count - 1
                                      ' Each row becomes day:type:net.
                                      rows.Add(CDate(fg(r, "Date")).Day & ":" & fg(r, "DocuTypeName") & ":" & CDbl(fg(r, "NetSale")))
                                  Next
                                  got.Add(String.Join(" ", rows))
                                  got.Add(String.Join(" ", labels.Select(Function(l) l.Text)))
                              End Sub
                Drive(Of FrmRptSale)(ui, main.SaleReportToolStripMenuItem,
                    Sub(f) monthly(f.TabControl1, f.fgShowSaleMonthly, f.CmbYear, f.CmbMonth, f.CmdShow, {f.LblSaleQty, f.LblSaleNetSale, f.LblSaleOnTop, f.LblRtnNetSale, f.LblSumNetSale}))
                Drive(Of FrmRptSale_S)(ui, main.SaleReport_SToolStripMenuItem,
                    Sub(f) monthly(f.TabControl1, f.fgShowSaleMonthly, f.CmbYear, f.CmbMonth, f.CmdShow, {f.LblSaleQty, f.LblSaleNetSale, f.LblRtnNetSale, f.LblSumNetSale}))
                ' Rows come in date order with the sale before the return on the same day, so
                ' OtherDay comes first unless it falls later in the month.
                Dim days As String() = {OtherDay.Day & ":ขายสินค้า:290", Today.Day & ":ขายสินค้า:1500", Today.Day & ":รับคืนสินค้า:-280"}
                If OtherDay > Today Then days = {days(1), days(2), days(0)}
                Dim expect As String = String.Join(" ", days)
                ' Qty 4 counts the three sold units of BL-001 and the one of BL-002, not the
                ' return; net is 1500 + 290 = 1790, and less 280 that gives 1510. HQ's bill is
                ' left out.
                Assert.Equal({expect, "4 1,790.00 70.00 -280.00 1,510.00", expect, "4 1,790.00 -280.00 1,510.00"}, got)
                ' One message comes from each form's first Show.
                Assert.Equal({"ยังไม่ได้เลือกปี/เดือน", "ยังไม่ได้เลือกปี/เดือน"}, ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ReportsPrintToTheSlipPrinterAndPreviewTheSameLayout()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Print_Slip is on for branch 2, so reports go to the slip printer.
                db.Exec("UPDATE POSOption SET Print_Slip=1 WHERE BrchID=2")
                Dim main As Main = Ui.StartMain(db)
                Dim mark As Integer = ReportDocument.Log.Count
                ' Previews open FrmShowReport; the empty body just lets Handle close each one.
                Handle(Of FrmShowReport)(ui, Sub(f) Return)
                Drive(Of FrmRptSale)(ui, main.SaleReportToolStripMenuItem,
                    Sub(f)
                        ' Without preview the daily report prints; with preview, the same report
                        ' opens in the viewer.
                        f.CmdPrintDaily.PerformClick()
                        f.ChkDailyPreview.Checked = True
                        f.CmdPrintDaily.PerformClick()
                        ' Printing the month before a year and month are picked fails with a
                        ' message.
                        f.TabControl1.SelectedIndex = 1
                        f.CmdPrintMonthly.PerformClick()
                        f.CmbYear.SelectedIndex = 0
                        ' Month index 1 is February, so the report spans February of this year.
                        f.CmbMonth.SelectedIndex = 1
                        f.CmdPrintMonthly.PerformClick()
                    End Sub)
                Drive(Of FrmRptSale_S)(ui, main.SaleReport_SToolStripMenuItem,
                    Sub(f)
                        f.CmdPrintDaily.PerformClick()
                        f.ChkDailyPreview.Checked = True
                        f.CmdPrintDaily.PerformClick()
                        f.TabControl1.SelectedIndex = 1
                        f.CmbYear.SelectedIndex = 0
                        f.CmbMonth.SelectedIndex = 1
                        ' With preview ticked, the monthly layout only opens in the viewer.
                        f.ChkMonthlyPreview.Checked = True
                        f.CmdPrintMonthly.PerformClick()
                    End Sub)
                Dim d As String = Today.ToString("yyyy-MM-dd")
                ' February's last day comes from DaysInMonth, so it is 28 or 29.
                Dim feb As String = "StartDate=" & Today.Year & "-02-01; StopDate=" & Today.Year & "-02-" & Date.DaysInMonth(Today.Year, 2)
                ' One copy, page range 0-0, on the printer named Slip.
                Const print As String = "[Crystal] PrintToPrinter printer=Slip copies=1 collated=False pages=0-0 report="
                Assert.Equal({print & "POS_SaleReportDaily.rpt params=BrchID=2; SaleDate=" & d,
                              "[Crystal] Viewer ReportSource POS_SaleReportDaily.rpt",
                              print & "POS_SaleReportMonthly.rpt params=BrchID=2; " & feb,
                              print & "POS_SaleReportDaily_S.rpt params=BrchID=2; SaleDate=" & d,
                              "[Crystal] Viewer ReportSource POS_SaleReportDaily_S.rpt",
                              "[Crystal] Viewer ReportSource POS_SaleReportMonthly_S.rpt"}, Printed(mark))
                ' Each printed report gives the printed message; previews give none.
                Assert.Equal({"สั่งพิมพ์เรียบร้อยแล้ว", "ยังไม่ได้เลือก ปี/เดือน", "สั่งพิมพ์เรียบร้อยแล้ว", "สั่งพิมพ์เรียบร้อยแล้ว"}, ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub WithNoPrinterSetThePrinterIsAskedForAndSaved()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("UPDATE POSOption SET Print_Slip=1 WHERE BrchID=2")
                Dim main As Main = Ui.StartMain(db)
                ' Clearing the saved slip printer name makes printing ask for one.
                Dim ini As New IniFile
                ini.Load(Db.ConfigPath, False)
                ini.SetKeyValue("Default", "print_slip_name", "")
                ini.Save(Db.ConfigPath)
                Dim mark As Integer = ReportDocument.Log.Count
                Handle(Of FrmSelectPrinter)(ui,
                    Sub(f)
                        ' Confirming before any printer is chosen gives the not-chosen message.
                        f.Button1.PerformClick()
                        ' The machine has no printer installed: the list gets the one a user would see.
                        f.CmbSelectPrinter.Items.Add("Receipt")
                        f.CmbSelectPrinter.SelectedIndex = 0
                        ' The chosen name is written to the config file and used for the print.
                        f.Button1.PerformClick()
                    End Sub)
                Drive(Of FrmRptSale_S)(ui, main.SaleReport_SToolStripMenuItem, Sub(f) f.CmdPrintDaily.PerformClick())
                ' Reloaded from disk to read what the form saved.
                ini.Load(Db.ConfigPath, False)
                Assert.Equal("Receipt", ini.GetKeyValue("Default", "print_slip_name"))
                ' Exactly one print, on the chosen printer.
                Assert.StartsWith("[Crystal] PrintToPrinter printer=Receipt copies=1 collated=False pages=0-0 report=POS_SaleReportDaily_S.rpt", Printed(mark).Single())
                Assert.Equal({"ยังไม่ได้เลือกเครื่องพิมพ์", "สั่งพิมพ์เรียบร้อยแล้ว"}, ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub RightClickABillReprintsItAndUploadsItsSlip()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                SeedBills(db)
                db.Exec("UPDATE POSOption SET Print_Slip=1 WHERE BrchID=2")
                ' A uniquely named 3 by 2 pixel PNG in the temp folder serves as the slip image
                ' and is deleted at the end.
                Dim image As String = IO.Path.Combine(IO.Path.GetTempPath(), "slip-" & Guid.NewGuid().ToString("N") & ".png")
                Using bmp As New Drawing.Bitmap(3, 2)
                    bmp.Save(image, Drawing.Imaging.ImageFormat.Png)
                End Using
                Dim main As Main = Ui.StartMain(db)
                Dim mark As Integer = ReportDocument.Log.Count
                Dim menus As New List(Of String)
                ' Each preview records its title, document id and copy label.
                Handle(Of FrmShowReport)(ui, Sub(f) menus.Add(f.Text & " " & f.DocuID & " " & f.StrVal))
                Handle(Of FrmSlipUpload)(ui,
                    Sub(f)
                        menus.Add(f.TxtDocuNo.Text)
                        ' Set before Browse so the file Browse picks is this image.
                        Ui.PickFile(image)
                        f.CmdBrowse.PerformClick()
                        f.CmdSave.PerformClick()
                    End Sub)
                Drive(Of FrmRptSale)(ui, main.SaleReportToolStripMenuItem,
                    Sub(f)
                        ' Right-clicking a sale offers only the invoice reprint; a credit note
                        ' offers only the credit note reprint.
                        Click(f.fgShowBillHD, 1, MouseButtons.Right)
                        menus.Add(f.MnuPrintInvDup.Available & " " & f.MnuPrintCNDup.Available)
                        ' Reprints open as previews of half-page layouts.
                        f.MnuPrintInvDup.PerformClick()
                        f.UploadSlipToolStripMenuItem.PerformClick()
                        Click(f.fgShowBillHD, 2, MouseButtons.Right)
                        menus.Add(f.MnuPrintInvDup.Available & " " & f.MnuPrintCNDup.Available)
                        f.MnuPrintCNDup.PerformClick()
                        ' The slip reprint goes straight to the slip printer for the credit note.
                        f.MnuPrintSlipDup.PerformClick()
                    End Sub)
                Assert.Equal({"True False", "พิมพ์ Invoice 1 ต้นฉบับ", "BL-001", "False True", "พิมพ์ ใบลดหนี้ 2 ต้นฉบับ"}, menus)
                Assert.Equal({"[Crystal] Viewer ReportSource POS_TaxInvHalf.rpt",
                              "[Crystal] Viewer ReportSource POS_CNHalf.rpt",
                              "[Crystal] PrintToPrinter printer=Slip copies=1 collated=False pages=0-0 report=POS_Slip.rpt params=SOInvID=2; CopyDoc=0; ExceptGrade=0"}, Printed(mark))
                ' The uploaded file is stored byte for byte in bill 1's PaymentSlip.
                Assert.Equal(IO.File.ReadAllBytes(image), CType(db.Scalar("SELECT PaymentSlip FROM SOInvHD WHERE SOInvID=1"), Byte()))
                Assert.Equal({"บันทึกเรียบร้อย"}, ui.Messages)
                IO.File.Delete(image)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub FairSalesAreImportedOnceAndUnknownGoodsListed()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                Dim ini As New IniFile
                ini.Load(Db.ConfigPath, False)
                ' The POS section points the import at the fair database on the same server.
                ini.AddSection("POS")
                ini.SetKeyValue("POS", "server", dbServer)
                ini.SetKeyValue("POS", "db", "pos_am_fair")
                ini.SetKeyValue("POS", "user", "sa")
                ini.SetKeyValue("POS", "password", "pos")
                ini.Save(Db.ConfigPath)
                ' A separate connection to the fair database, used for seeding and for reading the
                ' results.
                Dim fair As SqlClient.SqlConnection = ConnectDB.ConnectSqlServer(dbServer, "pos_am_fair", "sa", "pos")
                Dim run = Function(text As String) As Object
                              Using cmd As New SqlClient.SqlCommand(text, fair)
                                  Return cmd.ExecuteScalar()
                              End Using
                          End Function
                ' F-001 (two lines), F-004 (a good the sale database lacks); F-002 is cancelled and
                ' F-003 not posted.
                run("INSERT INTO EMGood (GoodID, GoodCode) VALUES (105, 'XX-999')")
                ' F-004 has 5% off: 500 less 25 = 475.
                run("INSERT INTO POSSaleHD (DocuID, DocuNo, DocuDate, DocuStatus, PostBatchNo, SumGoodAmnt, BillDiscFormula, BillDiscAmnt, NetAmnt) VALUES " &
                    "(1, 'F-001', " & Sql(Today) & ", 'N', 'B1', 870, '', 0, 870), (2, 'F-002', " & Sql(Today) & ", 'C', 'B1', 290, '', 0, 290), " &
                    "(3, 'F-003', " & Sql(Today) & ", 'N', NULL, 290, '', 0, 290), (4, 'F-004', " & Sql(Today) & ", 'N', 'B1', 500, '5%', 25, 475)")
                run("INSERT INTO POSSaleDT (DocuID, ListNo, InveCode, LocaCode, GoodCode, GoodQty, GoodPrice, GoodDiscFormula, GoodDiscAmnt, GoodAmnt) VALUES " &
                    "(1, 1, 'POSTEST', 'POSTEST', 'TS-001-BLK-M', 1, 290, '', 0, 290), (1, 2, 'POSTEST', 'POSTEST', 'TS-001-WHT-L', 2, 290, '', 0, 580), " &
                    "(2, 1, 'POSTEST', 'POSTEST', 'TS-001-BLK-M', 1, 290, '', 0, 290), (3, 1, 'POSTEST', 'POSTEST', 'TS-001-BLK-M', 1, 290, '', 0, 290), " &
                    "(4, 1, 'POSTEST', 'POSTEST', 'XX-999', 1, 500, '', 0, 500)")
                Drive(Of FrmImportFromPOS)(ui, main.ImportFromPOSToolStripMenuItem,
                    Sub(f)
                        ' The second import brings in nothing new and reports no unknown good.
                        f.CmdImport.PerformClick()
                        f.CmdImport.PerformClick()
                    End Sub)
                ' Each click asks for confirmation; the missing good is reported once, on the
                ' first import.
                Assert.Equal({"ต้องการโอนข้อมูลขอดขายเข้าระบบ ?", "GoodID: 105 not found! " & vbCrLf, "ต้องการโอนข้อมูลขอดขายเข้าระบบ ?"}, ui.Messages)
                Dim rows = Function(text As String) As String
                               Dim dt As DataTable = GetDataTable(text, fair)
                               Return String.Join(" ", dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(":", r.ItemArray)))
                           End Function
                ' Only F-001 and F-004 are imported, each keeping its POS DocuID; F-002 and F-003
                ' are skipped.
                Assert.Equal("1:F-001:1 2:F-004:4", rows("SELECT DocID, DocNo, POS_DocID FROM SOInvHD ORDER BY DocID"))
                ' Lines turn good codes into ids; XX-999 is not found and is stored as GoodID 0 in
                ' both tables.
                Assert.Equal("1:1:1 1:2:2 2:1:0", rows("SELECT DocID, ListNo, GoodID FROM SP_STKSaleDT ORDER BY DocID, ListNo"))
                Assert.Equal("1:1:1 1:2:2 2:1:0", rows("SELECT DocID, ListNo, GoodID FROM SP_STKTransDetail ORDER BY DocID, ListNo"))
                fair.Close()
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub CompetitorSalesAreSavedForTheDayAndShownAgain()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                ' The competitor form opens as a child of Main and doesn't block, so the test
                ' drives it directly.
                main.BrandCompareInputToolStripMenuItem.PerformClick()
                Dim f As FrmBrandCompare = Ui.Child(Of FrmBrandCompare)(main)
                f.DTSaleDate.Value = New Date(2024, 5, 1)
                Assert.Equal({"Brand A", "Brand B", "Brand C"}, {f.fgBrand(1, "BrandName"), f.fgBrand(2, "BrandName"), f.fgBrand(3, "BrandName")})
                Ui.EditCell(f.fgBrand, 1, "SaleAmnt", "1500")
                ' A non-number in any row stops the whole save.
                Ui.EditCell(f.fgBrand, 2, "SaleAmnt", "abc")
                f.CmdSave.PerformClick()
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM AMBrandCompareSale")))
                Ui.EditCell(f.fgBrand, 2, "SaleAmnt", "800")
                f.CmdSave.PerformClick()
                Assert.Equal({"ค่าที่ใส่ไม่ใช่ตัวเลข : Brand B", "บันทึกเรียบร้อย"}, ui.Messages)
                ' The total is 1500 + 800; the blank third brand adds nothing.
                Assert.Equal(2300D, CDec(db.Scalar("SELECT SUM(SaleAmnt) FROM AMBrandCompareSale WHERE BrchID=2 AND SaleDate='2024-05-01'")))
                f.DTSaleDate.Value = New Date(2024, 5, 2)
                ' A day with nothing saved shows blank amounts.
                Assert.Null(f.fgBrand(1, "SaleAmnt"))
                f.DTSaleDate.Value = New Date(2024, 5, 1)
                ' Returning to the saved day reloads both amounts and leaves the third brand
                ' blank.
                Assert.Equal({1500.0, 800.0, Nothing}, {CDbl(f.fgBrand(1, "SaleAmnt")), CDbl(f.fgBrand(2, "SaleAmnt")), f.fgBrand(3, "SaleAmnt")})
            End Using
        End Sub)
    End Sub
End Class
