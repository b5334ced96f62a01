Namespace POS
''' <summary>
''' Shows the remaining stock of each product code in a design, as a grid with one column per
''' inventory location. Pressing Enter or the search button passes the trimmed keyword to
''' SearchData. SearchData first queries the distinct location names and builds the columns through
''' SetFG, then queries the per-code, per-location totals and fills the rows. Both queries match the
''' keyword either as a design code or as the barcode of any good in that design, and they drop
''' pairs whose summed quantity is zero.
''' </summary>
Public Class FrmStockByDesign

    Private Sub SetFG(ByVal dt_brch As DataTable, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        fg.Clear()
        fg.Rows.Count = 1    'เกลี่ยไอ้เส้นทึบๆ
        fg.Cols.Count = 1
        fg.Cols(0).Caption = "รหัสสินค้า"

        ' Column 0 holds the code, and location row i becomes column i+1, so three locations give
        ' four columns.
        fg.Cols.Count = dt_brch.Rows.Count + 1
        fg.Cols(0).Name = "Code"
        For Each dr As DataRow In dt_brch.Rows
            ' The columns are named after the locations so that SearchData can address cells by
            ' location name.
            fg.Cols(dt_brch.Rows.IndexOf(dr) + 1).Name = dr("InveNameEng")
            fg(0, dt_brch.Rows.IndexOf(dr) + 1) = dr("InveNameEng")
            fg.Cols(dt_brch.Rows.IndexOf(dr) + 1).Width = 70
            fg.Cols(dt_brch.Rows.IndexOf(dr) + 1).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        Next
    End Sub

    Private Sub SearchData(ByVal Keyword As String)
        Dim dt As New DataTable
        ' Doubling single quotes lets the keyword sit inside the quoted literals below.
        Keyword = Keyword.Replace("'", "''")

        ' Only locations that hold nonzero stock for a matching code come back, so only they get
        ' columns.
        Dim Sql As String = "SELECT DISTINCT tbl.InveNameEng"
        Sql &= " FROM (SELECT GoodCode, EMInve.InveNameEng, SUM(ICStockDetail.RemaQty) AS SumQty FROM EMGood"
        Sql &= " INNER JOIN (SELECT DISTINCT GoodID FROM EMGoodMultiUnit) AS EMGoodMultiUnit ON EMGood.GoodID = EMGoodMultiUnit.GoodID"
        Sql &= " INNER JOIN EMGoodDesign ON EMGood.GoodDesignID = EMGoodDesign.GoodDesignID"
        Sql &= " INNER JOIN ICStockDetail ON EMGood.GoodID = ICStockDetail.GoodID"
        Sql &= " INNER JOIN EMInve ON ICStockDetail.InveID = EMInve.InveID"
        Sql &= " INNER JOIN EMBrch ON EMInve.BrchID = EMBrch.BrchID"
        Sql &= " WHERE (EMGoodDesign.GoodDesignCode = '" & Keyword & "'"
        Sql &= " OR EMGoodDesign.GoodDesignCode IN(Select GoodDesignCode From EMGoodDesign"
        Sql &= " INNER JOIN EMGood ON EMGoodDesign.GoodDesignID=EMGood.GoodDesignID"
        Sql &= " INNER JOIN EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID"
        Sql &= " Where EMGoodMultiUnit.Barcode= '" & Keyword & "'))"
        Sql &= " GROUP BY GoodCode, EMInve.InveNameEng"
        Sql &= " HAVING SUM(ICStockDetail.RemaQty) <> 0) AS tbl"
        Sql &= " ORDER BY tbl.InveNameEng"
        dt = GetDataTable(Sql, Conn)
        SetFG(dt, fgSearchResult)

        ' This is the same filter without the outer DISTINCT. The ordering by GoodCode is what the
        ' row grouping below depends on.
        Sql = "SELECT GoodCode, EMInve.InveNameEng, SUM(ICStockDetail.RemaQty) AS SumQty FROM EMGood"
        Sql &= " INNER JOIN (SELECT DISTINCT GoodID FROM EMGoodMultiUnit) AS EMGoodMultiUnit ON EMGood.GoodID = EMGoodMultiUnit.GoodID"
        Sql &= " INNER JOIN EMGoodDesign ON EMGood.GoodDesignID = EMGoodDesign.GoodDesignID"
        Sql &= " INNER JOIN ICStockDetail ON EMGood.GoodID = ICStockDetail.GoodID"
        Sql &= " INNER JOIN EMInve ON ICStockDetail.InveID = EMInve.InveID"
        Sql &= " INNER JOIN EMBrch ON EMInve.BrchID = EMBrch.BrchID"
        Sql &= " WHERE (EMGoodDesign.GoodDesignCode = '" & Keyword & "'"
        Sql &= " OR EMGoodDesign.GoodDesignCode IN(Select GoodDesignCode From EMGoodDesign"
        Sql &= " INNER JOIN EMGood ON EMGoodDesign.GoodDesignID=EMGood.GoodDesignID"
        Sql &= " INNER JOIN EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID"
        Sql &= " Where EMGoodMultiUnit.Barcode= '" & Keyword & "'))"
        Sql &= " GROUP BY GoodCode, EMInve.InveNameEng"
        Sql &= " HAVING SUM(ICStockDetail.RemaQty) <> 0"
        Sql &= " ORDER BY GoodCode, EMInve.InveNameEng"
        dt = GetDataTable(Sql, Conn)

        ' Code holds the previous GoodCode, and a row opens only when it changes. For example,
        ' A/X, A/Y, B/X fill two rows.
        Dim Code As String = ""
        For Each dr As DataRow In dt.Rows
            If Code <> dr("GoodCode") Then
                fgSearchResult.Rows.Count += 1
                fgSearchResult(fgSearchResult.Rows.Count - 1, "Code") = dr("GoodCode")
                Code = dr("GoodCode")
            End If
            ' Every location name here also came from the first query, so its column exists. The
            ' format turns 1234 into "1,234".
            fgSearchResult.Item(fgSearchResult.Rows.Count - 1, dr("InveNameEng")) = Format(dr("SumQty"), "#,##0")
        Next

        fgSearchResult.AutoSizeCol(0)
    End Sub

    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Chr(13) is the Enter key.
        If e.KeyChar = Chr(13) Then
            CmdSearch_Click(TxtSearch, e)
        End If
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        ' A blank keyword only shows a message. After a search the box is cleared for the next
        ' scan.
        If TxtSearch.Text.Trim = "" Then
            MsgBox("ยังไม่ได้ใส่ Keyword", MsgBoxStyle.Critical)
            Exit Sub
        Else
            SearchData(TxtSearch.Text.Trim)
            TxtSearch.Text = ""
        End If
    End Sub
End Class
End Namespace
