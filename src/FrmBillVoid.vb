' Lets a cashier load a sale bill by its SOInvID, tick lines in fgBill, and return each ticked
' line on its own credit note, optionally handing out a replacement good on an exchange document.
' Enter in the bill box, or the search button, runs LoadBill and sets VoidedBillID, the state that
' CmdRun_Click needs before it acts. CmdRun_Click checks the ticks and inputs, then for each line
' calls InsertReturnDoc, prints it, and, when exchanging, calls InsertChangeDoc on that credit
' note and prints that too. Both insert functions clone existing header, detail and stock rows
' through SqlDataAdapter and SqlCommandBuilder on PublicVar.Conn, taking IDs from GetNewSOInvID
' and numbers from GetNewDocNo. The grid is then reloaded so the returned lines show their status.
Namespace POS
Public Class FrmBillVoid
    ''' <summary>
    ''' SOInvID of the bill shown in the grid. It is reset to 0 on each scan and set only once
    ''' LoadBill has found lines, so CmdRun_Click refuses to run while it is 0.
    ''' </summary>
    Dim VoidedBillID As Long
    ''' <summary>
    ''' Set from outside the form and read by PrintSlip on every print, so it must be filled before
    ''' CmdRun is pressed.
    ''' </summary>
    Public Printer_Slip_Name As String

    ''' <summary>
    ''' Fills fg with one row per detail line of bill SOInvID, in ListNo order. Grid row 0 is the
    ''' header, so data row n goes to grid row n + 1. A bill with no lines leaves only the header
    ''' row, which the caller treats as not found.
    ''' </summary>
    Private Sub LoadBill(ByVal SOInvID As Long, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal InveID As Long = 0)
        Dim sql As String
        sql = "Select ListNo,GoodCode,GoodQty2,GoodDiscFomula,GoodAmnt,CNNo From SOInvHD"
        sql = sql & " INNER JOIN SOInvDT ON SOInvHD.SOInvID=SOInvDT.SOInvID"
        sql = sql & " INNER JOIN EMGood ON SOInvDT.GoodID=EMGood.GoodID"
        sql = sql & " Where SOInvHD.SOInvID=" & SOInvID
        sql = sql & " Order By ListNo"
        Dim dt As DataTable = PublicVar.GetDataTable(sql, PublicVar.Conn)
        ' Dropping to the header row first clears every row of the previous bill, so no old cell
        ' survives when the new count adds blank rows.
        fg.Rows.Count = 1
        fg.Rows.Count = dt.Rows.Count + 1
        For Each dr As DataRow In dt.Rows
            fg(dt.Rows.IndexOf(dr) + 1, "No") = dr("ListNo")
            fg(dt.Rows.IndexOf(dr) + 1, "Code") = dr("GoodCode")
            fg(dt.Rows.IndexOf(dr) + 1, "Qty") = dr("GoodQty2")
            fg(dt.Rows.IndexOf(dr) + 1, "Disc") = dr("GoodDiscFomula")
            fg(dt.Rows.IndexOf(dr) + 1, "Amnt") = dr("GoodAmnt")
            ' CNNo is written by InsertReturnDoc, so a filled CNNo means the line already has a
            ' credit note. The non-empty status text makes CmdRun_Click reject that line.
            If IsDBNull(dr("CNNo")) = False Then
                fg(dt.Rows.IndexOf(dr) + 1, "Status") = "คืนสินค้า"
            Else
                fg(dt.Rows.IndexOf(dr) + 1, "Status") = ""
            End If
            ' Ticks are cleared on every load, including the reload after a run.
            fg(dt.Rows.IndexOf(dr) + 1, "Select") = False
        Next
        fg.AutoSizeCols()
    End Sub

    ''' <summary>
    ''' The next ID is the highest SOInvID plus one, so a maximum of 1500 gives 1501. Both insert
    ''' functions take it before adding their header row.
    ''' </summary>
    Private Function GetNewSOInvID() As Long
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "Select MAX(SOInvID) AS MaxID From SOInvHD"
        cmd.Connection = PublicVar.Conn
        Dim VoucherID As Long
        VoucherID = cmd.ExecuteScalar
        VoucherID = VoucherID + 1
        cmd.Dispose()
        cmd = Nothing
        Return VoucherID
    End Function

    ''' <summary>
    ''' Builds prefix, dash, the year minus 2000, the two-digit month, and a five-digit run number
    ''' that continues the highest one already used with the same start.
    ''' </summary>
    Private Function GetNewDocNo(ByVal DocPrefix As String) As String
        Dim sql As String
        Dim DocNo As String = ""
        Dim NoPrefix As String = DocPrefix & "-" & (Date.Today.Year - 2000).ToString & Format(Date.Today, "MM")
        ' Run number is the last five characters of the highest number with the prefix and this
        ' month's YYMM, whatever the document's date. The five underscores match the run.
        sql = "SELECT ISNULL(RIGHT(MAX(DocuNo), 5), 0) AS MaxRunNo"
        sql = sql & " FROM SOInvHD"
        sql = sql & " WHERE DocuNo LIKE '" & NoPrefix & "_____'"
        Dim dt As DataTable = PublicVar.GetDataTable(sql, PublicVar.Conn)
        Dim NewRunNo As Integer
        ' Val of "00041" is 41, so the new run is 42. When no number matches, ISNULL gives 0 and
        ' the run starts at 1.
        NewRunNo = CInt(Val(dt.Rows(0)("MaxRunNo")) + 1)
        Dim StrRunNo As String
        ' Pads with zeros to five characters, so 42 becomes "00042".
        StrRunNo = New String("0"c, 5 - Len(NewRunNo.ToString)) & NewRunNo.ToString
        DocNo = NoPrefix & StrRunNo
        Return DocNo
    End Function

    ''' <summary>
    ''' Needs the bill, its detail line ListNo and that line's stock row (type 107) to exist, since
    ''' each copy reads Rows(0) and fails on an empty result. It makes a credit note (type 109, Sign
    ''' -1) holding only that line, marks the bill line with the note's number and returns the new
    ''' SOInvID.
    ''' </summary>
    Public Function InsertReturnDoc(ByVal RefInvID As Long, ByVal ListNo As Integer) As Long
        Dim sql As String
        Dim ds As New DataSet
        sql = "Select * From SOInvHD Where SOInvID=" & RefInvID.ToString
        Dim da As New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        da.Fill(ds, "HD")
        ' The new row is filled column by column from the fetched row, so it starts as an exact
        ' copy and only the fields set below differ.
        Dim newhd As DataRow = ds.Tables("HD").NewRow
        Dim i As Integer
        For i = 0 To ds.Tables("HD").Columns.Count - 1
            newhd(i) = ds.Tables("HD").Rows(0)(i)
        Next
        sql = "Select * From SOInvDT"
        sql = sql & " Where SOInvID = " & RefInvID.ToString
        sql = sql & " AND ListNo=" & ListNo.ToString
        da = New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        da.Fill(ds, "DT")
        Dim newdt As DataRow = ds.Tables("DT").NewRow
        For i = 0 To ds.Tables("DT").Columns.Count - 1
            newdt(i) = ds.Tables("DT").Rows(0)(i)
        Next
        sql = "Select * From ICStockDetail"
        sql = sql & " Where DocuID = " & RefInvID.ToString
        sql = sql & " AND ListNo=" & ListNo.ToString
        ' Other documents (stock counts, transfers) share DocuID numbers with the bills.
        sql = sql & " AND DocuType=107"
        da = New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        da.Fill(ds, "IC")
        Dim newic As DataRow = ds.Tables("IC").NewRow
        For i = 0 To ds.Tables("IC").Columns.Count - 1
            newic(i) = ds.Tables("IC").Rows(0)(i)
        Next
        Dim BillDiscAmnt As Single
        Dim BillDiscPercent As Single
        ' A formula with % is a rate on the line amount ("5%" on 200.00 gives 10.00). Otherwise
        ' the line takes the bill's discount amount by its part of SumGoodAmnt (100.00 off a
        ' 580.00 bill gives a 290.00 line 50.00). Null or empty leaves both at 0.
        If IsDBNull(newhd("BillDiscFormula")) = False And newhd("BillDiscFormula") & "" <> "" Then
            If InStr(newhd("BillDiscFormula"), "%") Then
                BillDiscPercent = Val(newhd("BillDiscFormula")) / 100
                BillDiscAmnt = Math.Round(newdt("GoodAmnt") * BillDiscPercent, 2)
            Else
                BillDiscPercent = Val(newhd("BillDiscFormula"))
                BillDiscAmnt = Math.Round(newhd("BillDiscAmnt") * newdt("GoodAmnt") / newhd("SumGoodAmnt"), 2)
            End If
        End If
        ' The ID and number are taken just before the rows are written, so the later Update calls
        ' insert under these values.
        Dim NewSOInvID As Long = GetNewSOInvID()
        Dim NewDocNo As String = GetNewDocNo("CN")
        newhd("SOInvID") = NewSOInvID
        newhd("PostID") = DBNull.Value
        newhd("DocuDate") = DTRtnDate.Value
        newhd("DocuNo") = NewDocNo
        newhd("CreditEndDate") = DTRtnDate.Value
        newhd("SumIncludeAmnt") = newdt("GoodAmnt")
        newhd("SumExcludeAmnt") = 0
        newhd("SumGoodAmnt") = newdt("GoodAmnt")
        ' Amounts include 7% VAT and are split at 100/107 for the base and 7/107 for the VAT. A
        ' 290.00 line with a 50.00 discount nets 240.00, a base of 224.30 and VAT of 15.70.
        newhd("BaseDiscAmnt") = Math.Round(BillDiscAmnt * (100 / 107), 2)
        newhd("BillDiscAmnt") = BillDiscAmnt
        newhd("BillAftrDiscAmnt") = Math.Round((newhd("SumGoodAmnt") - BillDiscAmnt) * (100 / 107), 2)
        newhd("AftrAdvnAmnt") = newhd("BillAftrDiscAmnt")
        newhd("TotaBaseAmnt") = Math.Round((newhd("SumGoodAmnt") * (100 / 107)) - (BillDiscAmnt * (100 / 107)), 2)
        newhd("VATAmnt") = Math.Round((newhd("SumGoodAmnt") - BillDiscAmnt) * (7 / 107), 2)
        newhd("NetAmnt") = newhd("SumGoodAmnt") - BillDiscAmnt
        newhd("RefNo") = ds.Tables("HD").Rows(0)("DocuNo")
        newhd("DueDate") = DTRtnDate.Value
        newhd("DocuType") = 109
        newhd("InvNo") = newhd("DocuNo")
        newhd("InvDate") = DTRtnDate.Value
        newhd("RemaAmnt") = newhd("SumGoodAmnt") - BillDiscAmnt
        newhd("LastInvAmnt") = ds.Tables("HD").Rows(0)("BillAftrDiscAmnt")
        ' This is the bill's after-discount base less this note's. A 1000.00 bill and a 224.30
        ' note give 775.70, so ResvAmnt1 below comes back to the note's 224.30.
        newhd("CurrentInvAmnt") = Math.Round(ds.Tables("HD").Rows(0)("BillAftrDiscAmnt") - newhd("BillAftrDiscAmnt"), 2)
        newhd("LastInvNo") = ds.Tables("HD").Rows(0)("DocuNo")
        newhd("LastInvDate") = ds.Tables("HD").Rows(0)("DocuDate")
        newhd("Sign") = -1
        newhd("ResvAmnt1") = newhd("LastInvAmnt") - newhd("CurrentInvAmnt")
        newhd("CreditStartDate") = DTRtnDate.Value
        newhd("ComName") = PublicVar.GetComputerName()
        newhd("Savetime") = Date.Now
        ' The fetched bill row stays Unchanged, so Update later writes only this added row as an
        ' INSERT.
        ds.Tables("HD").Rows.Add(newhd)
        newdt("SoInvID") = NewSOInvID
        newdt("ListNo") = 1
        newdt("GoodStockRate1") = 1
        newdt("ContactName") = DBNull.Value
        newdt("District") = DBNull.Value
        newdt("PostCode") = 0
        newdt("Tel") = 0
        newdt("Fax") = 0
        newdt("GoodPrice1") = 0
        newdt("StockFlag") = 1
        newdt("DocuType") = 109
        newdt("RefeNo") = ds.Tables("HD").Rows(0)("DocuNo")
        newdt("RefID") = RefInvID
        newdt("RefListNo") = ListNo
        newdt("RefeDocuType") = 107
        ds.Tables("DT").Rows.Add(newdt)
        newic("DocuType") = 109
        ' The stock quantity takes the opposite sign of the bill's row, so 2 becomes -2.
        newic("RemaQty") = newic("RemaQty") * -1
        newic("DocuDate") = DTRtnDate.Value
        newic("DocuNo") = newhd("DocuNo")
        newic("DocuID") = NewSOInvID
        newic("SaveTime") = Date.Now
        ds.Tables("IC").Rows.Add(newic)
        'Update Data
        sql = "Select * From SOInvHD Where SOInvID=" & RefInvID.ToString
        da = New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        Dim cb As New SqlClient.SqlCommandBuilder(da)
        da.Update(ds, "HD")
        sql = "Select * From SOInvDT"
        sql = sql & " Where SOInvID = " & RefInvID.ToString
        sql = sql & " AND ListNo=" & ListNo.ToString
        da = New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        cb = New SqlClient.SqlCommandBuilder(da)
        da.Update(ds, "DT")
        ' "0<>0" matches no rows and serves only to give the builder the ICStockDetail schema.
        sql = "Select * From ICStockDetail Where 0<>0"
        da = New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        cb = New SqlClient.SqlCommandBuilder(da)
        da.Update(ds, "IC")
        ' This runs after the inserts. The CNNo it writes is what LoadBill reads as the returned
        ' status, so the same line cannot be returned twice.
        Dim cmd As New SqlClient.SqlCommand
        sql = "UPDATE SOInvDT"
        sql = sql & " SET CNNo='" & NewDocNo & "'"
        sql = sql & " Where SOInvID=" & RefInvID
        sql = sql & " AND ListNo=" & ListNo
        cmd.Connection = PublicVar.Conn
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        ds.Dispose()
        cb.Dispose()
        da.Dispose()
        cmd.Dispose()
        Return NewSOInvID
    End Function

    ''' <summary>
    ''' Later code reads and writes cells only by these column names, so renaming one breaks
    ''' LoadBill and CmdRun_Click.
    ''' </summary>
    Private Sub FrmBillVoid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fgBill.Rows.Count = 1
        fgBill.Cols.Count = 7
        fgBill.Cols(0).Name = "No"
        fgBill.Cols(1).Name = "Code"
        fgBill.Cols(2).Name = "Qty"
        fgBill.Cols(3).Name = "Disc"
        fgBill.Cols(4).Name = "Amnt"
        fgBill.Cols(5).Name = "Status"
        fgBill.Cols(6).Name = "Select"
        fgBill.Cols("No").Caption = "No"
        fgBill.Cols("Code").Caption = "Code"
        fgBill.Cols("Qty").Caption = "Qty"
        fgBill.Cols("Disc").Caption = "Discount"
        fgBill.Cols("Amnt").Caption = "Amount"
        fgBill.Cols("Status").Caption = "Status"
        fgBill.Cols("Select").Caption = ""
        fgBill.Cols("Qty").Format = "n0"
        fgBill.Cols("Amnt").Format = "n2"
        ' A line is picked by ticking it.
        fgBill.Cols("Select").DataType = GetType(Boolean)
        fgBill.AutoSizeCols()
        ' Sets the exchange inputs to match the checkbox's starting state.
        ChkChange_CheckedChanged(sender, e)
        ' The designer leaves an old date here; a return is dated today unless changed.
        DTRtnDate.Value = Date.Today
    End Sub

    ''' <summary>
    ''' Only Enter acts. Other keys just type into the box.
    ''' </summary>
    Private Sub TxtBarcodeScan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBarcodeScan.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub
        ' The bill number is the bill's SOInvID.
        VoidedBillID = 0
        ' LoadBill runs only for numeric text, so CLng below cannot fail on letters.
        If IsNumeric(TxtBarcodeScan.Text) Then LoadBill(TxtBarcodeScan.Text, fgBill, 0)
        ' Non-numeric text or a bill with no lines clears the grid and shows an error, leaving
        ' VoidedBillID at 0.
        If Not IsNumeric(TxtBarcodeScan.Text) OrElse fgBill.Rows.Count < 2 Then
            fgBill.Rows.Count = 1
            MsgBox("ไม่พบเลขที่บิล", MsgBoxStyle.Critical)
            Exit Sub
        End If
        VoidedBillID = CLng(TxtBarcodeScan.Text)
    End Sub

    Private Sub CmdSearchRefNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearchRefNo.Click
        ' Reuses the Enter path by passing a built Enter key press.
        TxtBarcodeScan_KeyPress(sender, New KeyPressEventArgs(Chr(13)))
    End Sub

    ''' <summary>The good given in exchange is picked only for an exchange.</summary>
    Private Sub ChkChange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkChange.CheckedChanged
        TxtNewGoodBarcode.Enabled = ChkChange.Checked
        TxtNewGoodDisc.Enabled = ChkChange.Checked
        CmdSearchChangeGood.Enabled = ChkChange.Checked
    End Sub

    ''' <summary>
    ''' When the good is not found, the labels keep the previous good. CmdRun_Click later parses
    ''' LblNewGoodID and LblNewGoodRetail, so these labels carry the exchange choice.
    ''' </summary>
    Private Sub ShowNewGood(ByVal Good As Goods)
        If Not Good.Found Then
            MsgBox("ไม่พบรหัสสินค้า", MsgBoxStyle.Critical)
            Exit Sub
        End If
        LblNewGoodID.Text = Good.GetGoodData("GoodID")
        LblNewGoodCode.Text = Good.GetGoodData("GoodCode")
        LblNewGoodRetail.Text = Format(Good.GetGoodData("GoodPrice1"), "n2")
    End Sub

    Private Sub TxtNewGoodBarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNewGoodBarcode.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub
        ' The barcode is trimmed so stray spaces from a scanner don't stop the lookup.
        ShowNewGood(New Goods(TxtNewGoodBarcode.Text.Trim))
    End Sub

    Private Sub CmdSearchChangeGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearchChangeGood.Click
        Dim Frm As New FrmSelectGood
        ' Single selection, so Barcode(0) is the only good picked.
        Frm.Multi = False
        If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then ShowNewGood(New Goods(Frm.Barcode(0)))
    End Sub

    ''' <summary>
    ''' Returns each ticked line of the loaded bill on its own credit note; an exchange (one line)
    ''' also hands out the new good on an exchange document.
    ''' </summary>
    Private Sub CmdRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRun.Click
        ' Holds grid row indexes. The loop starts at 1 to skip the header row.
        Dim Lines As New List(Of Integer)
        For r As Integer = 1 To fgBill.Rows.Count - 1
            If fgBill(r, "Select") = True Then Lines.Add(r)
        Next
        If VoidedBillID = 0 OrElse Lines.Count = 0 Then
            MsgBox("ยังไม่ได้เลือกรายการ", MsgBoxStyle.Critical)
        ElseIf Lines.Exists(Function(r) fgBill(r, "Status") <> "") Then
            MsgBox("รายการนี้คืนสินค้าไปแล้ว", MsgBoxStyle.Critical)
        ElseIf ChkChange.Checked AndAlso (Lines.Count > 1 OrElse Not IsNumeric(LblNewGoodID.Text)) Then
            MsgBox("เปลี่ยนสินค้าได้ครั้งละหนึ่งรายการ และต้องเลือกสินค้าที่เปลี่ยน", MsgBoxStyle.Critical)
        ElseIf ChkChange.Checked AndAlso Not (TxtNewGoodDisc.Text.Trim = "" OrElse (IsNumeric(TxtNewGoodDisc.Text) AndAlso Val(TxtNewGoodDisc.Text) >= 0 AndAlso Val(TxtNewGoodDisc.Text) <= 100)) Then
            MsgBox("ส่วนลดต้องเป็นตัวเลข 0 ถึง 100", MsgBoxStyle.Critical)
        ElseIf PublicFunction.ChkLockDate(DTRtnDate.Value) Then
            MsgBox("ไม่สามารถบันทึกตามวันที่เลือกได้ เนื่องจากปิดงวดไปแล้ว", MsgBoxStyle.Critical)
        Else
            For Each r As Integer In Lines
                ' The grid's No column holds the bill's ListNo, which picks the detail and stock
                ' rows to copy.
                Dim CNID As Long = InsertReturnDoc(VoidedBillID, fgBill(r, "No"))
                PrintSlip(CNID)
                ' The exchange is built from the credit note just made, using the good and retail
                ' price in the labels and the typed discount.
                If ChkChange.Checked Then PrintSlip(InsertChangeDoc(CNID, CLng(LblNewGoodID.Text), CSng(LblNewGoodRetail.Text), Val(TxtNewGoodDisc.Text)))
            Next
            ' Reloading shows the new status on returned lines and clears the ticks.
            LoadBill(VoidedBillID, fgBill)
            MsgBox("Success", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Prints document SOInvID on the slip printer the sale screen handed in, as the sale screen
    ''' prints a bill's slip; with no printer handed in nothing is printed.
    ''' </summary>
    Private Sub PrintSlip(ByVal SOInvID As Long)
        ' With no printer name, the report is never loaded.
        If Printer_Slip_Name = "" Then Exit Sub
        Dim POSOpt As New POSOption
        Dim cryRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' The report file is chosen by adding the brand from POSOption to the name.
        cryRpt.Load(Application.StartupPath & "\Report\POS_Slip" & POSOpt.Print_Slip_Brand.Trim() & ".rpt")
        Dim crConnectionInfo As New CrystalDecisions.Shared.ConnectionInfo
        crConnectionInfo.ServerName = PublicVar.dbServer
        crConnectionInfo.DatabaseName = PublicVar.dbName
        crConnectionInfo.UserID = PublicVar.dbUser
        crConnectionInfo.Password = PublicVar.dbPass
        ' Every table gets the program's connection, so the slip reads from the configured server.
        For Each CrTable As CrystalDecisions.CrystalReports.Engine.Table In cryRpt.Database.Tables
            Dim crtableLogoninfo As CrystalDecisions.Shared.TableLogOnInfo = CrTable.LogOnInfo
            crtableLogoninfo.ConnectionInfo = crConnectionInfo
            CrTable.ApplyLogOnInfo(crtableLogoninfo)
        Next
        cryRpt.PrintOptions.PrinterName = Printer_Slip_Name
        ' The report reads the document through its SOInvID parameter.
        cryRpt.SetParameterValue("SOInvID", SOInvID)
        cryRpt.SetParameterValue("CopyDoc", 0)
        cryRpt.SetParameterValue("ExceptGrade", 0)
        cryRpt.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Copies the one-line credit note CNID into an exchange document (DocuType 115, CH-YYMM#####,
    ''' Sign 1) that hands out good NewGoodID instead, at Retail less DiscPercent %, with a stock row
    ''' taking that good out. Returns the new SOInvID.
    ''' </summary>
    Public Function InsertChangeDoc(ByVal CNID As Long, ByVal NewGoodID As Long, ByVal Retail As Single, ByVal DiscPercent As Single) As Long
        Dim sql As String
        Dim ds As New DataSet
        Dim i As Integer
        Dim NewID As Long = GetNewSOInvID()
        Dim NewDocNo As String = GetNewDocNo("CH")
        Dim Good As New Goods(NewGoodID)
        ' Retail 250.00 with a 10% discount gives Amnt 225.00, a base of 210.28 and VAT of 14.72.
        Dim Amnt As Double = Math.Round(Retail * (100 - DiscPercent) / 100, 2)
        Dim Base As Double = Math.Round(Amnt * 100 / 107, 2)
        ' Copies from the credit note, whose single detail line and stock row are read as Rows(0).
        ' Each adapter keeps its own builder, so the same adapters write the rows below.
        sql = "SELECT * FROM SOInvHD WHERE SOInvID=" & CNID
        Dim daHD As New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        Dim cbHD As New SqlClient.SqlCommandBuilder(daHD)
        daHD.Fill(ds, "HD")
        Dim newhd As DataRow = ds.Tables("HD").NewRow
        For i = 0 To ds.Tables("HD").Columns.Count - 1
            newhd(i) = ds.Tables("HD").Rows(0)(i)
        Next
        sql = "SELECT * FROM SOInvDT WHERE SOInvID=" & CNID
        Dim daDT As New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        Dim cbDT As New SqlClient.SqlCommandBuilder(daDT)
        daDT.Fill(ds, "DT")
        Dim newdt As DataRow = ds.Tables("DT").NewRow
        For i = 0 To ds.Tables("DT").Columns.Count - 1
            newdt(i) = ds.Tables("DT").Rows(0)(i)
        Next
        ' Type 109 restricts the stock row to the one InsertReturnDoc wrote for this note.
        sql = "SELECT * FROM ICStockDetail WHERE DocuType=109 AND DocuID=" & CNID
        Dim daIC As New SqlClient.SqlDataAdapter(sql, PublicVar.Conn)
        Dim cbIC As New SqlClient.SqlCommandBuilder(daIC)
        daIC.Fill(ds, "IC")
        Dim newic As DataRow = ds.Tables("IC").NewRow
        For i = 0 To ds.Tables("IC").Columns.Count - 1
            newic(i) = ds.Tables("IC").Rows(0)(i)
        Next
        ' Fields not set here, such as dates, customer and RefNo, stay as copied from the credit
        ' note.
        newhd("SOInvID") = NewID
        newhd("DocuNo") = NewDocNo
        newhd("InvNo") = NewDocNo
        newhd("DocuType") = 115
        newhd("Sign") = 1
        newhd("SumIncludeAmnt") = Amnt
        newhd("SumGoodAmnt") = Amnt
        newhd("NetAmnt") = Amnt
        newhd("RemaAmnt") = Amnt
        newhd("BillAftrDiscAmnt") = Base
        newhd("AftrAdvnAmnt") = Base
        newhd("TotaBaseAmnt") = Base
        newhd("VATAmnt") = Amnt - Base
        newhd("BillDiscFormula") = DBNull.Value
        newhd("BaseDiscAmnt") = 0
        newhd("BillDiscAmnt") = 0
        ' Nothing is paid or rounded on the exchange, and the bill's coupon stays with the bill.
        newhd("RoundingAmnt") = 0
        newhd("CashAmnt") = 0
        newhd("ChangeAmnt") = 0
        newhd("CouponAmnt") = 0
        newhd("CouponCode") = DBNull.Value
        ds.Tables("HD").Rows.Add(newhd)
        newdt("SOInvID") = NewID
        ' The line keeps ListNo 1 and the back-references copied from the note, but carries the
        ' new good.
        newdt("GoodID") = NewGoodID
        newdt("GoodName") = Good.GetGoodData("GoodName1")
        newdt("GoodGradeID") = Good.GetGoodData("GoodGradeID")
        newdt("GoodPrice2") = Retail
        newdt("GoodAmnt") = Amnt
        newdt("GoodDiscAmnt") = Retail - Amnt
        newdt("GoodDiscFomula") = DiscPercent & "%"
        newdt("TotaExcludeAmnt") = Base
        newdt("DocuType") = 115
        ds.Tables("DT").Rows.Add(newdt)
        newic("DocuID") = NewID
        newic("DocuNo") = NewDocNo
        newic("GoodID") = NewGoodID
        newic("GoodName") = Good.GetGoodData("GoodName1")
        newic("GoodGradeID") = Good.GetGoodData("GoodGradeID")
        newic("GoodPrice2") = Retail
        newic("GoodAmnt") = Amnt
        newic("GoodDiscAmnt") = Retail - Amnt
        newic("GoodDiscFormula") = DiscPercent & "%"
        newic("VatAmnt") = Amnt - Base
        newic("DocuType") = 115
        ' The note's quantity flips sign again, so it matches the bill's stock row: -2 becomes 2.
        newic("RemaQty") = newic("RemaQty") * -1
        newic("SaveTime") = Date.Now
        ds.Tables("IC").Rows.Add(newic)
        ' The header is written first, then the detail and stock rows. Each adapter inserts only
        ' its added row.
        daHD.Update(ds, "HD")
        daDT.Update(ds, "DT")
        daIC.Update(ds, "IC")
        Return NewID
    End Function

End Class
End Namespace
