' Sets up and fills the POS sale grid and works out the bill totals, and gives the next invoice ID
' and document number from SOInvHD. Setgrid names the 35 columns that InsertToGrid and CalUpdate
' address by name, so it must run before any row is added. InsertToGrid reads the good, its grade,
' the inventory's first location and any promotion, then appends one row. CalUpdate then walks
' every row and fills the shared SO totals, the bill discount, the rounding and the labels. Call
' it after each change to the rows.
Imports System.Data.SqlClient

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    Private Sub Setgrid()
        ' Cutting the grid to one row leaves only the fixed header row, so the first sale line
        ' lands at row 1.
        fgSaleRow.Rows.Count = 1
        fgSaleRow.Cols.Count = 35

        fgSaleRow.Clear()
        ' These names are the keys used by fg(r, "Qty") and similar calls in InsertToGrid and
        ' CalUpdate, so renaming one here breaks those lookups.
        fgSaleRow.Cols(0).Name = "ID"
        fgSaleRow.Cols(1).Name = "Item"
        fgSaleRow.Cols(2).Name = "FromPrice"
        fgSaleRow.Cols(3).Name = "Grade"
        fgSaleRow.Cols(4).Name = "Barcode"
        fgSaleRow.Cols(5).Name = "Code"
        fgSaleRow.Cols(6).Name = "Name"
        fgSaleRow.Cols(7).Name = "Qty"
        fgSaleRow.Cols(8).Name = "Price"
        fgSaleRow.Cols(9).Name = "Discount"
        fgSaleRow.Cols(10).Name = "NetPrice"
        fgSaleRow.Cols(11).Name = "UnitID"
        fgSaleRow.Cols(12).Name = "DiscAmnt"
        fgSaleRow.Cols(13).Name = "AutoDiscBase"
        fgSaleRow.Cols(14).Name = "AutoDiscAmnt"
        fgSaleRow.Cols(15).Name = "AutoDiscFormula"
        fgSaleRow.Cols(16).Name = "Free"
        fgSaleRow.Cols(17).Name = "FreeFlag"
        fgSaleRow.Cols(18).Name = "AmntExVAT"
        fgSaleRow.Cols(19).Name = "VatAmnt"
        fgSaleRow.Cols(20).Name = "PriceBase"
        fgSaleRow.Cols(21).Name = "GradeID"
        fgSaleRow.Cols(22).Name = "SetPriceID"
        fgSaleRow.Cols(23).Name = "DiscLock"
        fgSaleRow.Cols(24).Name = "StockFlag"
        fgSaleRow.Cols(25).Name = "SeriesID"
        fgSaleRow.Cols(26).Name = "DivID"
        fgSaleRow.Cols(27).Name = "CutBrchName"
        fgSaleRow.Cols(28).Name = "CutBrchID"
        fgSaleRow.Cols(29).Name = "CutInveID"
        fgSaleRow.Cols(30).Name = "CutLocaID"
        fgSaleRow.Cols(31).Name = "OrigFromPrice"
        fgSaleRow.Cols(32).Name = "OrigProPrice"
        fgSaleRow.Cols(33).Name = "OrigProDiscFormula"
        fgSaleRow.Cols(34).Name = "OrigProDiscAmnt"

        ' Hidden columns stay readable by code: keys, discount parts, the VAT split and the
        ' original promotion values that CalUpdate and the promotion branch of InsertToGrid rely
        ' on.
        fgSaleRow.Cols.Item("ID").Visible = False
        fgSaleRow.Cols.Item("UnitID").Visible = False
        fgSaleRow.Cols.Item("DiscAmnt").Visible = False
        fgSaleRow.Cols.Item("AutoDiscBase").Visible = False
        fgSaleRow.Cols.Item("AutoDiscAmnt").Visible = False
        fgSaleRow.Cols.Item("AutoDiscFormula").Visible = False
        fgSaleRow.Cols.Item("Free").Visible = False
        fgSaleRow.Cols.Item("FreeFlag").Visible = False
        fgSaleRow.Cols.Item("Name").Visible = False
        fgSaleRow.Cols.Item("AmntExVAT").Visible = False
        fgSaleRow.Cols.Item("VatAmnt").Visible = False
        fgSaleRow.Cols.Item("PriceBase").Visible = False
        fgSaleRow.Cols.Item("GradeID").Visible = False
        fgSaleRow.Cols.Item("SetPriceID").Visible = False
        fgSaleRow.Cols.Item("DiscLock").Visible = False
        fgSaleRow.Cols.Item("StockFlag").Visible = False
        fgSaleRow.Cols.Item("SeriesID").Visible = False
        fgSaleRow.Cols.Item("DivID").Visible = False
        fgSaleRow.Cols.Item("CutBrchID").Visible = False
        fgSaleRow.Cols.Item("CutInveID").Visible = False
        fgSaleRow.Cols.Item("CutLocaID").Visible = False
        fgSaleRow.Cols.Item("OrigFromPrice").Visible = False
        fgSaleRow.Cols.Item("OrigProPrice").Visible = False
        fgSaleRow.Cols.Item("OrigProDiscFormula").Visible = False
        fgSaleRow.Cols.Item("OrigProDiscAmnt").Visible = False

        fgSaleRow.Cols("Item").Caption = "Item"
        fgSaleRow.Cols("FromPrice").Caption = "FrmPrice"
        fgSaleRow.Cols("Grade").Caption = "Grade"
        fgSaleRow.Cols("Barcode").Caption = "Barcode"
        fgSaleRow.Cols("Code").Caption = "Code"
        fgSaleRow.Cols("Qty").Caption = "Qty"
        fgSaleRow.Cols("Price").Caption = "@"
        fgSaleRow.Cols("Discount").Caption = "Discount"
        fgSaleRow.Cols("AutoDiscBase").Caption = "AutoDiscBase"
        fgSaleRow.Cols("AutoDiscFormula").Caption = "AutoDiscFormula"
        fgSaleRow.Cols("AutoDiscAmnt").Caption = "AutoDiscAmnt"
        fgSaleRow.Cols("NetPrice").Caption = "NetPrice"
        fgSaleRow.Cols("Free").Caption = "Free"
        fgSaleRow.Cols("CutBrchName").Caption = "คลัง"

        fgSaleRow.Cols("Grade").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        fgSaleRow.Cols("Item").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        fgSaleRow.Cols("FromPrice").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        ' These cells are set only by code. Qty, Discount and CutBrchName stay editable.
        fgSaleRow.Cols("Item").AllowEditing = False
        fgSaleRow.Cols("Grade").AllowEditing = False
        fgSaleRow.Cols("Barcode").AllowEditing = False
        fgSaleRow.Cols("Code").AllowEditing = False
        fgSaleRow.Cols("Price").AllowEditing = False
        fgSaleRow.Cols("NetPrice").AllowEditing = False
        ' Declaring Decimal makes the grid store these cells as Decimal, and "n2" shows them with
        ' two decimals and group separators.
        fgSaleRow.Cols("Price").DataType = GetType(Decimal)
        fgSaleRow.Cols("Price").Format = "n2"
        fgSaleRow.Cols("NetPrice").DataType = GetType(Decimal)
        fgSaleRow.Cols("NetPrice").Format = "n2"
        fgSaleRow.Cols("AmntExVAT").DataType = GetType(Decimal)
        fgSaleRow.Cols("AmntExVAT").Format = "n2"
        fgSaleRow.Cols("VatAmnt").DataType = GetType(Decimal)
        fgSaleRow.Cols("VatAmnt").Format = "n2"
        ' A Boolean column is drawn by C1FlexGrid as a check box.
        fgSaleRow.Cols("Free").DataType = GetType(Boolean)
        fgSaleRow.Styles.Alternate.BackColor = System.Drawing.Color.AliceBlue
        ' A ComboList of "..." gives the cell an ellipsis button instead of a drop-down list. The
        ' button's action is raised as a grid event.
        fgSaleRow.Cols("Discount").ComboList = "..."
        fgSaleRow.Cols("CutBrchName").ComboList = "..."
    End Sub
    ''' <summary>
    ''' Next invoice ID is the highest SOInvID plus one. ISNULL turns an empty table into 0, so the
    ''' first ID is 1, and a maximum of 57 gives 58.
    ''' </summary>
    Private Function GetNewSOInvID() As Long
        Dim cmd As New SqlCommand
        cmd.CommandText = "Select ISNULL(MAX(SOInvID),0) AS MaxID From SOInvHD"
        cmd.Connection = Conn

        Dim curID As Long
        ' ExecuteScalar returns Object and is converted implicitly to Long. Conn must already be
        ' open.
        curID = cmd.ExecuteScalar
        curID += 1

        cmd.Dispose()
        cmd = Nothing
        Return curID

    End Function
    ''' <summary>
    ''' Builds the next document number from the latest one with this prefix in the current branch
    ''' and in the same year and month as DocDate.
    ''' </summary>
    Private Function GetNewDocNo(ByVal DocPrefix As String, ByVal DocDate As Date) As String
        Dim curdocnumber As String
        Dim dt As DataTable
        Dim strSQL As String
        Dim seq As Integer
        Dim seqstr As String
        curdocnumber = ""
        'Get Last docnumber
        strSQL = "SELECT TOP (1) DocuNo"
        strSQL = strSQL & " FROM SOInvHD"
        ' Doubling single quotes keeps a quote inside the prefix from ending the SQL string
        ' literal.
        strSQL = strSQL & " WHERE DocuNo LIKE '" & Replace(DocPrefix, "'", "''") & "%'"
        strSQL = strSQL & " AND YEAR(DocuDate) =" & DocDate.Year.ToString
        strSQL = strSQL & " AND MONTH(DocuDate) =" & DocDate.Month.ToString
        strSQL = strSQL & " AND BrchID =" & CurBranch
        ' The descending text sort puts the highest number first only while the stored numbers
        ' have the same width.
        strSQL = strSQL & " ORDER BY DocuNo DESC"

        dt = GetDataTable(strSQL, Conn)

        If dt.Rows.Count = 0 Then
            seq = 1
        Else
            ' The last four characters are the running sequence. "0042" gives 43, and non-numeric
            ' text gives Val 0, so the sequence becomes 1.
            seq = Val(Microsoft.VisualBasic.Right(dt.Rows(0)("DocuNo"), 4)) + 1
        End If

        '' Tambahkan 0 didepan nomor dokumen 
        seqstr = New String("0"c, 4 - Len(seq.ToString)) & seq.ToString

        ' The result is "-", then the year minus 2000, the two-digit month and the four-digit
        ' zero-padded sequence. For example, sequence 43 in month 3 of a year ending in 25 gives
        ' "-25030043".
        curdocnumber = "-" & (DocDate.Year - 2000).ToString & Format(DocDate, "MM") & seqstr

        dt.Dispose()

        Return curdocnumber
    End Function

    ''' <summary>
    ''' Adds one line for a barcode or good code: the retail price, or the price promotion that
    ''' applies today (FrmSelectSetPrice picks one when several do), and the grade's automatic
    ''' discount. An unknown code says so and adds nothing.
    ''' </summary>
    Private Sub InsertToGrid(ByVal Barcode As String, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Good As New Goods(Barcode)
        ' Nothing is added when the code is unknown, so no empty row reaches CalUpdate.
        If Not Good.Found Then
            MsgBox("ไม่พบสินค้า " & Barcode, MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim GoodID As Long = CLng(Good.GetGoodData("GoodID"))
        ' Val turns an empty or non-numeric value into 0 instead of throwing.
        Dim UnitID As Long = CLng(Val(Good.GetGoodData("GoodUnitID")))
        Dim GradeID As Long = CLng(Val(Good.GetGoodData("GoodGradeID")))
        Dim Price As Decimal = CDec(Val(Good.GetGoodData("GoodPrice1")))
        Dim Cmd As New SqlCommand("SELECT GoodGradeCode, DiscPer FROM EMGoodGrade WHERE GoodGradeID=@GradeID", PublicVar.Conn)
        Cmd.Parameters.AddWithValue("@GradeID", GradeID)
        Dim Grade As New DataTable
        Dim DA As New SqlDataAdapter(Cmd)
        DA.Fill(Grade)
        ' The same command is reused. @GradeID stays attached, but the new text does not use it.
        ' The lowest LocaID of the POS inventory is taken as the cut location.
        Cmd.CommandText = "SELECT TOP 1 LocaID FROM EMLoca WHERE InveID=@InveID ORDER BY LocaID"
        Cmd.Parameters.AddWithValue("@InveID", POSOpt.InveID)
        Dim LocaID As Object = Cmd.ExecuteScalar()

        ' The new row's index equals the old row count, so the row is appended after the header
        ' and the existing lines.
        Dim r As Integer = fg.Rows.Count
        fg.Rows.Count = r + 1
        fg(r, "ID") = GoodID
        fg(r, "Barcode") = Good.GetGoodData("Barcode")
        fg(r, "Code") = Good.GetGoodData("GoodCode")
        fg(r, "Name") = Good.GetGoodData("GoodName1")
        fg(r, "Qty") = 1
        fg(r, "UnitID") = UnitID
        fg(r, "GradeID") = GradeID
        fg(r, "Grade") = If(Grade.Rows.Count > 0, Grade.Rows(0)("GoodGradeCode").ToString, "")
        fg(r, "SetPriceID") = 0
        fg(r, "DiscLock") = 0
        fg(r, "StockFlag") = -1
        fg(r, "SeriesID") = 0
        fg(r, "DivID") = 0
        fg(r, "Free") = False
        fg(r, "FreeFlag") = "N"
        fg(r, "Discount") = ""
        fg(r, "DiscAmnt") = 0
        fg(r, "AutoDiscBase") = ""
        fg(r, "AutoDiscFormula") = ""
        fg(r, "AutoDiscAmnt") = 0
        fg(r, "CutBrchName") = PublicVar.CurBranchName
        fg(r, "CutBrchID") = PublicVar.CurBranch
        fg(r, "CutInveID") = POSOpt.InveID
        ' An inventory with no location stores 0.
        fg(r, "CutLocaID") = If(LocaID Is Nothing OrElse IsDBNull(LocaID), 0, LocaID)

        ' Promotions are looked up for quantity 1 on the sale date chosen on the form.
        Dim Pro As DataTable = New Promotion().GetPromotion(GoodID, UnitID, 1, PublicVar.CurBranch, DTSaleDate.Value)
        Dim ProRow As Integer = 0
        If Pro.Rows.Count > 1 Then
            Dim Frm As New FrmSelectSetPrice
            Frm.dt_setprice = Pro.Copy
            Frm.StartPosition = FormStartPosition.CenterScreen
            ' Cancelling the picker gives -1, so the line keeps the retail price and takes the
            ' grade branch below.
            ProRow = If(Frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK, Frm.rowindex, -1)
            Frm.Dispose()
        End If
        Dim ProPrice As Decimal = 0
        ' A promotion with RetailPro 0 leaves the retail price in place. The line still takes the
        ' promotion branch, with DiscLock 1.
        If Pro.Rows.Count > 0 AndAlso ProRow >= 0 Then ProPrice = CDec(Val(Pro.Rows(ProRow)("RetailPro").ToString))
        If ProPrice > 0 Then Price = ProPrice
        ' Price goes in before any discount, which AfterEdit works out from it.
        fg(r, "Price") = Price
        fg(r, "PriceBase") = Price
        If Pro.Rows.Count > 0 AndAlso ProRow >= 0 Then
            ' A promotion line: its price and discount are the campaign's, kept from later edits.
            Dim ProDisc As String = Pro.Rows(ProRow)("GoodDiscFormula").ToString.Trim
            fg(r, "FromPrice") = "Camp"
            fg(r, "SetPriceID") = Pro.Rows(ProRow)("SetPriceID")
            fg(r, "DiscLock") = 1
            fg(r, "OrigFromPrice") = Good.GetGoodData("GoodPrice1")
            fg(r, "OrigProPrice") = ProPrice
            fg(r, "OrigProDiscFormula") = ProDisc
            ' A percentage formula keeps 0 here. A flat formula keeps its amount, so "50" gives
            ' 50.
            fg(r, "OrigProDiscAmnt") = If(InStr(ProDisc, "%") > 0, 0, Val(ProDisc))
            If InStr(ProDisc, "%") > 0 Then
                ' For a price of 500 and "10%" read as 0.10, DiscAmnt is 50.00. It is rounded to
                ' two places and then stored as Single.
                fg(r, "DiscAmnt") = CSng(Math.Round(Price * CDec(PercentToDecimal(ProDisc)), 2))
                fg(r, "Discount") = ProDisc
            ElseIf Val(ProDisc) > 0 Then
                fg(r, "DiscAmnt") = CSng(Val(ProDisc))
                fg(r, "Discount") = ProDisc
            End If
        ElseIf Grade.Rows.Count > 0 AndAlso Val(Grade.Rows(0)("DiscPer").ToString) > 0 Then
            ' The grade's discount (a fraction, 0.3 = 30%) is the line's automatic discount, left
            ' off while a full-price on-top is on the bill, as AfterEdit does.
            Dim AutoDisc As String = Format(CDec(Grade.Rows(0)("DiscPer")) * 100, "0.##") & "%"
            ' AutoDiscBase is set even when the discount is not applied, so the row always carries
            ' the grade's formula. A DiscPer of 0.3 gives "30%", and 0.125 gives "12.5%".
            fg(r, "AutoDiscBase") = AutoDisc
            If (SO.OnTopID <> 0 AndAlso SO.FullPrice) = False Then
                fg(r, "AutoDiscFormula") = AutoDisc
                ' At a price of 1000 and 30%, AutoDiscAmnt and DiscAmnt become 300.
                fg(r, "AutoDiscAmnt") = CSng(Math.Round(Price * CDec(PercentToDecimal(AutoDisc)), 2))
                fg(r, "DiscAmnt") = fg(r, "AutoDiscAmnt")
                fg(r, "Discount") = AutoDisc
            End If
        End If
        fg.AutoSizeCols()
    End Sub

    ''' <summary>
    ''' Recomputes every line (net, ex-VAT and VAT) and the bill: the net sale, the bill discount
    ''' of the on-top or member benefit on the lines it covers once the net sale reaches its
    ''' minimum, the rounding (POSOption.OnTopRound is the unit, 0 for none) and the labels.
    ''' </summary>
    Private Sub CalUpdate()
        Dim Qty As Decimal, LineAmnt As Decimal, NetPrice As Decimal, DiscBase As Decimal = 0
        Dim Grade As String
        ' Every total starts from zero on each call, so calling CalUpdate again never adds the
        ' same rows twice.
        SO.Netsale = 0 : SO.Retail = 0 : SO.TotalItem = 0 : SO.TotalItemFree = 0
        SO.NetsaleA = 0 : SO.NetsaleS = 0 : SO.NetsaleSPC = 0 : SO.NetsaleKB1 = 0 : SO.NetsaleACC = 0 : SO.NetSaleFullPrice = 0
        For r As Integer = fgSaleRow.Rows.Fixed To fgSaleRow.Rows.Count - 1
            ' Item is renumbered from the row index, so it stays sequential after rows are
            ' removed.
            fgSaleRow(r, "Item") = r
            Qty = CDec(Val(fgSaleRow(r, "Qty")))
            LineAmnt = CDec(Val(fgSaleRow(r, "Price"))) * Qty
            If Convert.ToString(fgSaleRow(r, "FreeFlag")) = "Y" Then
                ' A free line's discount is set to its whole amount, so its NetPrice comes out as
                ' 0.
                fgSaleRow(r, "DiscAmnt") = CSng(LineAmnt)
                SO.TotalItemFree += Qty
            End If
            ' With Price 250, Qty 2 and DiscAmnt 50, NetPrice is 450.00.
            NetPrice = Math.Round(LineAmnt - CDec(Val(fgSaleRow(r, "DiscAmnt"))), 2)
            fgSaleRow(r, "NetPrice") = NetPrice
            ' Prices include VAT. A NetPrice of 107 at VatRate 7 splits into 100.00 ex-VAT and
            ' 7.00 VAT, and the VAT is the remainder, so the two parts always add back to
            ' NetPrice.
            fgSaleRow(r, "AmntExVAT") = Math.Round(NetPrice * 100 / (100 + CDec(SO.VatRate)), 2)
            fgSaleRow(r, "VatAmnt") = NetPrice - CDec(fgSaleRow(r, "AmntExVAT"))
            SO.Retail += LineAmnt
            SO.Netsale += NetPrice
            SO.TotalItem += Qty
            ' Grades are compared trimmed and upper-cased. An empty grade or any other grade
            ' counts toward NetsaleA.
            Grade = Convert.ToString(fgSaleRow(r, "Grade")).Trim.ToUpper
            Select Case Grade
                Case "S" : SO.NetsaleS += NetPrice
                Case "SPC" : SO.NetsaleSPC += NetPrice
                Case "KB1" : SO.NetsaleKB1 += NetPrice
                Case "ACC" : SO.NetsaleACC += NetPrice
                Case Else : SO.NetsaleA += NetPrice
            End Select
            ' Any line with a zero discount counts as full price, including a promotion line whose
            ' discount formula was empty.
            If Val(fgSaleRow(r, "DiscAmnt")) = 0 Then SO.NetSaleFullPrice += NetPrice
            ' The bill discount covers grade S, SPC, KB1 and ACC lines only where the benefit says
            ' so, and only full-price lines when it is a full-price benefit.
            If (Grade = "S" AndAlso Not SO.ForGradeS) OrElse (Grade = "SPC" AndAlso Not SO.ForGradeSPC) _
                OrElse (Grade = "KB1" AndAlso Not SO.ForKB1) OrElse (Grade = "ACC" AndAlso Not SO.ForACC) _
                OrElse (SO.FullPrice AndAlso Val(fgSaleRow(r, "DiscAmnt")) <> 0) Then Continue For
            ' DiscBase is the net sum of only the lines the bill discount covers.
            DiscBase += NetPrice
        Next

        ' A missing formula becomes an empty string, which means no bill discount.
        Dim Formula As String = If(SO.BillDiscFormula, "").Trim
        SO.BillDiscAmnt = 0
        ' The minimum is checked against the whole net sale, not against the covered DiscBase.
        If Formula <> "" AndAlso SO.Netsale >= SO.MinNetSale Then
            If InStr(Formula, "%") > 0 Then
                SO.BillDiscAmnt = Math.Round(DiscBase * CDec(PercentToDecimal(Formula)), 2)
            Else
                ' A flat bill discount never exceeds the covered lines: 200 against a DiscBase of
                ' 150 gives 150.
                SO.BillDiscAmnt = Math.Min(CDec(Val(Formula)), DiscBase)
            End If
        End If
        SO.NetBill = SO.Netsale - SO.BillDiscAmnt
        SO.RoundingAmnt = 0
        If POSOpt.OnTopRound > 0 Then
            ' RoundingAmnt is the remainder of NetBill above the last whole multiple of the unit.
            ' NetBill 1237.50 with unit 10 gives 7.50. NetBill itself is left unchanged.
            SO.RoundingAmnt = Math.Round(CDec(SO.NetBill) - Math.Floor(CDec(SO.NetBill) / CDec(POSOpt.OnTopRound)) * CDec(POSOpt.OnTopRound), 2)
        End If
        SO.NetBillTxt = Format(SO.NetBill, "n2")

        LblBillDiscAmnt.Text = Format(SO.BillDiscAmnt, "n2")
        ' The label shows NetBill before the rounding amount is taken off.
        LblNetSale.Text = Format(SO.NetBill, "n2")
    End Sub
End Class
End Namespace
