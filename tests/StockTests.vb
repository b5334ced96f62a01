Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports POS

''' <summary>
''' Shares the "Database" collection with the sale tests, so xUnit never runs these tests at the
''' same time as those on the shared database and globals such as dt_branch.
''' </summary>
<Collection("Database")>
Public Class StockTests
    ''' <summary>
    ''' Today's date as yyyy-MM-dd. Move writes DocuDate in this form and RowText renders dates the
    ''' same way, so expected rows can be built from it.
    ''' </summary>
    Private Shared ReadOnly Today As String = Format(Date.Today, "yyyy-MM-dd")

    ''' <summary>A stock movement of a good in a warehouse (1 HQ, 2 POSTEST, in branch 1 and 2).</summary>
    Private Shared Sub Move(ByVal db As Db, ByVal goodID As Integer, ByVal inveID As Integer, ByVal docuType As Integer, ByVal typeCode As Integer, ByVal qty As Integer, ByVal day As String, Optional ByVal docuID As Integer = 0, Optional ByVal shelfID As Integer = 0)
        ' The inveID is written as BrchID, InveID and LocaID alike, so warehouse 1 is branch 1 at
        ' location 1. DocuNo is "D" plus the docuID; for example, 101 gives D101.
        db.Exec(String.Format("INSERT INTO ICStockDetail (GoodID, BrchID, InveID, LocaID, DocuType, DocuTypeCode, RemaQty, DocuDate, DocuNo, DocuID, ShelfID) VALUES ({0},{1},{1},{1},{2},{3},{4},'{5}','D{6}',{6},{7})", goodID, inveID, docuType, typeCode, qty, day, docuID, shelfID))
    End Sub

    ''' <summary>The values of one grid row, as numbers where they are numbers.</summary>
    Private Shared Function RowText(ByVal fg As C1FlexGrid, ByVal row As Integer) As String
        ' Every cell of the row becomes text, column 0 included. Nothing and DBNull give "", dates
        ' give yyyy-MM-dd, and decimals pass through Double, which drops trailing zeros, so 50.00
        ' shows as "50".
        Dim cells As New List(Of String)
        For c As Integer = 0 To fg.Cols.Count - 1
            Dim v As Object = fg(row, c)
            cells.Add(If(v Is Nothing OrElse IsDBNull(v), "", If(TypeOf v Is Date, Format(v, "yyyy-MM-dd"), If(TypeOf v Is Decimal, CStr(CDbl(v)), CStr(v)))))
        Next
        ' An empty first column therefore shows as a leading "|".
        Return String.Join("|", cells)
    End Function

    Private Shared Function Grid(ByVal fg As C1FlexGrid) As List(Of String)
        ' Skips header row 0 and puts a leading "*" on subtotal rows (IsNode), for example
        ' "*|Total |36".
        Return Enumerable.Range(1, fg.Rows.Count - 1).Select(Function(r) If(fg.Rows(r).IsNode, "*", "") & RowText(fg, r)).ToList()
    End Function

    <Fact>
    Public Sub OverviewShowsTheBranchStockByGroupAndByGradeAndSeason()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Sells 4 of good 3, the PT-002 good, from warehouse 2 today. Its 10 there drop to
                ' 6.
                Move(db, 3, 2, 107, 0, -4, Today)
                Dim main As Main = Ui.StartMain(db)
                main.StockOverallToolStripMenuItem.PerformClick()
                Dim frm = Ui.Child(Of FrmStockOverAll)(main)
                Assert.Equal("สต็อกล่าสุด สาขา : POSTEST", frm.LblBranch.Text)
                ' The 40 seeded in POSTEST, less the 4 sold.
                Assert.Equal("36", frm.LblStockQty.Text)
                ' At the prices the sale tests use, 20 × 290 + 6 × 990 + 10 × 150 = 13,240.
                Assert.Equal("13,240.00", frm.LblRetail.Text)
                ' One row per group, then a total: 10 + 6 + 20 = 36.
                Assert.Equal({"|กระเป๋า|10", "|กางเกง|6", "|เสื้อ|20", "*|Total |36"}, Grid(frm.fgByGroup))
                ' Grade A holds the 20 of TS-001 and the 6 of PT-002 that remain; grade B holds
                ' the 10 of BG-003. Each grade gets a subtotal node, and a grand total ends the
                ' grid.
                Assert.Equal({"|A|SS24|26", "*Total A|||26", "|B|SS24|10", "*Total B|||10", "*Grand Total|||36"}, Grid(frm.fgByGrade))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub StockByDesignShowsEachWarehouseAndAsksForAKeyword()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim rows As List(Of String) = Nothing
                ui.OnDialog(Of FrmStockByDesign)(Sub(f)
                                                     ' A keyword made only of a space is treated as
                                                     ' missing and gives the single message.
                                                     Ui.Enter(f.TxtSearch, " ")
                                                     ' Searching by one barcode lists every good of its
                                                     ' design, with one stock column per warehouse.
                                                     Ui.Enter(f.TxtSearch, "8850000000027")
                                                     rows = Grid(f.fgSearchResult)
                                                     ' Grid skips row 0, so the header is added at the
                                                     ' front to check the column names.
                                                     rows.Insert(0, RowText(f.fgSearchResult, 0))
                                                     f.Close()
                                                 End Sub)
                Ui.StartMain(db).StockByDesignToolStripMenuItem.PerformClick()
                Assert.Equal({"ยังไม่ได้ใส่ Keyword"}, ui.Messages)
                Assert.Equal({"รหัสสินค้า|HQ|POSTEST", "TS-001-BLK-M|45|10", "TS-001-WHT-L|50|10"}, rows)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub StockTransShowsTheDaysMovementsAndFollowsTheDate()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Three moves in warehouse 2 today, two sales and one return, plus one sale in
                ' warehouse 1 that this screen leaves out.
                Move(db, 1, 2, 107, 0, -2, Today)
                Move(db, 2, 2, 107, 0, -1, Today)
                Move(db, 1, 2, 109, 0, 1, Today)
                Move(db, 1, 1, 107, 0, -5, Today)
                Dim main As Main = Ui.StartMain(db)
                main.StockTransToolStripMenuItem.PerformClick()
                Dim frm = Ui.Child(Of FrmStockTrans)(main)
                ' 40, less the 2 and 1 sold, plus the 1 returned, is 38.
                Assert.Equal("38 ตัว", frm.LblStockQty.Text)
                ' Movement columns are keyed by DocuType and DocuTypeCode written together, so
                ' type 107 with code 0 is "1070".
                Assert.Equal({"ขาย", "รับคืน", "คงเหลือ"}, {frm.fgDataCard(0, "1070"), frm.fgDataCard(0, "1090"), frm.fgDataCard(0, "Bal")})
                ' Substring drops the node mark and the first column, so the expected rows start
                ' at the date. BLK-M ends at 10 − 2 + 1 = 9, and the two balances make 18.
                Assert.Equal({Today & "|TS-001-BLK-M|1|-2|1|9", Today & "|TS-001-WHT-L|2|-1||9", "Total|||-3|1|18"},
                             Grid(frm.fgDataCard).Select(Function(r) r.Substring(r.IndexOf("|"c) + 1)).ToArray())

                ' Setting the start date earlier reloads the screen. The label then reads 40, the
                ' stock before today's moves.
                frm.TxtStartDate.Value = New Date(2024, 1, 1)
                Assert.Equal("40 ตัว", frm.LblStockQty.Text)
                Assert.Equal("*|Total|||40|40", Grid(frm.fgDataCard).Last())
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SearchStockCrossTabsWarehousesWithSubtotals()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                main.SearchStockToolStripMenuItem.PerformClick()
                Dim frm = Ui.Child(Of FrmSearchStock)(main)
                ' The filter lists are filled from the seed data when the form opens.
                Assert.Equal({"SAMPLE"}, frm.ChkLstBrand.Items.Cast(Of String)())
                Assert.Equal({"BLK-ดำ", "NAT-ธรรมชาติ", "NVY-กรมท่า", "WHT-ขาว"}, frm.ChkLstColor.Items.Cast(Of String)())
                ' With all branches ticked, there is one column per warehouse, HQ and then
                ' POSTEST, plus a total.
                frm.ChkAllBrch.Checked = True
                frm.CmdShow.PerformClick()
                Assert.Equal({"Success"}, ui.Messages)
                ' Rows are grouped by season and then by design, with a node for each. TS-001 sums
                ' 45 + 50 = 95 and 10 + 10 = 20, and the season adds the three designs to 193 and
                ' 40.
                Assert.Equal({"SS24|BG-003|B|BG-003-NAT-F|50|10|60",
                              "*Total BG-003||||50|10|60",
                              "SS24|PT-002|A|PT-002-NVY-32|48|10|58",
                              "*Total PT-002||||48|10|58",
                              "SS24|TS-001|A|TS-001-BLK-M|45|10|55",
                              "SS24|TS-001|A|TS-001-WHT-L|50|10|60",
                              "*Total TS-001||||95|20|115",
                              "*Total SS24||||193|40|233",
                              "*Grand Total||||193|40|233"}, Grid(frm.fgSearch))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SearchStockSelectAllBoxesTickTheirLists()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                main.SearchStockToolStripMenuItem.PerformClick()
                Dim f = Ui.Child(Of FrmSearchStock)(main)
                ' Pairs each "all" box with its list so that one loop can check every filter.
                Dim pairs = {(f.ChkAllBrand, f.ChkLstBrand), (f.ChkAllSeason, f.ChkLstSeason), (f.ChkAllGroup, f.ChkLstGroup),
                             (f.ChkAllCate, f.ChkLstCate), (f.ChkAllType, f.ChkLstType), (f.ChkAllFabric, f.ChkLstFabric),
                             (f.ChkAllColor, f.ChkLstColor), (f.ChkAllSize, f.ChkLstSize), (f.ChkAllGrade, f.ChkLstGrade), (f.ChkAllBrch, f.ChkLstBrch)}
                For Each p In pairs
                    ' Ticking the box ticks every item; unticking it leaves none ticked.
                    p.Item1.Checked = True
                    Assert.Equal(p.Item2.Items.Count, p.Item2.CheckedItems.Count)
                    p.Item1.Checked = False
                    Assert.Equal(0, p.Item2.CheckedItems.Count)
                Next
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SearchStockAsksWithoutAFilterAndCanLeaveOutZeroStock()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Sells all 10 of good 4, BG-003, from warehouse 2, leaving 0 there.
                Move(db, 4, 2, 107, 0, -10, Today)
                Dim main As Main = Ui.StartMain(db)
                main.SearchStockToolStripMenuItem.PerformClick()
                Dim frm = Ui.Child(Of FrmSearchStock)(main)
                ' With no filter ticked, Show asks first. No leaves only the header row.
                ui.Answer = DialogResult.No
                frm.CmdShow.PerformClick()
                Assert.StartsWith("การไม่เลือกเงื่อนไขใดๆเลย", ui.Messages.Single())
                Assert.Equal(1, frm.fgSearch.Rows.Count)

                ui.Answer = DialogResult.Yes
                frm.CmdShow.PerformClick()
                ' Yes runs the search over everything, and BG-003 shows 0 in POSTEST.
                Assert.Equal("SS24|BG-003|B|BG-003-NAT-F|50|0|50", Grid(frm.fgSearch)(0))
                ' With ChkNotZero ticked, the zero cell shows empty. The row stays because HQ
                ' still holds 50.
                frm.ChkNotZero.Checked = True
                frm.CmdShow.PerformClick()
                Assert.Equal("SS24|BG-003|B|BG-003-NAT-F|50||50", Grid(frm.fgSearch)(0))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub StockCardShowsTheDesignsMovementsPerGoodWithTransit()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' A transfer out of branch 1 that is flagged as in transit, and its receipt in
                ' branch 2, which refers back to it through RefDocuID.
                db.Exec("INSERT INTO ICStockHD (DocuID, BrchID, DocuType, DocuTypeCode, DocuNo, TransitFlag) VALUES (100, 1, 710, 2, 'TO-0001', 1)")
                db.Exec("INSERT INTO ICStockHD (DocuID, BrchID, DocuType, DocuTypeCode, DocuNo, RefDocuID) VALUES (101, 2, 710, 1, 'D101', 100)")
                ' The receipt brings 5 of good 1 into warehouse 2 under DocuID 101, so its DocuNo
                ' is D101.
                Move(db, 1, 2, 710, 1, 5, "2024-02-01", 101)
                ' A sale of 3 from warehouse 1. The card's totals do not include it.
                Move(db, 1, 1, 107, 0, -3, "2024-02-01")
                ' A second barcode of the same good does not count its stock twice.
                db.Exec("INSERT INTO EMGoodMultiUnit (GoodID, GoodUnitID, Barcode) VALUES (1, 2, '8850000000011')")
                Dim rows As List(Of String) = Nothing
                ui.OnDialog(Of FrmStockCard)(Sub(f)
                                                 ' The lower-case "ts-001" still finds the design.
                                                 Ui.Enter(f.TxtSearch, "ts-001")
                                                 rows = Grid(f.fgStockCard)
                                                 f.Close()
                                             End Sub)
                Ui.StartMain(db).StockCardToolStripMenuItem.PerformClick()
                ' Nodes for the design and for each good carry totals: BLK-M is 10 + 5 = 15, and
                ' with WHT-L's 10 that makes 25. The transfer row shows the out document, its own
                ' D101 and the sending branch.
                Assert.Equal({"*TS-001||||25|||",
                              "*TS-001-BLK-M||||15|||",
                              "|TS-001-BLK-M|2024-01-01|ปรับปรุงสต็อก|10||CT-24010002|",
                              "|TS-001-BLK-M|2024-02-01|โอนสินค้า|5|TO-0001|D101|Transit(HQ)",
                              "*TS-001-WHT-L||||10|||",
                              "|TS-001-WHT-L|2024-01-01|ปรับปรุงสต็อก|10||CT-24010002|"}, rows)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub StockCountUploadsComparesAndPostsTheAdjustment()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "SHELF" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".TXT")
                ' Three known barcodes, one line without a count, and one unknown barcode. The
                ' fourth good of warehouse 2 is not in the file, and it ends at 0.
                IO.File.WriteAllLines(file, {"8850000000010,8", "8850000000027,12", "8850000000034,10", "not a line", "9999,1"})
                Dim frm As New FrmAdjustStock With {.MdiParent = Ui.StartMain(db)}
                ' Kept so the test can check that opening the form leaves dt_branch's first row as
                ' it was.
                Dim branch As Object = dt_branch.Rows(0)("BrchCode")
                frm.Show()
                ' The warehouse list leaves the current branch's row alone.
                Assert.Equal(branch, dt_branch.Rows(0)("BrchCode"))
                ' POSTEST is warehouse 2, the one being counted.
                frm.CmbBrch.SelectedIndex = frm.CmbBrch.FindStringExact("POSTEST")
                frm.ToolStripSave.PerformClick()
                ' The number is CT-, then the year less 2000, the two-digit month and the sequence
                ' 0001. The year part has two digits only for the years 2010 to 2099.
                Dim docNo As String = "CT-" & (Date.Today.Year - 2000) & Format(Date.Today, "MM") & "0001"
                Assert.Equal({docNo, "ยังไม่ปรับยอด", "No"}, {frm.LblDocNo.Text, frm.LblDocStatus.Text, frm.LblStatusTxtFile.Text})

                Ui.PickFile(file)
                frm.CmdUploadFile.PerformClick()
                ' Four of the five file lines are stored for the new document, which is DocuID 3.
                Assert.Equal(4, CInt(db.Scalar("SELECT COUNT(*) FROM AMStockCountTxt WHERE DocuID=3")))
                Assert.Equal("Yes", frm.LblStatusTxtFile.Text)
                Assert.Equal(4, Grid(frm.fgCountStk).Where(Function(r) Not r.StartsWith("*")).Count())
                ' A posting that fails at its last step leaves nothing behind, so the next one counts once.
                db.Exec("ALTER TABLE AMStockCountHD RENAME COLUMN AdjFlag TO AdjFlagOff")
                Assert.ThrowsAny(Of Exception)(Sub() frm.CmdAdjStk.PerformClick())
                db.Exec("ALTER TABLE AMStockCountHD RENAME COLUMN AdjFlagOff TO AdjFlag")
                frm.CmdAdjStk.PerformClick()
                ' Each posting asks before it runs, so the question appears twice. Only the second
                ' posting ends in Success.
                Assert.Equal({"บันทึกเรียบร้อย", "Success", "ต้องการปรับยอด?", "ต้องการปรับยอด?", "Success"}, ui.Messages)
                Assert.Equal("ปรับยอดแล้ว", frm.LblDocStatus.Text)
                ' Warehouse 2 now holds the counted figures, applied once: goods 1 to 4 have 8,
                ' 12, 10 and 0.
                Assert.Equal({"8", "12", "10", "0"}, Enumerable.Range(1, 4).Select(Function(g) CStr(CInt(db.Scalar("SELECT SUM(RemaQty) FROM ICStockDetail WHERE InveID=2 AND GoodID=" & g)))))
                ' Only three goods differ from their book stock. Good 3 was counted at 10, which
                ' matches its 10.
                Assert.Equal(3, CInt(db.Scalar("SELECT COUNT(*) FROM AMStockCountDiff WHERE DocuID=3")))

                ' New clears the form. Find then reloads the posted document through
                ' FrmSelectCountDoc.
                frm.ToolStripNew.PerformClick()
                Assert.Equal("", frm.LblDocNo.Text)
                ui.OnDialog(Of FrmSelectCountDoc)(Sub(d)
                                                      Ui.DoubleClick(d.fgCountDoc, 1)
                                                  End Sub)
                frm.ToolStripFind.PerformClick()
                Assert.Equal({docNo, "ปรับยอดแล้ว"}, {frm.LblDocNo.Text, frm.LblDocStatus.Text})
                ' Keeps columns 0, 2 and 6 to 8 of each row. AndAlso binds more tightly than
                ' OrElse, so the test reads as i = 0, or i = 2, or 6 ≤ i ≤ 8.
                Dim tree = Grid(frm.fgCountStk).Select(Function(r) String.Join("|", r.Split("|"c).Where(Function(x, i) i = 0 OrElse i = 2 OrElse i >= 6 AndAlso i <= 8))).ToList()
                ' Shortfalls and surpluses are grouped, with book, counted and difference columns.
                ' For example, shortfalls are 10 + 10 book against 0 + 8 counted, which is −12,
                ' and the grand total is 20 − 30 = −10.
                Assert.Equal({"สินค้าขาด|BG-003-NAT-F|10|0|-10", "สินค้าขาด|TS-001-BLK-M|10|8|-2", "*Total สินค้าขาด||20|8|-12",
                              "สินค้าเกิน|TS-001-WHT-L|10|12|2", "*Total สินค้าเกิน||10|12|2", "*Grand Total||30|20|-10"}, tree)
                ' Removes the temp file.
                IO.File.Delete(file)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub StockCountNeedsAWarehouseAndAnUploadBeforeAdjusting()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim frm As New FrmAdjustStock With {.MdiParent = Ui.StartMain(db)}
                frm.Show()
                ' Saving without a warehouse is refused. Adjusting without a saved document has
                ' nothing to post.
                frm.ToolStripSave.PerformClick()
                frm.CmdAdjStk.PerformClick()
                frm.CmbBrch.SelectedIndex = frm.CmbBrch.FindStringExact("HQ")
                ' With HQ chosen the save succeeds, but adjusting still finds nothing because no
                ' file was uploaded.
                frm.ToolStripSave.PerformClick()
                frm.CmdAdjStk.PerformClick()
                Assert.Equal({"ยังไม่ได้เลือกสาขา", "ไม่มีข้อมูลให้ปรับยอด", "บันทึกเรียบร้อย", "ไม่มีข้อมูลให้ปรับยอด"}, ui.Messages)
                ' The saved document, DocuID 3, stays unadjusted.
                Assert.False(CBool(db.Scalar("SELECT AdjFlag FROM AMStockCountHD WHERE DocuID=3")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SelectDesignSearchesByCodeAndReturnsTheDoubleClickedGood()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ui.OnDialog(Of FrmSelectDesign)(Sub(f)
                                                    ' The partial code "001" finds both TS-001 goods.
                                                    ' Double-clicking row 2 returns the second good with
                                                    ' DialogResult.OK.
                                                    Ui.Enter(f.TxtDesign, "001")
                                                    Ui.DoubleClick(f.fgDesign, 2)
                                                End Sub)
                Dim frm As New FrmSelectDesign
                Assert.Equal(DialogResult.OK, frm.ShowDialog())
                ' The dialog exposes the chosen good's ID, code, barcode and retail price.
                Assert.Equal({"2", "TS-001-WHT-L", "8850000000027", "290"}, {CStr(frm.GoodID), frm.GoodCode, frm.Barcode, CStr(frm.Retail)})
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ShelfFindGoodsListsStockedShelvesOfTheKindAsked()
        Ui.Run(Sub()
            Using db As New Db
                ' A second shelf, with NewProducts and ReservedOut both 0.
                db.Exec("INSERT INTO EMShelf (ShelfID, ShelfBarcode, ShelfTypeID, Floor, Row, Rack, Box, NewProducts, ReservedOut) VALUES (2, 'SH0002', 1, '2', 'B', '03', '04', 0, 0)")
                ' Puts 5 of good 2 on shelf 2 and takes 50 of good 3 off shelf 1, both in
                ' warehouse 1.
                Move(db, 2, 1, 710, 1, 5, "2024-02-01", 0, 2)
                Move(db, 3, 1, 107, 0, -50, "2024-02-01", 0, 1)
                Dim shelves As Func(Of DataTable, String()) = Function(dt) dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r("GoodID"), r("ShelfID"), CInt(r("SumQty")), r("Floor"), r("Row"), r("Rack"), r("Box"))).ToArray()
                Dim shelf As New Shelf
                ' Good 3 gets no row, and the repeated "2" adds no repeated rows. Good 2 is listed
                ' on shelf 1 with 50 and on shelf 2 with 5.
                Assert.Equal({"2|1|50|1|A|01|01", "2|2|5|2|B|03|04"}, shelves(shelf.FindGoods({"2", "3", "2"}, 1, False)))
                ' With True, only shelf 1 comes back, so the flag leaves shelf 2 out.
                Assert.Equal({"2|1|50|1|A|01|01"}, shelves(shelf.FindGoods({"2"}, 1, True)))
            End Using
        End Sub)
    End Sub
End Class
