Imports System.Windows.Forms
Imports POS

' รับ-คืนสินค้า: receiving transfer 1001 (HQ to POSTEST, 5 + 2 pieces) through the web API stand-in
' and directly, the document finder, RTV documents 1002/1003, the update check and GETGOODSDETAIL.
<Collection("Database")>
Public Class TransferTests
    ''' <summary>
    ''' Opens the receive-goods screen from Main's menu and returns it; Ui.Child uses Single, so
    ''' this throws if the click left no such MDI child open, or more than one.
    ''' </summary>
    Private Shared Function OpenRecvGoods(ByVal main As Main) As FrmICRecvGoods
        main.TransferInToolStripMenuItem.PerformClick()
        Return Ui.Child(Of FrmICRecvGoods)(main)
    End Function

    ''' <summary>
    ''' Receives document 1001 by the full path a user takes: load it, pick the correct-quantity
    ''' choice, set the date that PermitDate is later checked against, and press receive. The Yes/No
    ''' question that follows gets the harness's default Yes.
    ''' </summary>
    Private Shared Sub Receive(ByVal frm As FrmICRecvGoods)
        Ui.Enter(frm.TxtSearchDocNo, "1001")
        frm.OptQtyCorrect.Checked = True
        frm.TxtTrfInDate.Value = #2/5/2024#
        frm.CmdTrfIn.PerformClick()
    End Sub

    <Fact>
    Public Sub ReceivesATransferThroughTheApi()
        ' Ui.Run runs the body on the one UI thread. The Using disposes ui first, closing every
        ' open form, and then api and db, because Using disposes its resources in reverse order.
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                Dim frm As FrmICRecvGoods = OpenRecvGoods(api.StartMain(db))
                Ui.Enter(frm.TxtSearchDocNo, "1001")
                ' Before receipt the label shows the pending status, the same text that a cancel
                ' brings back.
                Assert.Equal("รอโอน", frm.LblDocStatus.Text)
                Assert.Equal("INV-24020001", frm.LstInvNo.Items(0))
                Assert.Equal("7", frm.fgTrfItem(3, "GoodQty"))

                Receive(frm)
                ' Exactly two boxes come up: the confirmation question, answered Yes, and then the
                ' success message. Any other box, such as an API failure, would make this
                ' comparison fail.
                Assert.Equal({"ต้องการโอนสินค้าเข้าหน้าร้าน", "รับสินค้าสำเร็จ"}, ui.Messages)
                Assert.Equal("โอนของแล้ว", frm.LblDocStatus.Text)
                Assert.Equal("7", frm.LblQtyIn.Text)
                Assert.True(frm.CmdCancelTrfIn.Enabled)
                Assert.Equal("Y", db.Scalar("SELECT DocuStatus FROM ICStockHD WHERE DocuID=1001"))
                Assert.True(CBool(db.Scalar("SELECT QtyCorrect FROM ICStockHD WHERE DocuID=1001")))
                Assert.Equal(#2/5/2024#, db.Scalar("SELECT PermitDate FROM ICStockHD WHERE RefDocuID=1001 AND DocuTypeCode=1 AND BrchID=2"))
                ' Receiving moves all 7 pieces (5 + 2) into stock detail for BrchID 2, the branch
                ' that Ui.StartMain renames after this computer.
                Assert.Equal(7, CInt(db.Scalar("SELECT SUM(RemaQty) FROM ICStockDetail WHERE DocuType=710 AND DocuTypeCode=1 AND InveID=2")))
                Assert.Equal(0, CInt(db.Scalar("SELECT SUM(GoodRemaQty2) FROM ICStockTransfer WHERE DocuID=1001")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub CancelsAReceiptThroughTheApi()
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                Dim frm As FrmICRecvGoods = OpenRecvGoods(api.StartMain(db))
                Receive(frm)
                frm.CmdCancelTrfIn.PerformClick()
                Assert.Contains("ยกเลิกเรียบร้อย", ui.Messages)
                Assert.Equal("รอโอน", frm.LblDocStatus.Text)
                ' A cancel deletes the receiving header and its stock detail rows rather than only
                ' marking them.
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM ICStockHD WHERE RefDocuID=1001")))
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM ICStockDetail WHERE DocuType=710 AND DocuTypeCode=1")))
                Assert.Equal(7, CInt(db.Scalar("SELECT SUM(GoodRemaQty2) FROM ICStockTransfer WHERE DocuID=1001")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub RefusesUnknownAndForeignDocumentsAMissingChoiceAndAnEarlyDate()
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                Dim frm As FrmICRecvGoods = OpenRecvGoods(api.StartMain(db))
                ' "abc" and "999" each give the same not-found message. 1002 loads but is refused
                ' as belonging to another branch. 1001 loads cleanly and stays on the form for the
                ' clicks that follow.
                Ui.Enter(frm.TxtSearchDocNo, "abc")
                Ui.Enter(frm.TxtSearchDocNo, "999")
                Ui.Enter(frm.TxtSearchDocNo, "1002")
                Ui.Enter(frm.TxtSearchDocNo, "1001")
                ' The first click has no quantity choice made. The second click has a choice but a
                ' date earlier than the one Receive uses, so the date check refuses it.
                frm.CmdTrfIn.PerformClick()
                frm.OptQtyMissed.Checked = True
                frm.TxtTrfInDate.Value = #1/31/2024#
                frm.CmdTrfIn.PerformClick()
                Assert.Equal({"ไม่พบเอกสาร", "ไม่พบเอกสาร", "เอกสารนี้ไม่ตรงกับสาขาที่ระบุ <HQ>",
                              "ยังไม่ได้เลือกความถูกต้องของจำนวนสินค้า", "วันที่โอนเข้ามาก่อนวันที่ยิงออก ไม่สามารถบันทึกได้"}, ui.Messages)
                ' None of the five refusals wrote a receiving header.
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM ICStockHD WHERE RefDocuID=1001")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub BranchGroupsThatIssueInvoicesNeedOne()
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                ' Every branch group is made to issue invoices and 1001 loses its invoice
                ' reference, so loading it shows the no-invoice label and leaves receiving
                ' disabled.
                db.Exec("UPDATE EMBrchGroup SET InvIssue=1")
                db.Exec("UPDATE ICStockHD SET AccDocRefNo=NULL WHERE DocuID=1001")
                Dim frm As FrmICRecvGoods = OpenRecvGoods(api.StartMain(db))
                Ui.Enter(frm.TxtSearchDocNo, "1001")
                Assert.True(frm.LblNoInv.Visible)
                Assert.False(frm.CmdTrfIn.Enabled)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ShowsTheApisRefusalAndALostConnection()
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                Dim frm As FrmICRecvGoods = OpenRecvGoods(api.StartMain(db))
                ' With POS access taken from the users, the API refuses the first receipt.
                ' Messages(0) is that attempt's confirmation and Messages(1) its failure.
                db.Exec("UPDATE security_users SET POS=0")
                Receive(frm)
                ' The second receipt is aimed at a loopback port, so it fails to connect. Its
                ' confirmation and connection error become Messages(2) and Messages(3).
                api_url = "http://127.0.0.1:9/index.php"
                Receive(frm)
                Assert.Equal("รับสินค้าไม่สำเร็จ" & vbCrLf & "Invalid username or apikey", ui.Messages(1))
                Assert.StartsWith("เกิดปัญหาการเชื่อมต่อ" & vbCrLf & "{""status"":""Failed""", ui.Messages(3))
                ' Neither failed attempt changes the document's status.
                Assert.Equal("N", db.Scalar("SELECT DocuStatus FROM ICStockHD WHERE DocuID=1001"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub FindsDocumentsByStatusAndRefusesOnesAwaitingACreditNote()
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                db.Exec("UPDATE ICStockHD SET TransitFlag=1 WHERE DocuID=1001")
                db.Exec("UPDATE EMBrchGroup SET InvIssue=1")
                Dim frm As FrmICRecvGoods = OpenRecvGoods(api.StartMain(db))
                Dim listed As New List(Of Integer)
                ' The handler runs when CmdFind opens the finder. It counts the rows under two
                ' status filters (less the header row) and then picks row 1, which loads 1001.
                ' After CNFlag changes, it lists all documents and picks row 1 again, which draws
                ' the only message.
                ui.OnDialog(Of FrmICFindDocIn)(
                    Sub(f)
                        f.OptTrfOK.Checked = True
                        listed.Add(f.fgFincDoc.Rows.Count - 1)
                        f.OptNotTrf.Checked = True
                        listed.Add(f.fgFincDoc.Rows.Count - 1)
                        Ui.DoubleClick(f.fgFincDoc, 1)
                        db.Exec("UPDATE ICStockHD SET CNFlag='Y' WHERE DocuID=1001")
                        f.OptAll.Checked = True
                        Ui.DoubleClick(f.fgFincDoc, 1)
                    End Sub)
                frm.CmdFind.PerformClick()
                Assert.Equal({0, 1}, listed)
                Assert.Equal({"เอกสารใบนี้ยังไม่ถูกเปิดลดหนี้ ไม่สามารถกดรับสินค้าได้"}, ui.Messages)
                ' The refused second pick leaves the form on the document that the first pick
                ' loaded.
                Assert.Equal("BOXO-24020001", frm.LblDocNo.Text)
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' Loads 1001 into the by-one screen and receives it with no quantity choice, which this screen
    ''' does not ask for.
    ''' </summary>
    Private Shared Function OpenByOne(ByVal main As Main) As FrmICRecvGoods_By_One
        main.TransferInByOneToolStripMenuItem.PerformClick()
        Dim frm As FrmICRecvGoods_By_One = Ui.Child(Of FrmICRecvGoods_By_One)(main)
        Ui.Enter(frm.TxtSearchDocNo, "1001")
        frm.TxtTrfInDate.Value = #2/6/2024#
        frm.CmdTrfIn.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub ReceivesByOneDirectly()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim frm As FrmICRecvGoods_By_One = OpenByOne(Ui.StartMain(db))
                Assert.Contains("บันทึกเรียบร้อย", ui.Messages)
                Assert.Equal("โอนของแล้ว", frm.LblDocStatus.Text)
                Assert.Equal("2", frm.fgTrfItem(1, "Qty"))
                Assert.Equal(#2/6/2024#, db.Scalar("SELECT PermitDate FROM ICStockHD WHERE RefDocuID=1001 AND DocuTypeCode=1 AND BrchID=2"))
                Assert.Equal(7, CInt(db.Scalar("SELECT SUM(RemaQty) FROM ICStockDetail WHERE DocuType=710 AND DocuTypeCode=1 AND InveID=2")))
                ' A second box of the month, received after a search that found nothing, takes the
                ' next number.
                db.Exec("INSERT INTO ICStockHD (DocuID, BrchID, DocRefID, BoxNo, DocuType, DocuTypeCode, DocuDate, DocuNo, StockFlag, TransferFlag, DocuStatus) VALUES (1100, 1, 1, 2, 710, 2, '2024-02-01', 'BOXO-24020002', -1, 'N', 'N')")
                db.Exec("INSERT INTO ICStockTransfer (DocuID, ListNo, GoodID, GoodUnitID2, GoodQty2, GoodRemaQty2, GoodStockRemaQty) VALUES (1100, 1, 2, 1, 3, 3, 3)")
                Ui.Enter(frm.TxtSearchDocNo, "1100")
                Ui.Enter(frm.TxtSearchDocNo, "999")
                frm.CmdTrfIn.PerformClick()
                ' The receiving number takes its year and month from today's date, not from the
                ' document date, and counts up within that month: 0001 for 1001, then 0002 for
                ' 1100.
                Dim yymm As String = Format(Date.Today, "yyMM")
                Assert.Equal({"BOXI-" & yymm & "0001", "BOXI-" & yymm & "0002"}, {CStr(db.Scalar("SELECT AppvDocuNo FROM ICStockHD WHERE RefDocuID=1001")), CStr(db.Scalar("SELECT AppvDocuNo FROM ICStockHD WHERE RefDocuID=1100"))})
                Assert.Equal("BOXO-24020002", frm.LblDocNo.Text)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub CancelsAByOneReceiptDirectly()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim frm As FrmICRecvGoods_By_One = OpenByOne(Ui.StartMain(db))
                frm.CmdCancelTrfIn.PerformClick()
                Assert.Contains("ยกเลิกเรียบร้อย", ui.Messages)
                Assert.Equal("รอโอน", frm.LblDocStatus.Text)
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM ICStockHD WHERE RefDocuID=1001")))
                ' Cancelling also resets the source document's TransferFlag to N.
                Assert.Equal("N", db.Scalar("SELECT TransferFlag FROM ICStockHD WHERE DocuID=1001"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ScansBarcodesIntoTheByOneGrid()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                main.TransferInByOneToolStripMenuItem.PerformClick()
                Dim frm As FrmICRecvGoods_By_One = Ui.Child(Of FrmICRecvGoods_By_One)(main)
                ' A full barcode adds a line with quantity 1. The three-digit code is rejected
                ' with one message and adds nothing.
                Ui.Enter(frm.TxtBarcode, "8850000000010")
                Ui.Enter(frm.TxtBarcode, "885")
                Assert.Equal("TS-001-BLK-M", frm.fgTrfItem(1, "GoodCode"))
                Assert.Equal(1, frm.fgTrfItem(1, "Qty"))
                Assert.Equal({"บาร์โค้ดไม่ถูกต้อง"}, ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ShowsAndPrintsAnRtvDocument()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                main.TransferOutToolStripMenuItem.PerformClick()
                Dim frm As FrmICRTV = Ui.Child(Of FrmICRTV)(main)
                ' The finder's handler picks row 1, which loads RTV document BOXR-0001. The print
                ' check below shows it is DocuID 1002.
                ui.OnDialog(Of FrmSelectRTVDoc)(
                    Sub(f)
                        Ui.DoubleClick(f.fgRTVDoc, 1)
                    End Sub)
                frm.CmdFind.PerformClick()
                Assert.Equal("BOXR-0001", frm.LblDocNo.Text)
                Assert.Equal("รอรับของ", frm.LblStatus.Text)
                Assert.Equal("TS-001-WHT-L", frm.fgRTVItem(1, "GoodCode"))

                Dim printed As New List(Of String)
                ' Each report window records its report name and document and is closed, so the
                ' print click returns. Exactly one report, TrfDoc for 1002, is opened.
                ui.OnDialog(Of FrmShowReport)(
                    Sub(f)
                        printed.Add(f.RptName & " " & CStr(f.DocuID))
                        f.Close()
                    End Sub)
                frm.CmdPrint.PerformClick()
                Assert.Equal({"TrfDoc 1002"}, printed)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub TheStatusBarTellsOfANewVersion()
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                ' A higher version is written before Main starts, so the status bar item shows at
                ' startup. Lowering it afterwards makes HasNewVer false.
                IO.File.WriteAllText(api.VersionFile, "1.0.1.0")
                Dim main As Main = api.StartMain(db)
                Assert.True(main.StatusNewVersion.Visible)
                main.StatusNewVersion.PerformClick()
                IO.File.WriteAllText(api.VersionFile, "1.0.0.0")
                Assert.False(main.HasNewVer())
                ' The click on the status item brings up this one message and no other box.
                Assert.Equal({"ไม่พบโปรแกรมสำหรับ Update POS"}, ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub GetsGoodsDetailsThroughTheApi()
        Ui.Run(Sub()
            Using db As New Db, api As New Api(db), ui As New Ui
                api.StartMain(db)
                Dim good As DataTable = New Products().GetProductData("8850000000010")
                Assert.Equal("TS-001-BLK-M", good.Rows(0)("GoodCode"))
                Assert.Equal(0, New Products().GetProductData("nothing").Rows.Count)
                Assert.Equal({"ไม่พบสินค้า nothing"}, ui.Messages)
            End Using
        End Sub)
    End Sub
End Class
