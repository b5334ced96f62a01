' Builds a monthly sales report for one branch. A detail grid gets one row per document date and
' document type, then summary labels show figures per document type plus grand totals.
' ShowSaleMonth runs two grouped queries through GetDataTable on Conn. The first fills the grid
' and the second fills the labels. Each detail quantity and amount is multiplied by its header's
' Sign, so documents with opposite signs net against each other inside every sum.
Imports C1.Win.C1FlexGrid

Namespace POS
Partial Public Class FrmRptSale
    Inherits System.Windows.Forms.Form

    Public Sub ShowSaleMonth(ByVal Year As Integer, ByVal Month As Integer, ByVal BrchID As Integer, ByVal fg As C1FlexGrid)
        Dim nSumQty As Single = 0, nSaleAmnt As Decimal = 0, nChgAmnt As Decimal = 0, nSumOnTop As Decimal = 0
        Dim dt As DataTable, SQL As String

        'Sale------------------------------------------------------------------------------------------------
        SQL = "Select SOInvHD.DocuType,DocuTypeName,SOInvHD.DocuDate"
        SQL += ",Sum(SOInvDT.GoodQty2*SOInvHD.Sign) AS Qty, Sum(SOInvDT.GoodPrice2*SOInvHD.Sign) AS Retail"
        SQL += ",Sum(SOInvDT.GoodAmnt*SOInvHD.Sign) AS NetSale, Sum(SOInvDT.GoodDiscAmnt*SOInvHD.Sign) AS GoodDiscAmnt"
        ' Bill discount and rounding are stored on headers. A header joined to its detail lines
        ' repeats once per line, so summing these amounts in the outer query would count them
        ' several times. The correlated subqueries instead sum them once per header, for the same
        ' date, branch and type.
        SQL += ",(SELECT SUM(BillDiscAmnt * Sign)"
        SQL += " FROM SOInvHD AS SOInvHD_1"
        SQL += " WHERE (DocuDate = soinvhd.docudate) AND (BrchID =" & BrchID.ToString & ") AND DocuType=SOInvHD.Docutype) AS BillDiscAmnt"
        SQL += ",(SELECT SUM(RoundingAmnt * Sign)"
        SQL += " FROM SOInvHD AS SOInvHD_2"
        SQL += " WHERE (DocuDate = soinvhd.docudate) AND (BrchID =" & BrchID.ToString & ") AND DocuType=SOInvHD.Docutype) AS RoundingAmnt"
        SQL += " From SOInvHD"
        SQL += " INNER JOIN SOInvDT ON SOInvHD.SOInvID=SOInvDT.SOInvID"
        SQL += " INNER JOIN ICDocuTypeHD ON SOInvHD.DocuType=ICDocuTypeHD.DocuType"
        SQL += " INNER JOIN EMBrch ON SOInvHD.BrchID=EMBrch.BrchID"
        ' Keeps only branches that appear in EMInve. DISTINCT stops that join from multiplying the
        ' rows being summed.
        SQL += " INNER JOIN (SELECT DISTINCT BrchID FROM EMInve) AS EMInve ON EMBrch.BrchID=EMInve.BrchID"
        SQL += " Where YEAR(SOInvHD.DocuDate)=" & Year.ToString
        SQL += " AND MONTH(SOInvHD.DocuDate)=" & Month.ToString
        SQL += " AND EMBrch.BrchID=" & BrchID.ToString
        SQL += " Group By SOInvHD.DocuDate,SOInvHD.DocuType,DocuTypeName"
        SQL += " Order By SOInvHD.DocuDate,SOInvHD.DocuType"
        dt = GetDataTable(SQL, Conn)

        ' Dropping to 1 row first clears the previous report and keeps header row 0. Data row i
        ' then lands in grid row i+1.
        fg.Rows.Count = 1
        fg.Rows.Count = dt.Rows.Count + 1
        For Each dr As DataRow In dt.Rows
            fg(dt.Rows.IndexOf(dr) + 1, "Date") = dr("DocuDate")
            fg(dt.Rows.IndexOf(dr) + 1, "DocuTypeName") = dr("DocuTypeName")
            fg(dt.Rows.IndexOf(dr) + 1, "Qty") = dr("Qty")
            fg(dt.Rows.IndexOf(dr) + 1, "Retail") = dr("Retail")
            fg(dt.Rows.IndexOf(dr) + 1, "GoodDisc") = dr("GoodDiscAmnt")
            fg(dt.Rows.IndexOf(dr) + 1, "BillDisc") = dr("BillDiscAmnt")
            fg(dt.Rows.IndexOf(dr) + 1, "Rounding") = dr("RoundingAmnt")
            ' Net sale subtracts the header-level amounts. For example, goods amount 1000, bill
            ' discount 50 and rounding 0.25 give 949.75.
            fg(dt.Rows.IndexOf(dr) + 1, "NetSale") = dr("NetSale") - dr("BillDiscAmnt") - dr("RoundingAmnt")
            ' A date/type group whose signed quantity totals below zero is drawn with the "Return"
            ' style.
            If dr("Qty") < 0 Then fg.Rows(dt.Rows.IndexOf(dr) + 1).Style = fg.Styles("Return")
        Next
        fg.AutoSizeCols()

        'Summary ------------------------------------------------------------------------------------------------
        SQL = "SELECT SOInvHD.Docutype, SUM(SOInvDT.GoodQty2* SOInvHD.Sign) AS SumQty, SUM(SOInvDT.GoodAmnt* SOInvHD.Sign) AS SumNetSale"
        SQL += ", SUM(SOInvDT.GoodPrice2 * SOInvHD.Sign) AS SumRetail"
        SQL += ",(SELECT SUM(BillDiscAmnt * Sign)"
        SQL += " FROM SOInvHD AS soinvhd_1"
        ' These subqueries filter on the whole month, matching the outer WHERE, so each type's
        ' header amounts cover the same documents as its detail sums.
        SQL += " WHERE (YEAR(DocuDate) =" & Year.ToString & ") AND (MONTH(DocuDate) =" & Month.ToString & ") AND (BrchID =" & BrchID.ToString & ") AND (Docutype = SOInvHD.Docutype)) AS BillDiscAmnt"
        SQL += ",(SELECT SUM(RoundingAmnt * Sign)"
        SQL += " FROM SOInvHD AS soinvhd_2"
        SQL += " WHERE (YEAR(DocuDate) =" & Year.ToString & ") AND (MONTH(DocuDate) =" & Month.ToString & ") AND (BrchID =" & BrchID.ToString & ") AND (Docutype = SOInvHD.Docutype)) AS RoundingAmnt"
        SQL += " FROM SOInvHD"
        SQL += " INNER JOIN SOInvDT ON SOInvHD.SOInvID = SOInvDT.SOInvID"
        SQL += " Where YEAR(SOInvHD.DocuDate)=" & Year.ToString
        SQL += " AND MONTH(SOInvHD.DocuDate)=" & Month.ToString
        SQL += " AND SOInvHD.BrchID=" & BrchID.ToString
        SQL += " GROUP BY SOInvHD.Docutype"
        SQL += " ORDER BY SOInvHD.Docutype"
        dt = GetDataTable(SQL, Conn)

        ' Labels are blanked first so a document type with no rows this month shows empty instead
        ' of the previous report's value.
        LblSaleQty.Text = ""
        LblSaleRetail.Text = ""
        LblSaleNetSale.Text = ""
        LblSaleOnTop.Text = ""
        LblRtnQty.Text = ""
        LblRtnRetail.Text = ""
        LblRtnNetSale.Text = ""
        LblRtnOnTop.Text = ""
        LblChgQty.Text = ""
        LblChgRetail.Text = ""
        LblChgNetSale.Text = ""
        LblChgOnTop.Text = ""
        LblSumQty.Text = ""
        LblSumRetail.Text = ""
        LblSumNetSale.Text = ""
        For Each dr As DataRow In dt.Rows
            ' Only types 107, 109 and 115 have their own labels. Rows of any other type are
            ' skipped here but still added to the totals below.
            Select Case dr("DocuType")
                Case 107    'Sale
                    LblSaleQty.Text = Format(dr("SumQty"), "#,##0")
                    LblSaleRetail.Text = Format(dr("SumRetail"), "#,##0.00")
                    ' "On top" is bill discount plus rounding, and the net sale shown excludes it,
                    ' so net plus on-top equals the goods amount.
                    LblSaleNetSale.Text = Format(dr("SumNetSale") - (dr("BillDiscAmnt") + dr("RoundingAmnt")), "#,##0.00")
                    LblSaleOnTop.Text = Format(dr("BillDiscAmnt") + dr("RoundingAmnt"), "#,##0.00")

                Case 109    'Return
                    LblRtnQty.Text = Format(dr("SumQty"), "#,##0")
                    LblRtnRetail.Text = Format(dr("SumRetail"), "#,##0.00")
                    LblRtnNetSale.Text = Format(dr("SumNetSale") - (dr("BillDiscAmnt") + dr("RoundingAmnt")), "#,##0.00")
                    LblRtnOnTop.Text = Format(dr("BillDiscAmnt") + dr("RoundingAmnt"), "#,##0.00")

                Case 115    'Change
                    LblChgQty.Text = Format(dr("SumQty"), "#,##0")
                    LblChgRetail.Text = Format(dr("SumRetail"), "#,##0.00")
                    LblChgNetSale.Text = Format(dr("SumNetSale") - (dr("BillDiscAmnt") + dr("RoundingAmnt")), "#,##0.00")
                    LblChgOnTop.Text = Format(dr("BillDiscAmnt") + dr("RoundingAmnt"), "#,##0.00")
            End Select

            nSumQty += dr("SumQty")
            nSaleAmnt += dr("SumRetail")
            ' nChgAmnt accumulates net sale across every returned type and feeds LblSumNetSale.
            nChgAmnt += dr("SumNetSale") - (dr("BillDiscAmnt") + dr("RoundingAmnt"))
            nSumOnTop += dr("BillDiscAmnt") + dr("RoundingAmnt")
        Next
        ' Totals use the same formats as the per-type labels: whole numbers for quantity, two
        ' decimals for money.
        LblSumQty.Text = Format(nSumQty, "#,##0")
        LblSumRetail.Text = Format(nSaleAmnt, "#,##0.00")
        LblSumNetSale.Text = Format(nChgAmnt, "#,##0.00")
        LblSumOnTop.Text = Format(nSumOnTop, "#,##0.00")
        dt.Dispose()
    End Sub

End Class
End Namespace
