' Shows one branch's POS sales in three grids and sets of labels: a chosen day's receipts with
' their lines and per-type totals, and a chosen month's sales per day and document type with
' totals. All data comes from SQL run through PublicVar.GetDataTable on PublicVar.Conn. Load
' builds the grids' named columns and styles, fills today's receipts and, when PosOpt.Print_Slip
' is set, loads two Crystal reports, points their tables at PublicVar's database and reads or asks
' for the slip printer name kept in config.ini. Later events reuse that state: a new date refills
' the receipt grid, clicking a receipt lists its lines, and the print handlers either open a
' FrmShowReport preview or print the preloaded report to the slip printer.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace POS
Public Class FrmRptSale_S
    ''' <summary>
    ''' Read at Load and by the duplicate-slip menu; its Print_Slip flag decides whether the report
    ''' documents, print buttons and slip printer name are prepared.
    ''' </summary>
    Dim PosOpt As New POSOption
    'NOTE: query report 
    Private crConnectionInfo As New ConnectionInfo()
    Private crtableLogoninfos As New TableLogOnInfos()
    ''' <summary>
    ''' Scratch holder: each logon loop overwrites it with a table's LogOnInfo, swaps in the shared
    ''' connection and applies it back.
    ''' </summary>
    Private crtableLogoninfo As New TableLogOnInfo()
    ''' <summary>
    ''' Both report documents are loaded once at Load and kept for the form's life, so each print
    ''' only sets the printer and parameters before PrintToPrinter.
    ''' </summary>
    Private cryRptDaily As ReportDocument = New ReportDocument
    Private cryRptMonthly As ReportDocument = New ReportDocument
    ''' <summary>
    ''' Holds the table collection of whichever report was logged on most recently.
    ''' </summary>
    Private CrTables As CrystalDecisions.CrystalReports.Engine.Tables
    Private CrTable As CrystalDecisions.CrystalReports.Engine.Table
    ''' <summary>
    ''' Read from key print_slip_name under PublicVar.ConfigProfile in config.ini, set at Load or by
    ''' SelectPrinter, and used as PrintOptions.PrinterName by all three print paths.
    ''' </summary>
    Private Printer_Slip_Name As String

    ''' <summary>
    ''' Fills fg with every SOInvHD receipt of one branch and day, then fills the daily per-type
    ''' labels from a second, grouped query. Each money column is multiplied by the header's Sign,
    ''' so a receipt with NetAmnt 280.00 and Sign -1 shows -280.00. The grid must already have the
    ''' named columns and the Return style that Load adds.
    ''' </summary>
    Sub ShowBillHD(ByVal SaleDate As Date, ByVal BrchID As Long, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        ' Running totals across all document types; the Sale, Return and Change sets each collect
        ' only their own type.
        Dim SumQty As Integer = 0
        Dim SumRetail As Decimal = 0 'ยอดขายปลีก
        Dim SumNetSale As Decimal = 0
        Dim SaleQty As Single = 0
        Dim SaleRetail As Decimal = 0
        Dim SaleNetSale As Decimal = 0
        Dim ReturnQty As Single = 0
        Dim ReturnRetail As Decimal = 0
        Dim ReturnNetSale As Decimal = 0
        Dim ChgQty As Single = 0
        Dim ChgRetail As Decimal = 0
        Dim ChgNetSale As Decimal = 0
        Dim Sql As String
        ' The DocuDate literal is built as month, then day, then year, separated by slashes and
        ' without leading zeros.
        Sql = "Select SOInvHD.*,ICDocuTypeHD.DocuTypeName From SOInvHD"
        Sql &= " INNER JOIN ICDocuTypeHD ON SOInvHD.DocuType=ICDocuTypeHD.DocuType"
        Sql &= " Where BrchID=" & BrchID
        Sql &= " AND DocuDate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
        Sql &= " ORDER BY SOInvHD.SOInvID"
        Dim Dt As DataTable
        Dt = PublicVar.GetDataTable(Sql, PublicVar.Conn)
        fg.Rows.Count = 1
        fg.Rows.Count = Dt.Rows.Count + 1
        For I = 0 To Dt.Rows.Count - 1
            ' No is the display position; the SOInvID goes to the hidden InvID column read by the
            ' click, mouse-up and menu handlers.
            fg(I + 1, "No") = I + 1
            fg(I + 1, "InvID") = Dt.Rows(I)("SOInvID")
            fg(I + 1, "DocuType") = Dt.Rows(I)("DocuType") 'SOInvHD
            fg(I + 1, "DocuTypeName") = Dt.Rows(I)("DocuTypeName") 'SOInvHD
            fg(I + 1, "DocNo") = Dt.Rows(I)("DocuNo") 'SOInvHD
            ' A return header with SumGoodAmnt 300.00 and Sign -1 shows -300.00 here.
            fg(I + 1, "SumAmnt") = Dt.Rows(I)("SumGoodAmnt") * Dt.Rows(I)("Sign") 'SOInvHD
            fg(I + 1, "OnTop") = Dt.Rows(I)("BillDiscAmnt") * Dt.Rows(I)("Sign")
            fg(I + 1, "Rounding") = Dt.Rows(I)("RoundingAmnt") * Dt.Rows(I)("Sign")
            fg(I + 1, "NetAmnt") = Dt.Rows(I)("NetAmnt") * Dt.Rows(I)("Sign")
            fg(I + 1, "RefNo") = Dt.Rows(I)("RefNo")
            ' Only a negative signed NetAmnt picks the Return style; zero or positive keeps the
            ' default style.
            If fg(I + 1, "NetAmnt") < 0 Then
                fg.Rows(I + 1).Style = fg.Styles("Return")
            End If
        Next
        fg.AutoSizeCols()
        ' Qty, Retail and NetSale are line sums signed by the header, while tblBillDisc carries
        ' header-level sums; putting its columns in the GROUP BY lets each type's row keep them as
        ' single values instead of repeating them once per line.
        Sql = "Select SOInvHD.DocuType,tblBillDisc.SumBillDisc,tblBillDisc.SumRounding,Sum(SOInvDT.GoodQty2*SOInvHD.Sign) AS Qty"
        ' Retail is the signed sum of each line's GoodPrice2, not price times quantity.
        Sql &= ",Sum(SOInvDT.GoodPrice2*SOInvHD.Sign) AS Retail,Sum(SOInvDT.GoodAmnt*SOInvHD.Sign) AS NetSale"
        Sql &= " From SOInvHD"
        Sql &= " INNER JOIN SOInvDT ON SOInvHD.SOInvID=SOInvDT.SOInvID"
        Sql &= " INNER JOIN "
        ' The bill discount and rounding sums are taken per DocuType for the same day and branch,
        ' signed like the lines, so each group carries one value. Net is then NetSale minus both,
        ' e.g. 1,000.00 - 50.00 - 0.25 = 949.75, and a return's -290.00 less -10.00 is -280.00.
        Sql &= "                (SELECT SOInvHD_1.DocuType , SUM(SOInvHD_1.BillDiscAmnt * SOInvHD_1.Sign) AS SumBillDisc ,Sum(SOInvHD_1.RoundingAmnt * SOInvHD_1.Sign) AS SumRounding"
        Sql &= "                 From SOInvHD AS SOInvHD_1"
        Sql &= "                 WHERE SOInvHD_1.Docudate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
        Sql &= "                 AND SOInvHD_1.BrchID=" & BrchID
        Sql &= "                 GROUP BY SOInvHD_1.Docutype"
        Sql &= "                 ) as tblBillDisc ON SOInvHD.Docutype=tblBillDisc.Docutype"
        Sql &= " Where BrchID=" & BrchID
        Sql &= " AND DocuDate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
        Sql &= " Group By SOInvHD.DocuType,tblBillDisc.SumBillDisc,tblBillDisc.SumRounding"
        Sql &= " Order By SOInvHD.DocuType"
        ' The result holds at most one row per DocuType, ordered by type.
        Dt = PublicVar.GetDataTable(Sql, PublicVar.Conn)
        For I = 0 To Dt.Rows.Count - 1
            ' Only types 107, 109 and 115 feed the typed labels; a row of any other type still
            ' adds into the Sum totals below.
            Select Case Dt.Rows(I)("DocuType")
                Case 107 'Sale
                    LblSaleQtyD.Text = Format(Dt.Rows(I)("Qty"), "#,##0")
                    LblSaleRetailD.Text = Format(Dt.Rows(I)("Retail"), "#,##0.00")
                    LblSaleNetSaleD.Text = Format(Dt.Rows(I)("NetSale") - Dt.Rows(I)("SumBillDisc") - Dt.Rows(I)("SumRounding"), "#,##0.00")
                    SaleQty += Dt.Rows(I)("Qty")
                    SaleRetail += Dt.Rows(I)("Retail")
                    SaleNetSale += Dt.Rows(I)("NetSale") - Dt.Rows(I)("SumBillDisc") - Dt.Rows(I)("SumRounding")
                Case 109 'Return
                    LblRtnQtyD.Text = Format(Dt.Rows(I)("Qty"), "#,##0")
                    LblRtnRetailD.Text = Format(Dt.Rows(I)("Retail"), "#,##0.00")
                    LblRtnNetSaleD.Text = Format(Dt.Rows(I)("NetSale") - Dt.Rows(I)("SumBillDisc") - Dt.Rows(I)("SumRounding"), "#,##0.00")
                    ReturnQty += Dt.Rows(I)("Qty")
                    ReturnRetail += Dt.Rows(I)("Retail")
                    ReturnNetSale += Dt.Rows(I)("NetSale") - Dt.Rows(I)("SumBillDisc") - Dt.Rows(I)("SumRounding")
                Case 115 'Change
                    LblChgQtyD.Text = Format(Dt.Rows(I)("Qty"), "#,##0")
                    LblChgRetailD.Text = Format(Dt.Rows(I)("Retail"), "#,##0.00")
                    LblChgNetSaleD.Text = Format(Dt.Rows(I)("NetSale") - Dt.Rows(I)("SumBillDisc") - Dt.Rows(I)("SumRounding"), "#,##0.00")
                    ChgQty += Dt.Rows(I)("Qty")
                    ChgRetail += Dt.Rows(I)("Retail")
                    ChgNetSale += Dt.Rows(I)("NetSale") - Dt.Rows(I)("SumBillDisc") - Dt.Rows(I)("SumRounding")
            End Select
            ' Totals take every row regardless of type, e.g. a sale net of 949.75 plus a return
            ' net of -280.00 gives 669.75.
            SumQty += Dt.Rows(I)("Qty")
            SumRetail += Dt.Rows(I)("Retail")
            SumNetSale += Dt.Rows(I)("NetSale") - Dt.Rows(I)("SumBillDisc") - Dt.Rows(I)("SumRounding")
        Next
        ' "#,##0" groups thousands, so 1234 shows as 1,234; "#,##0.00" also rounds to two
        ' decimals.
        LblSumQtyD.Text = Format(SumQty, "#,##0")
        LblSumRetailD.Text = Format(SumRetail, "#,##0.00")
        LblSumNetSaleD.Text = Format(SumNetSale, "#,##0.00")
        '2.ขายปกติ
        LblSaleQtyD.Text = Format(SaleQty, "#,##0")
        LblSaleRetailD.Text = Format(SaleRetail, "#,##0.00")
        LblSaleNetSaleD.Text = Format(SaleNetSale, "#,##0.00")
        '3.เปลี่ยน
        LblChgQtyD.Text = Format(ChgQty, "#,##0")
        LblChgRetailD.Text = Format(ChgRetail, "#,##0.00")
        LblChgNetSaleD.Text = Format(ChgNetSale, "#,##0.00")
        LblRtnQtyD.Text = Format(ReturnQty, "#,##0")
        LblRtnRetailD.Text = Format(ReturnRetail, "#,##0.00")
        LblRtnNetSaleD.Text = Format(ReturnNetSale, "#,##0.00")
        Dt.Dispose()
    End Sub

    ''' <summary>
    ''' Fills fg with the lines of one receipt, ordered by ListNo and joined to EMGood for the goods
    ''' code; lines with GoodGradeID 1002 are excluded. Unlike ShowBillHD, no header Sign is
    ''' applied, so values appear as stored in SOInvDT.
    ''' </summary>
    Sub ShowBillDT(ByVal SOInvID As Long, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Sql As String
        Dim Dt As DataTable
        Sql = "Select SOInvDT.*,EMGood.GoodCode From SOInvDT"
        Sql &= " INNER JOIN EMGood ON SOInvDT.GoodID=EMGood.GoodID"
        Sql &= " Where SOInvID=" & SOInvID
        Sql &= " AND SOInvDT.GoodGradeID NOT IN(1002)"
        Sql &= " Order By ListNo"
        Dt = PublicVar.GetDataTable(Sql, PublicVar.Conn)
        fg.Rows.Count = Dt.Rows.Count + 1
        For I = 0 To Dt.Rows.Count - 1
            ' No shows the stored ListNo, not the grid position.
            fg(I + 1, "No") = Dt.Rows(I)("ListNo")
            fg(I + 1, "GoodCode") = Dt.Rows(I)("GoodCode")
            fg(I + 1, "Qty") = Dt.Rows(I)("GoodQty2")
            fg(I + 1, "Retail") = Dt.Rows(I)("GoodPrice2")
            ' Concatenating with empty text makes a null formula show as empty text.
            fg(I + 1, "Discount") = Dt.Rows(I)("GoodDiscFomula") & ""
            fg(I + 1, "NetSale") = Dt.Rows(I)("GoodAmnt")
        Next
        fg.AutoSizeCols()
        Dt.Dispose()
    End Sub

    ''' <summary>
    ''' Fills fg with one row per day and document type for one month and branch, then fills the
    ''' monthly per-type and total labels from a second query grouped only by type. The grid query
    ''' filters lines by branch through EMInve and EMBrch, while the summary query filters on
    ''' SOInvHD.BrchID; both bill-amount subqueries filter on SOInvHD_1.BrchID.
    ''' </summary>
    Sub ShowSaleMonth(ByVal Year As Integer, ByVal Month As Integer, ByVal BrchID As Integer, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Sql As String
        Dim Dt As DataTable
        ' Qty, Retail, NetSale and GoodDiscAmnt are line sums signed by the header; RoundingAmnt
        ' and BillDiscAmnt come already summed per day and type from tblBillDisc.
        Sql = "Select SOInvHD.DocuType,DocuTypeName,SOInvHD.DocuDate,tblBillDisc.RoundingAmnt,tblBillDisc.BillDiscAmnt"
        Sql &= ",Sum(SOInvDT.GoodQty2*SOInvHD.Sign) AS Qty, Sum(SOInvDT.GoodPrice2*SOInvHD.Sign) AS Retail"
        Sql &= ",Sum(SOInvDT.GoodAmnt*SOInvHD.Sign) AS NetSale, Sum(SOInvDT.GoodDiscAmnt*SOInvHD.Sign) AS GoodDiscAmnt"
        Sql &= " From SOInvHD"
        Sql &= " INNER JOIN SOInvDT ON SOInvHD.SOInvID=SOInvDT.SOInvID"
        Sql &= " INNER JOIN ICDocuTypeHD ON SOInvHD.DocuType=ICDocuTypeHD.DocuType"
        Sql &= " INNER JOIN EMInve ON SOInvDT.InveID=EMInve.InveID"
        Sql &= " INNER JOIN EMBrch ON EMInve.BrchID=EMBrch.BrchID"
        ' The derived table sums rounding and bill discount per DocuDate and DocuType, signed like
        ' the lines, so each row subtracts only its own type's bill amounts.
        Sql &= " INNER JOIN (SELECT SOInvHD_1.DocuDate,SOInvHD_1.DocuType,SUM(SOInvHD_1.RoundingAmnt * SOInvHD_1.Sign) AS RoundingAmnt"
        Sql &= "             ,Sum(SOInvHD_1.BillDiscAmnt * SOInvHD_1.Sign) AS BillDiscAmnt"
        Sql &= "             FROM SOInvHD AS SOInvHD_1"
        Sql &= "             WHERE YEAR(SOInvHD_1.DocuDate)=" & Year.ToString
        Sql &= "             AND MONTH(SOInvHD_1.DocuDate)=" & Month.ToString
        Sql &= "             AND SOInvHD_1.BrchID=" & BrchID.ToString
        Sql &= "             GROUP BY SOInvHD_1.DocuDate,SOInvHD_1.DocuType"
        Sql &= " ) AS tblBillDisc ON SOInvHD.DocuDate=tblBillDisc.DocuDate AND SOInvHD.DocuType=tblBillDisc.DocuType"
        ' Year and Month are plain numbers, so no date literal is built; Month is 1 for January as
        ' passed by CmdShow_Click.
        Sql &= " Where YEAR(SOInvHD.DocuDate)=" & Year.ToString
        Sql &= " AND MONTH(SOInvHD.DocuDate)=" & Month.ToString
        Sql &= " AND EMBrch.BrchID=" & BrchID.ToString
        Sql &= " Group By SOInvHD.DocuDate,SOInvHD.DocuType,DocuTypeName,tblBillDisc.RoundingAmnt,tblBillDisc.BillDiscAmnt"
        Sql &= " Order By SOInvHD.DocuDate,SOInvHD.DocuType"
        Dt = PublicVar.GetDataTable(Sql, PublicVar.Conn)
        ' Same reset as in ShowBillHD: header row only, then one empty row per result row.
        fg.Rows.Count = 1
        fg.Rows.Count = Dt.Rows.Count + 1
        ' IndexOf gives each row's position, so Dt row k lands on grid row k + 1 below the header.
        For Each Row As System.Data.DataRow In Dt.Rows
            fg(Dt.Rows.IndexOf(Row) + 1, "Date") = Row("DocuDate")
            fg(Dt.Rows.IndexOf(Row) + 1, "DocuTypeName") = Row("DocuTypeName")
            fg(Dt.Rows.IndexOf(Row) + 1, "Qty") = Row("Qty")
            fg(Dt.Rows.IndexOf(Row) + 1, "Retail") = Row("Retail")
            fg(Dt.Rows.IndexOf(Row) + 1, "GoodDisc") = Row("GoodDiscAmnt")
            fg(Dt.Rows.IndexOf(Row) + 1, "BillDisc") = Row("BillDiscAmnt")
            fg(Dt.Rows.IndexOf(Row) + 1, "Rounding") = Row("RoundingAmnt")
            ' Example: a day's sale row with NetSale 2,400.00, BillDiscAmnt 100.00 and
            ' RoundingAmnt -0.50 nets 2,300.50.
            fg(Dt.Rows.IndexOf(Row) + 1, "NetSale") = Row("NetSale") - Row("BillDiscAmnt") - Row("RoundingAmnt")
            ' Here a negative Qty, not a negative net as in ShowBillHD, picks the Return style.
            If Row("Qty") < 0 Then
                fg.Rows(Dt.Rows.IndexOf(Row) + 1).Style = fg.Styles("Return")
            End If
        Next
        fg.AutoSizeCols()
        ' The summary's net, like the grid's, is less the type's signed bill discount and rounding.
        Sql = "SELECT SOInvHD.Docutype, SUM(SOInvDT.GoodQty2* SOInvHD.Sign) AS SumQty, SUM(SOInvDT.GoodAmnt* SOInvHD.Sign) - tblBillDisc.BillDiscAmnt - tblBillDisc.RoundingAmnt AS SumNetSale"
        Sql &= ", SUM(SOInvDT.GoodPrice2 * SOInvHD.Sign) AS SumRetail FROM SOInvHD"
        Sql &= " INNER JOIN SOInvDT ON SOInvHD.SOInvID = SOInvDT.SOInvID"
        Sql &= " INNER JOIN (SELECT SOInvHD_1.DocuType,SUM(SOInvHD_1.RoundingAmnt * SOInvHD_1.Sign) AS RoundingAmnt"
        Sql &= "             ,Sum(SOInvHD_1.BillDiscAmnt * SOInvHD_1.Sign) AS BillDiscAmnt"
        Sql &= "             FROM SOInvHD AS SOInvHD_1"
        Sql &= "             WHERE YEAR(SOInvHD_1.DocuDate)=" & Year.ToString
        Sql &= "             AND MONTH(SOInvHD_1.DocuDate)=" & Month.ToString
        Sql &= "             AND SOInvHD_1.BrchID=" & BrchID.ToString
        Sql &= "             GROUP BY SOInvHD_1.DocuType"
        Sql &= " ) AS tblBillDisc ON SOInvHD.DocuType=tblBillDisc.DocuType"
        Sql &= " Where YEAR(SOInvHD.DocuDate)=" & Year.ToString
        Sql &= " AND MONTH(SOInvHD.DocuDate)=" & Month.ToString
        Sql &= " AND SOInvHD.BrchID=" & BrchID.ToString
        Sql &= " GROUP BY SOInvHD.Docutype,tblBillDisc.BillDiscAmnt,tblBillDisc.RoundingAmnt"
        Sql &= " ORDER BY SOInvHD.Docutype"
        Dt = PublicVar.GetDataTable(Sql, PublicVar.Conn)
        ' Labels are blanked first so a type with no rows this month shows empty text rather than
        ' last month's figures.
        LblSaleQty.Text = ""
        LblSaleRetail.Text = ""
        LblSaleNetSale.Text = ""
        LblRtnQty.Text = ""
        LblRtnRetail.Text = ""
        LblRtnNetSale.Text = ""
        LblChgQty.Text = ""
        LblChgRetail.Text = ""
        LblChgNetSale.Text = ""
        LblSumQty.Text = ""
        LblSumRetail.Text = ""
        LblSumNetSale.Text = ""
        ' Totals take every returned row, including types that have no label of their own.
        Dim SumQty As Integer = 0
        Dim SumRetail As Decimal = 0
        Dim SumNetSale As Decimal = 0
        For Each Row As DataRow In Dt.Rows
            Select Case Row("DocuType")
                Case 107
                    LblSaleQty.Text = Format(Row("SumQty"), "#,##0")
                    LblSaleRetail.Text = Format(Row("SumRetail"), "#,##0.00")
                    LblSaleNetSale.Text = Format(Row("SumNetSale"), "#,##0.00")
                Case 109
                    LblRtnQty.Text = Format(Row("SumQty"), "#,##0")
                    LblRtnRetail.Text = Format(Row("SumRetail"), "#,##0.00")
                    LblRtnNetSale.Text = Format(Row("SumNetSale"), "#,##0.00")
                Case 115
                    LblChgQty.Text = Format(Row("SumQty"), "#,##0")
                    LblChgRetail.Text = Format(Row("SumRetail"), "#,##0.00")
                    LblChgNetSale.Text = Format(Row("SumNetSale"), "#,##0.00")
            End Select
            SumQty += Row("SumQty")
            SumRetail += Row("SumRetail")
            SumNetSale += Row("SumNetSale")
        Next
        ' With no rows at all the totals still show 0 and 0.00.
        LblSumQty.Text = Format(SumQty, "#,##0")
        LblSumRetail.Text = Format(SumRetail, "#,##0.00")
        LblSumNetSale.Text = Format(SumNetSale, "#,##0.00")
        Dt.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the three grids, lists today's receipts, fills the year and month lists and, only
    ''' when Print_Slip is set, prepares both Crystal reports and the slip printer name. The grid
    ''' setup must run before ShowBillHD, which writes by column name and applies the Return style
    ''' added here.
    ''' </summary>
    Private Sub FrmRptSale_S_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Cs As C1.Win.C1FlexGrid.CellStyle
        '// Setup Billing Head
        Cs = fgShowBillHD.Styles.Add("ChkTime")
        Cs.BackColor = Color.LightGray
        Cs = fgShowBillHD.Styles.Add("Return")
        Cs.ForeColor = Color.Red
        Cs = fgShowBillHD.Styles.Add("Normal")
        Cs.ForeColor = Color.Black
        ' Columns are named so every later read and write uses names; InvID and DocuType are
        ' hidden but still hold the values the click, mouse-up and menu handlers read.
        fgShowBillHD.Cols.Count = 10
        fgShowBillHD.Rows.Count = 1
        fgShowBillHD.Cols(0).Name = "No"
        fgShowBillHD.Cols(1).Name = "InvID"
        fgShowBillHD.Cols(2).Name = "DocuTypeName"
        fgShowBillHD.Cols(3).Name = "DocNo"
        fgShowBillHD.Cols(4).Name = "SumAmnt"
        fgShowBillHD.Cols(5).Name = "OnTop"
        fgShowBillHD.Cols(6).Name = "Rounding"
        fgShowBillHD.Cols(7).Name = "NetAmnt"
        fgShowBillHD.Cols(8).Name = "RefNo"
        fgShowBillHD.Cols(9).Name = "DocuType"
        fgShowBillHD.Cols("InvID").Visible = False
        fgShowBillHD.Cols("DocuType").Visible = False
        fgShowBillHD(0, "No") = "No"
        fgShowBillHD(0, "DocuTypeName") = "ประเภท"
        fgShowBillHD(0, "DocNo") = "เลขที่ใบเสร็จ"
        fgShowBillHD(0, "SumAmnt") = "ยอดรวม"
        fgShowBillHD(0, "OnTop") = "OnTop"
        fgShowBillHD(0, "Rounding") = "ปัดเศษ"
        fgShowBillHD(0, "NetAmnt") = "ยอดสุทธิ"
        fgShowBillHD(0, "NetAmnt") = "ยอดสุทธิ"
        fgShowBillHD(0, "RefNo") = "อ้างอิงจาก"
        ' "n2" shows two decimals with thousands grouping; "n0" on quantity columns shows whole
        ' numbers.
        fgShowBillHD.Cols("SumAmnt").Format = "n2"
        fgShowBillHD.Cols("OnTop").Format = "n2"
        fgShowBillHD.Cols("Rounding").Format = "n2"
        fgShowBillHD.Cols("NetAmnt").Format = "n2"
        fgShowBillHD.Cols("DocuTypeName").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        fgShowBillHD.AutoSizeCols()
        '// Setup Billing Detail
        fgShowBillDT.Cols.Count = 6
        fgShowBillDT.Rows.Count = 1
        fgShowBillDT.Cols(0).Name = "No"
        fgShowBillDT.Cols(1).Name = "GoodCode"
        fgShowBillDT.Cols(2).Name = "Qty"
        fgShowBillDT.Cols(3).Name = "Retail"
        fgShowBillDT.Cols(4).Name = "Discount"
        fgShowBillDT.Cols(5).Name = "NetSale"
        fgShowBillDT(0, "No") = "No"
        fgShowBillDT(0, "GoodCode") = "รหัสสินค้า"
        fgShowBillDT(0, "Qty") = "จำนวนตัว"
        fgShowBillDT(0, "Retail") = "ราคาขาย"
        fgShowBillDT(0, "Discount") = "ส่วนลด"
        fgShowBillDT(0, "NetSale") = "สุทธิ"
        fgShowBillDT.Cols("Qty").Format = "n0"
        fgShowBillDT.Cols("Retail").Format = "n2"
        fgShowBillDT.Cols("NetSale").Format = "n2"
        fgShowBillDT.AutoSizeCols()
        '// แสดงใบเสร็จของวันนี้
        ShowBillHD(Date.Today, PublicVar.CurBranch, fgShowBillHD)
        '///////////////////////////////////////////////////////////
        '// Setup ยอดขายของเดือน
        Cs = fgShowSaleMonthly.Styles.Add("ChkTime")
        Cs.BackColor = Color.LightGray
        Cs = fgShowSaleMonthly.Styles.Add("Return")
        Cs.ForeColor = Color.Red
        Cs = fgShowSaleMonthly.Styles.Add("Normal")
        Cs.ForeColor = Color.Black
        ' Nine columns with column 0 left unnamed; ShowSaleMonth writes to columns 1 to 8 by name.
        fgShowSaleMonthly.Cols.Count = 9
        fgShowSaleMonthly.Rows.Count = 1
        fgShowSaleMonthly.Cols(1).Name = "Date"
        fgShowSaleMonthly.Cols(2).Name = "DocuTypeName"
        fgShowSaleMonthly.Cols(3).Name = "Qty"
        fgShowSaleMonthly.Cols(4).Name = "Retail"
        fgShowSaleMonthly.Cols(5).Name = "GoodDisc"
        fgShowSaleMonthly.Cols(6).Name = "BillDisc"
        fgShowSaleMonthly.Cols(7).Name = "Rounding"
        fgShowSaleMonthly.Cols(8).Name = "NetSale"
        fgShowSaleMonthly(0, "Date") = "วันที่"
        fgShowSaleMonthly(0, "DocuTypeName") = "ประเภท"
        fgShowSaleMonthly(0, "Qty") = "Qty"
        fgShowSaleMonthly(0, "Retail") = "Retail"
        fgShowSaleMonthly(0, "GoodDisc") = "ส่วนลด"
        fgShowSaleMonthly(0, "BillDisc") = "On Top"
        fgShowSaleMonthly(0, "Rounding") = "ปัดเศษ"
        fgShowSaleMonthly(0, "NetSale") = "NetSale"
        fgShowSaleMonthly.Cols("Qty").Format = "n0"
        fgShowSaleMonthly.Cols("Retail").Format = "n2"
        fgShowSaleMonthly.Cols("GoodDisc").Format = "n2"
        fgShowSaleMonthly.Cols("BillDisc").Format = "n2"
        fgShowSaleMonthly.Cols("Rounding").Format = "n2"
        fgShowSaleMonthly.Cols("NetSale").Format = "n2"
        fgShowSaleMonthly.AutoSizeCols()

        ' Counting from 0 down to -1 adds the current year and then the previous year.
        For I = 0 To -1 Step -1
            CmbYear.Items.Add(Date.Today.Year + I)
        Next
        ' The handlers turn SelectedIndex + 1 into the month number, so items must stay in
        ' calendar order from month 1 to 12.
        For I = 1 To 12
            CmbMonth.Items.Add(MonthName(I))
        Next

        If PosOpt.Print_Slip = True Then
            '// โหลดข้อมูล Crystal Report
            CmdPrintDaily.Visible = True
            CmdPrintMonthly.Visible = True
            ' The .rpt files are read from a Report folder under the application's startup path.
            cryRptDaily.Load(Application.StartupPath & "\Report\" & "POS_SaleReportDaily_S.rpt")
            With crConnectionInfo
                .ServerName = PublicVar.dbServer
                .DatabaseName = PublicVar.dbName
                .UserID = PublicVar.dbUser
                .Password = PublicVar.dbPass
            End With
            ' Every table's stored logon is replaced with crConnectionInfo, so the report reads
            ' from the database named in PublicVar.
            CrTables = cryRptDaily.Database.Tables
            For Each CrTable As CrystalDecisions.CrystalReports.Engine.Table In CrTables
                crtableLogoninfo = CrTable.LogOnInfo
                crtableLogoninfo.ConnectionInfo = crConnectionInfo
                CrTable.ApplyLogOnInfo(crtableLogoninfo)
            Next

            cryRptMonthly.Load(Application.StartupPath & "\Report\" & "POS_SaleReportMonthly_S.rpt")
            With crConnectionInfo
                .ServerName = PublicVar.dbServer
                .DatabaseName = PublicVar.dbName
                .UserID = PublicVar.dbUser
                .Password = PublicVar.dbPass
            End With
            CrTables = cryRptMonthly.Database.Tables
            For Each CrTable As CrystalDecisions.CrystalReports.Engine.Table In CrTables
                crtableLogoninfo = CrTable.LogOnInfo
                crtableLogoninfo.ConnectionInfo = crConnectionInfo
                CrTable.ApplyLogOnInfo(crtableLogoninfo)
            Next
            '////////////  Check Config ///////////////////
            Dim FN As String
            Dim Ini As IniFile
            FN = Application.StartupPath & "\config.ini"
            Ini = New IniFile
            'ถ้าไม่พบไฟล์ config ก็ให้เปิดไฟล์ขึ้นมาใหม่เลย
            If Dir(FN) = "" Then
                Using SS As New System.IO.StreamWriter(FN, True)
                End Using
                Ini.Load(FN, False)
                Ini.AddSection(PublicVar.ConfigProfile)
                Ini.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", "")
                Ini.Save(FN)
            End If

            Ini.Load(FN, False)
            Printer_Slip_Name = Ini.GetKeyValue(PublicVar.ConfigProfile, "print_slip_name")
            ' With no stored name the user is asked; a cancelled dialog leaves the name empty and
            ' saves nothing, so the print handlers call SelectPrinter later.
            If Printer_Slip_Name = "" Then
                FrmSelectPrinter.ShowDialog()
                If FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
                    Printer_Slip_Name = FrmSelectPrinter.PrinterSelected
                    Ini.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", Printer_Slip_Name)
                    Ini.Save(FN)
                End If
            End If
            Ini = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Resetting the detail grid to its header row keeps lines of a receipt from the previous date
    ''' from showing.
    ''' </summary>
    Private Sub DTSaleDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTSaleDate.ValueChanged
        ShowBillHD(DTSaleDate.Value, PublicVar.CurBranch, fgShowBillHD)
        fgShowBillDT.Rows.Count = 1
    End Sub

    ''' <summary>
    ''' Lists the lines of the receipt in the current row by reading its hidden InvID; fewer than
    ''' two rows means only the header is present.
    ''' </summary>
    Private Sub fgShowBillHD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgShowBillHD.Click
        If fgShowBillHD.Rows.Count < 2 Then
            Exit Sub
        End If
        ShowBillDT(fgShowBillHD(sender.row, "InvID"), fgShowBillDT)
    End Sub

    ''' <summary>
    ''' CmbYear.Text is converted implicitly to the Integer year; the month number is the list
    ''' position plus one.
    ''' </summary>
    Private Sub CmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShow.Click
        If CmbYear.SelectedIndex = -1 Or CmbMonth.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกปี/เดือน", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ShowSaleMonth(CmbYear.Text, CmbMonth.SelectedIndex + 1, PublicVar.CurBranch, fgShowSaleMonthly)
    End Sub

    ''' <summary>
    ''' Always shows FrmSelectPrinter, preloaded with the stored name, and saves the chosen name
    ''' only on OK; it creates config.ini first if it is missing, as Load does.
    ''' </summary>
    Private Sub SelectPrinter()
        Dim FN As String
        Dim Ini As IniFile
        FN = Application.StartupPath & "\config.ini"
        Ini = New IniFile
        'ถ้าไม่พบไฟล์ config ก็ให้เปิดไฟล์ขึ้นมาใหม่เลย
        If Dir(FN) = "" Then
            Using SS As New System.IO.StreamWriter(FN, True)
            End Using
            Ini.Load(FN, False)
            Ini.AddSection(PublicVar.ConfigProfile)
            Ini.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", "")
            Ini.Save(FN)
        End If
        Ini.Load(FN, False)
        Printer_Slip_Name = Ini.GetKeyValue(PublicVar.ConfigProfile, "print_slip_name")
        FrmSelectPrinter.PrinterSelected = Printer_Slip_Name
        FrmSelectPrinter.ShowDialog()
        If FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
            Printer_Slip_Name = FrmSelectPrinter.PrinterSelected
            Ini.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", Printer_Slip_Name)
            Ini.Save(FN)
        End If
        Ini = Nothing
    End Sub

    ''' <summary>
    ''' With preview checked, FrmShowReport receives the report name, branch and selected date;
    ''' otherwise the preloaded cryRptDaily gets BrchID and SaleDate and prints to
    ''' Printer_Slip_Name.
    ''' </summary>
    Private Sub CmdPrintDaily_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrintDaily.Click
        Dim FrmPre As FrmShowReport
        ' The preview shows the same _S slip layout that the print sends to the slip printer.
        If ChkDailyPreview.Checked = True Then
            FrmPre = New FrmShowReport
            FrmPre.RptName = "RptSaleDaily_S"
            FrmPre.RptBrchID = PublicVar.CurBranch
            FrmPre.StartDate = DTSaleDate.Value
            FrmPre.StartPosition = FormStartPosition.CenterScreen
            FrmPre.ShowDialog(Me)
        Else
            ' An empty name sends the user through SelectPrinter before the printer is assigned.
            If Printer_Slip_Name = "" Then
                SelectPrinter()
            End If
            cryRptDaily.PrintOptions.PrinterName = Printer_Slip_Name
            cryRptDaily.SetParameterValue("BrchID", PublicVar.CurBranch)
            cryRptDaily.SetParameterValue("SaleDate", DTSaleDate.Value)
            ' Arguments ask for one copy, uncollated, with start and end page 0, which Crystal
            ' treats as all pages.
            cryRptDaily.PrintToPrinter(1, False, 0, 0)
            MsgBox("สั่งพิมพ์เรียบร้อยแล้ว", MsgBoxStyle.Information)
        End If
    End Sub


    Private Sub CmdPrintMonthly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrintMonthly.Click
        Dim StartDate As Date
        Dim StopDate As Date
        ' Same guard as CmdShow_Click, since both dates below are built from the two lists.
        If CmbYear.SelectedIndex = -1 Or CmbMonth.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือก ปี/เดือน", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' StartDate is day 1; StopDate uses DaysInMonth, so a 30-day month ends on day 30 and
        ' February follows leap years.
        StartDate = DateSerial(CmbYear.Text, CmbMonth.SelectedIndex + 1, 1)
        StopDate = DateSerial(CmbYear.Text, CmbMonth.SelectedIndex + 1, DateTime.DaysInMonth(CmbYear.Text, CmbMonth.SelectedIndex + 1))
        Dim FrmPre As FrmShowReport
        If ChkMonthlyPreview.Checked = True Then
            FrmPre = New FrmShowReport
            FrmPre.RptName = "RptSaleMonthly_S"
            FrmPre.RptBrchID = PublicVar.CurBranch
            FrmPre.StartDate = StartDate
            FrmPre.StopDate = StopDate
            FrmPre.StartPosition = FormStartPosition.CenterScreen
            FrmPre.ShowDialog(Me)
        Else
            If Printer_Slip_Name = "" Then
                SelectPrinter()
            End If
            cryRptMonthly.PrintOptions.PrinterName = Printer_Slip_Name
            cryRptMonthly.SetParameterValue("BrchID", PublicVar.CurBranch)
            cryRptMonthly.SetParameterValue("StartDate", StartDate)
            cryRptMonthly.SetParameterValue("StopDate", StopDate)
            cryRptMonthly.PrintToPrinter(1, False, 0, 0)
            MsgBox("สั่งพิมพ์เรียบร้อยแล้ว", MsgBoxStyle.Information)
        End If
    End Sub


    ''' <summary>
    ''' Runs for every mouse button so the menu items always match the current receipt's type; only
    ''' a right click then opens the context menu at the pointer position.
    ''' </summary>
    Private Sub fgShowBillHD_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgShowBillHD.MouseUp
        Dim DocuType As Integer
        If fgShowBillHD.Rows.Count < 2 Then
            Exit Sub
        End If
        If fgShowBillHD.Row < 1 Then
            Exit Sub
        End If
        ' DocuType comes from the hidden column filled by ShowBillHD.
        DocuType = fgShowBillHD(fgShowBillHD.Row, "DocuType")
        MnuPrintInvDup.Visible = False
        MnuPrintCNDup.Visible = False
        ' Type 107 shows only the Invoice item, 109 only the CN item, and any other type hides
        ' both.
        Select Case DocuType
            Case 107
                MnuPrintInvDup.Visible = True
            Case 109
                MnuPrintCNDup.Visible = True
        End Select
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            MnuRCSalesHD.Show(fgShowBillHD, New System.Drawing.Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmShowReport with the Invoice report for the current row's SOInvID and a fixed StrVal
    ''' text.
    ''' </summary>
    Private Sub MnuPrintInvDup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPrintInvDup.Click
        Dim FrmShow As FrmShowReport
        FrmShow = New FrmShowReport
        FrmShow.RptName = "Invoice"
        FrmShow.StrVal = "ต้นฉบับ"
        FrmShow.DocuID = fgShowBillHD(fgShowBillHD.Row, "InvID")
        FrmShow.StartPosition = FormStartPosition.CenterScreen
        FrmShow.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Same as the Invoice item but with RptName CN.
    ''' </summary>
    Private Sub MnuPrintCNDup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPrintCNDup.Click
        Dim FrmShow As FrmShowReport
        FrmShow = New FrmShowReport
        FrmShow.RptName = "CN"
        FrmShow.StrVal = "ต้นฉบับ"
        FrmShow.DocuID = fgShowBillHD(fgShowBillHD.Row, "InvID")
        FrmShow.StartPosition = FormStartPosition.CenterScreen
        FrmShow.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Hands the current row's SOInvID to FrmSlipUpload in a modal dialog; a header or empty
    ''' selection exits first.
    ''' </summary>
    Private Sub UploadSlipToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadSlipToolStripMenuItem.Click
        Dim FrmUp As FrmSlipUpload
        If fgShowBillHD.Row < 1 Then
            Exit Sub
        End If
        FrmUp = New FrmSlipUpload
        FrmUp.SOInvID = fgShowBillHD(fgShowBillHD.Row, "InvID")
        FrmUp.StartPosition = FormStartPosition.CenterScreen
        FrmUp.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Loads POS_Slip.rpt fresh on each click, logs its tables on and prints one copy of the
    ''' current receipt to Printer_Slip_Name. Requiring Print_Slip means Load has already filled
    ''' crConnectionInfo, which this handler reuses without refilling.
    ''' </summary>
    Private Sub MnuPrintSlipDup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPrintSlipDup.Click
        If Not PosOpt.Print_Slip Then
            Exit Sub
        End If
        If fgShowBillHD.Rows.Count < 2 Then
            Exit Sub
        End If
        If fgShowBillHD.Row < 1 Then
            Exit Sub
        End If
        Dim cryRpt As ReportDocument
        cryRpt = New ReportDocument
        cryRpt.Load(Application.StartupPath & "\Report\" & "POS_Slip.rpt")
        CrTables = cryRpt.Database.Tables
        For Each CrTable As CrystalDecisions.CrystalReports.Engine.Table In CrTables
            crtableLogoninfo = CrTable.LogOnInfo
            crtableLogoninfo.ConnectionInfo = crConnectionInfo
            CrTable.ApplyLogOnInfo(crtableLogoninfo)
        Next

        cryRpt.PrintOptions.PrinterName = Printer_Slip_Name
        ' The receipt is chosen by the hidden InvID of the current row, the same value the menu
        ' items use.
        cryRpt.SetParameterValue("SOInvID", fgShowBillHD(fgShowBillHD.Row, "InvID"))
        cryRpt.SetParameterValue("CopyDoc", 0)
        cryRpt.SetParameterValue("ExceptGrade", 0)
        cryRpt.PrintToPrinter(1, False, 0, 0)
    End Sub
End Class
End Namespace
