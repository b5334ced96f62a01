' Fills a daily sales report for one branch and date from the POS database. ShowBillHD lists every
' bill header of that day in the caller's grid, computes quantity, retail, net-sale and on-top
' totals per document type into the form's labels, and then opens the first bill. ShowBillDT loads
' one bill's line items into the grid it is given and that bill's payments into the form's
' fgPayment grid. Both methods query through PublicVar.GetDataTable on PublicVar.Conn, and
' ShowBillDT is reached from ShowBillHD whenever the day has at least one bill.
Namespace POS
Partial Public Class FrmRptSale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the bill list, the summary labels and the first bill's detail in that order, since
    ''' the detail step reads the first bill's InvID back out of the grid just filled.
    ''' </summary>
    Public Sub ShowBillHD(ByVal SaleDate As Date, ByVal BrchID As Long, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim DT As DataTable
        Dim i As Integer
        Dim SQL As String
        ' SumQty is an Integer while the other accumulators are Decimal, so the summed quantities
        ' are stored as whole numbers in the overall total.
        Dim SumQty As Integer = 0
        Dim SumSale As Decimal = 0
        Dim SumOntop As Decimal = 0
        Dim SumNetSale As Decimal = 0
        Dim SaleQty As Decimal = 0
        Dim SaleSale As Decimal = 0
        Dim SaleOntop As Decimal = 0
        Dim SaleNetSale As Decimal = 0
        Dim RtnQty As Decimal = 0
        Dim RtnSale As Decimal = 0
        Dim RtnOntop As Decimal = 0
        Dim RtnNetSale As Decimal = 0
        Dim ChgQty As Decimal = 0
        Dim ChgSale As Decimal = 0
        Dim ChgOntop As Decimal = 0
        Dim ChgNetSale As Decimal = 0

        SQL = "Select SOInvHD.*,ICDocuTypeHD.DocuTypeName From SOInvHD"
        SQL += " INNER JOIN ICDocuTypeHD ON SOInvHD.DocuType=ICDocuTypeHD.DocuType"
        SQL += " Where BrchID=" & BrchID
        ' The date goes in as unpadded month/day/year text, so March 7 becomes "3/7/" followed by
        ' the year, and is matched against DocuDate as a string literal.
        SQL += " AND DocuDate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
        SQL += " Order By SOInvHD.SOInvID"
        DT = PublicVar.GetDataTable(SQL, PublicVar.Conn)

        ' Dropping every data row first means rows added back start without the Return style or
        ' values left by an earlier date or branch.
        fg.Rows.Count = 1
        fg.Rows.Count = DT.Rows.Count + 1
        For i = 0 To DT.Rows.Count - 1
            fg.Item(i + 1, "No") = i + 1
            fg.Item(i + 1, "InvID") = DT.Rows(i)("SOInvID")
            fg.Item(i + 1, "DocuType") = DT.Rows(i)("DocuType")
            fg.Item(i + 1, "DocuTypeName") = DT.Rows(i)("DocuTypeName")
            fg.Item(i + 1, "DocNo") = DT.Rows(i)("DocuNo")
            ' Each amount is multiplied by the header's Sign column, so a bill whose Sign is -1
            ' and whose goods total is 250 shows -250.
            fg.Item(i + 1, "SumAmnt") = DT.Rows(i)("SumGoodAmnt") * DT.Rows(i)("Sign")
            fg.Item(i + 1, "OnTop") = DT.Rows(i)("BillDiscAmnt") * DT.Rows(i)("Sign")
            fg.Item(i + 1, "Rounding") = DT.Rows(i)("RoundingAmnt") * DT.Rows(i)("Sign")
            fg.Item(i + 1, "NetAmnt") = DT.Rows(i)("NetAmnt") * DT.Rows(i)("Sign")
            fg.Item(i + 1, "RefNo") = DT.Rows(i)("RefNo")
            ' The test reads the already signed NetAmnt, so only bills that come out negative
            ' after applying Sign get the Return row style.
            If fg.Item(i + 1, "NetAmnt") < 0 Then
                fg.Rows(i + 1).Style = fg.Styles("Return")
            End If
        Next
        fg.AutoSizeCols()
        'Show Summary Amount--//
        SQL = "Select SOInvHD.DocuType,tblBillDisc.SumBillDisc,tblBillDisc.SumRounding,Sum(SOInvDT.GoodQty2*SOInvHD.Sign) AS Qty"
        ' Quantity, retail and line amounts are summed per detail line and signed by the header,
        ' giving one row per document type.
        SQL += ",Sum(SOInvDT.GoodPrice2*SOInvHD.Sign) AS Retail,Sum(SOInvDT.GoodAmnt*SOInvHD.Sign) AS NetSale"
        SQL += " From SOInvHD"
        SQL += " INNER JOIN SOInvDT ON SOInvHD.SOInvID=SOInvDT.SOInvID"
        SQL += " INNER JOIN "
        ' Bill discount and rounding live on the header, so they are totalled per document type in
        ' this derived table before the join; summing them after joining to SOInvDT would count
        ' them once per line item.
        SQL += "                (SELECT SOInvHD_1.DocuType , SUM(SOInvHD_1.BillDiscAmnt * SOInvHD_1.Sign) AS SumBillDisc ,Sum(SOInvHD_1.RoundingAmnt * SOInvHD_1.Sign) AS SumRounding"
        SQL += "                 From SOInvHD AS SOInvHD_1"
        SQL += "                 WHERE SOInvHD_1.Docudate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
        SQL += "                 AND SOInvHD_1.BrchID=" & BrchID
        SQL += "                 GROUP BY SOInvHD_1.Docutype"
        SQL += "                 ) as tblBillDisc ON SOInvHD.Docutype=tblBillDisc.Docutype"
        SQL += " Where SOInvHD.BrchID=" & BrchID
        SQL += " AND SOInvHD.DocuDate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
        ' SumBillDisc and SumRounding are grouped on as well, which is valid because the derived
        ' table holds exactly one value of each per document type.
        SQL += " Group By SOInvHD.DocuType,tblBillDisc.SumBillDisc,tblBillDisc.SumRounding"
        SQL += " Order By SOInvHD.DocuType"
        DT = PublicVar.GetDataTable(SQL, PublicVar.Conn)
        For i = 0 To DT.Rows.Count - 1
            ' Only the three document types below get their own accumulators; rows of any other
            ' type still reach the overall totals after this block.
            Select Case DT.Rows(i)("DocuType")
                Case 107 'Sale
                    Me.LblSaleQtyD.Text = Format(DT.Rows(i)("Qty"), "#,##0")
                    Me.LblSaleRetailD.Text = Format(DT.Rows(i)("Retail"), "#,##0.00")
                    ' Net sale is the summed line amount less bill discount and rounding, e.g.
                    ' 1000 - 50 - 0.25 = 949.75, while on-top is 50 + 0.25 = 50.25.
                    Me.LblSaleNetSaleD.Text = Format(DT.Rows(i)("NetSale") - DT.Rows(i)("SumBillDisc") - DT.Rows(i)("SumRounding"), "#,##0.00")

                    SaleQty += DT.Rows(i)("Qty")
                    SaleSale += DT.Rows(i)("Retail")
                    SaleNetSale += (DT.Rows(i)("NetSale") - DT.Rows(i)("SumBillDisc") - DT.Rows(i)("SumRounding"))
                    SaleOntop += (DT.Rows(i)("SumBillDisc") + DT.Rows(i)("SumRounding"))
                Case 109 'Return
                    Me.LblRtnQtyD.Text = Format(DT.Rows(i)("Qty"), "#,##0")
                    Me.LblRtnRetailD.Text = Format(DT.Rows(i)("Retail"), "#,##0.00")
                    Me.LblRtnNetSaleD.Text = Format(DT.Rows(i)("NetSale") - DT.Rows(i)("SumBillDisc") - DT.Rows(i)("SumRounding"), "#,##0.00")

                    RtnQty += DT.Rows(i)("Qty")
                    RtnSale += DT.Rows(i)("Retail")
                    RtnNetSale += (DT.Rows(i)("NetSale") - DT.Rows(i)("SumBillDisc") - DT.Rows(i)("SumRounding"))
                    RtnOntop += (DT.Rows(i)("SumBillDisc") + DT.Rows(i)("SumRounding"))
                Case 115 'Change
                    Me.LblChgQtyD.Text = Format(DT.Rows(i)("Qty"), "#,##0")
                    Me.LblChgRetailD.Text = Format(DT.Rows(i)("Retail"), "#,##0.00")
                    Me.LblChgNetSaleD.Text = Format(DT.Rows(i)("NetSale") - DT.Rows(i)("SumBillDisc") - DT.Rows(i)("SumRounding"), "#,##0.00")

                    ChgQty += DT.Rows(i)("Qty")
                    ChgSale += DT.Rows(i)("Retail")
                    ChgNetSale += (DT.Rows(i)("NetSale") - DT.Rows(i)("SumBillDisc") - DT.Rows(i)("SumRounding"))
                    ChgOntop += (DT.Rows(i)("SumBillDisc") + DT.Rows(i)("SumRounding"))
            End Select
            ' These run for every row regardless of type, so the overall totals can exceed the sum
            ' of the sale, return and change totals.
            SumQty += DT.Rows(i)("Qty")
            SumSale += DT.Rows(i)("Retail")
            SumNetSale += (DT.Rows(i)("NetSale") - DT.Rows(i)("SumBillDisc") - DT.Rows(i)("SumRounding"))
            SumOntop += (DT.Rows(i)("SumBillDisc") + DT.Rows(i)("SumRounding"))
        Next
        ' The labels are written from the accumulators after the loop, so a type with no rows
        ' shows 0 and the values written inside the loop are replaced.
        Me.LblSumQtyD.Text = Format(SumQty, "#,##0")
        Me.LblSumRetailD.Text = Format(SumSale, "#,##0.00")
        Me.LblSumNetSaleD.Text = Format(SumNetSale, "#,##0.00")
        Me.LblSumOnTopD.Text = Format(SumOntop, "#,##0.00")
        Me.LblSaleQtyD.Text = Format(SaleQty, "#,##0")
        Me.LblSaleRetailD.Text = Format(SaleSale, "#,##0.00")
        Me.LblSaleNetSaleD.Text = Format(SaleNetSale, "#,##0.00")
        Me.LblSaleOnTopD.Text = Format(SaleOntop, "#,##0.00")
        Me.LblChgQtyD.Text = Format(ChgQty, "#,##0")
        Me.LblChgRetailD.Text = Format(ChgSale, "#,##0.00")
        Me.LblChgNetSaleD.Text = Format(ChgNetSale, "#,##0.00")
        Me.LblChgOntopD.Text = Format(ChgOntop, "#,##0.00")
        Me.LblRtnQtyD.Text = Format(RtnQty, "#,##0")
        Me.LblRtnRetailD.Text = Format(RtnSale, "#,##0.00")
        Me.LblRtnNetSaleD.Text = Format(RtnNetSale, "#,##0.00")
        Me.LblRtnOnTopD.Text = Format(RtnOntop, "#,##0.00")

        DT.Dispose()

        ' Row 1 is the first bill when any exist. Otherwise the line-item and payment grids are
        ' cut back to their headers.
        If fg.Rows.Count > 1 Then
            ShowBillDT(CLng(fg.Item(1, "InvID")), Me.fgShowBillDT)
        Else
            Me.fgShowBillDT.Rows.Count = 1
            Me.fgPayment.Rows.Count = 1
        End If

    End Sub
    ''' <summary>
    ''' Fills the given grid with the bill's line items ordered by ListNo, then fills fgPayment with
    ''' its payments; the payment grid is fixed to the form whatever grid is passed in.
    ''' </summary>
    Public Sub ShowBillDT(ByVal SOInvID As Long, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim DT As DataTable
        Dim i As Integer
        Dim SQL As String

        SQL = "Select SOInvDT.*,EMGood.GoodCode From SOInvDT"
        SQL += " INNER JOIN EMGood ON SOInvDT.GoodID=EMGood.GoodID"
        SQL += " Where SOInvID=" & SOInvID
        SQL += " Order By ListNo"
        DT = PublicVar.GetDataTable(SQL, PublicVar.Conn)

        ' Resizing to the new count plus the header row removes lines left over from a previously
        ' shown longer bill.
        fg.Rows.Count = DT.Rows.Count + 1
        For i = 0 To DT.Rows.Count - 1
            fg.Item(i + 1, "No") = DT.Rows(i)("ListNo")
            fg.Item(i + 1, "GoodCode") = DT.Rows(i)("GoodCode")
            fg.Item(i + 1, "Qty") = DT.Rows(i)("GoodQty2")
            fg.Item(i + 1, "Retail") = DT.Rows(i)("GoodPrice2")
            ' Appending an empty string makes a null discount formula show as blank text.
            fg.Item(i + 1, "Discount") = DT.Rows(i)("GoodDiscFomula") & ""
            fg.Item(i + 1, "NetSale") = DT.Rows(i)("GoodAmnt")
            ' The O2O column is checked only when the line's ShipFlag equals "P".
            fg.Item(i + 1, "O2O") = IIf(DT.Rows(i)("ShipFlag") = "P", True, False)
        Next
        fg.AutoSizeCols()

        'Show Payment
        SQL = "SELECT AMPaymentChannel.PaymentName, SOInvPaymentChannel.PaidAmnt, SOInvPaymentChannel.InvoiceNo"
        SQL += " FROM SOInvPaymentChannel"
        SQL += " INNER JOIN AMPaymentChannel ON SOInvPaymentChannel.PaymentID=AMPaymentChannel.PaymentID"
        SQL += " WHERE SOInvPaymentChannel.SOInvID=" & SOInvID
        SQL += " ORDER BY SOInvPaymentChannel.PaymentID"
        DT = PublicVar.GetDataTable(SQL, PublicVar.Conn)
        ' With no payment rows this leaves only the header, clearing the previous bill's payments.
        Me.fgPayment.Rows.Count = DT.Rows.Count + 1
        For i = 0 To DT.Rows.Count - 1
            Me.fgPayment.Item(i + 1, "PaymentName") = DT.Rows(i)("PaymentName")
            Me.fgPayment.Item(i + 1, "PaidAmnt") = DT.Rows(i)("PaidAmnt")
            Me.fgPayment.Item(i + 1, "PaymentRefNo") = DT.Rows(i)("InvoiceNo")
        Next
        Me.fgPayment.AutoSizeCols()
        DT.Dispose()
    End Sub

End Class
End Namespace
