' Shows the current branch's stock as of today, first as summary labels from one stock query and
' then as two FlexGrid breakdowns, by group and by grade and season. All work runs in the Load
' handler. It first sets the total-row styles, then refills each grid and appends total rows below
' the data.
Namespace POS
Public Class FrmStockOverAll

    Private Sub FrmStockOverAll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CS As C1.Win.C1FlexGrid.CellStyle
        ' Total rows that Subtotal adds later in this handler take this GrandTotal style, so they
        ' show bold white on black.
        CS = fgByGroup.Styles(C1.Win.C1FlexGrid.CellStyleEnum.GrandTotal)
        With CS
            .BackColor = Color.Black
            .ForeColor = Color.White
            .Font = New Font(fgByGroup.Font.Name, fgByGroup.Font.Size, FontStyle.Bold)
            .Format = "n0"
        End With
        CS = fgByGrade.Styles(C1.Win.C1FlexGrid.CellStyleEnum.GrandTotal)
        With CS
            .BackColor = Color.Black
            .ForeColor = Color.White
            .Font = New Font(fgByGrade.Font.Name, fgByGrade.Font.Size, FontStyle.Bold)
            .Format = "n0"
        End With
        CS = fgByGrade.Styles(C1.Win.C1FlexGrid.CellStyleEnum.Subtotal0)
        With CS
            .BackColor = Color.DarkRed
            .ForeColor = Color.White
            .Font = New Font(fgByGrade.Font.Name, fgByGrade.Font.Size, FontStyle.Bold)
            .Format = "n0"
        End With
        Dim Dt As DataTable = WH.StockRemain(PublicVar.CurBranch, Date.Today)
        LblBranch.Text = "สต็อกล่าสุด สาขา : " & PublicVar.CurBranchShort
        ' Only the first row is read, so the stock query must return at least one row.
        LblStockQty.Text = Format(Dt.Rows(0)("SumQty"), "#,##0")
        LblCost.Text = Format(Dt.Rows(0)("SumCost"), "#,##0.00")
        LblRetail.Text = Format(Dt.Rows(0)("SumRetail"), "#,##0.00")
        'แบ่งตาม group
        Dt = WH.QtyBalByGroup(PublicVar.CurBranch, Date.Today)
        fgByGroup.Clear()
        fgByGroup.Cols.Count = 3
        fgByGroup.Cols(1).Caption = "Group"
        fgByGroup.Cols(2).Caption = "Qty"
        ' Row 0 holds captions, so data fills rows 1 to N. With 3 groups the grid has 4 rows
        ' before totals are added.
        fgByGroup.Rows.Count = Dt.Rows.Count + 1
        ' Removes total rows left from an earlier fill.
        fgByGroup.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Clear)
        For Each R As DataRow In Dt.Rows
            fgByGroup(Dt.Rows.IndexOf(R) + 1, 1) = R("GoodGroupName")
            fgByGroup(Dt.Rows.IndexOf(R) + 1, 2) = Format(R("SumQty"), "#,##0")
        Next
        fgByGroup.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData
        ' Level -1 adds one grand total row below the data that sums column 2.
        fgByGroup.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, -1, 0, 2, "Total {0}")
        fgByGroup.AutoSizeCols()
        'แบ่งตาม Grade
        Dt = WH.QtyBalByGrade(PublicVar.CurBranch, Date.Today)
        fgByGrade.Clear()
        fgByGrade.Cols.Count = 4
        fgByGrade.Cols(1).Caption = "Grade"
        fgByGrade.Cols(2).Caption = "Season"
        fgByGrade.Cols(3).Caption = "Qty"
        fgByGrade.Rows.Count = Dt.Rows.Count + 1
        fgByGrade.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Clear)
        For Each R As DataRow In Dt.Rows
            fgByGrade(Dt.Rows.IndexOf(R) + 1, 1) = R("GoodGradeCode")
            fgByGrade(Dt.Rows.IndexOf(R) + 1, 2) = R("GoodClassCode")
            fgByGrade(Dt.Rows.IndexOf(R) + 1, 3) = Format(R("SumQty"), "#,##0")
        Next
        fgByGrade.Tree.Column = 0
        fgByGrade.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.CompleteLeaf
        fgByGrade.Tree.LineColor = Color.Black
        fgByGrade.Tree.Indent = 30
        fgByGrade.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Nodes
        fgByGrade.AutoSizeCol(fgByGrade.Tree.Column)
        fgByGrade.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData
        fgByGrade.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, -1, 0, 3, "Grand Total")
        ' Level 0 adds a dark red subtotal row each time the grade in column 1 changes, summing
        ' column 3. The tree in column 0 outlines these rows.
        fgByGrade.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, 0, 1, 3, "Total {0}")
        fgByGrade.AutoSizeCols()

    End Sub

End Class
End Namespace
