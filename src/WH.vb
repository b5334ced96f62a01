' Stock queries on ICStockDetail, run over the shared Conn. They give a warehouse's remaining
' quantity, a test of whether a good's stock covers a quantity, and branch totals of quantity,
' retail value and standard cost, either overall or grouped by good group or by class and grade.
' Every date bound is inclusive. Retail value multiplies RemaQty by EMGoodMultiPrice.GoodPrice1,
' and cost multiplies it by EMGood.StandardCost. Most methods put the date into SQL text as an
' unpadded month/day/year literal, which depends on the server reading month first; HasStockRemain
' binds parameters instead.
Namespace POS
Module WH

    Public Function QtyByInve(ByVal InveID As Int64, UntilDate As Date) As Single
        Dim dt As New DataTable
        Dim SQL As String

        ' ISNULL around SUM means the aggregate returns one row with 0 even when no stock lines
        ' match.
        SQL = "Select ISNULL(sum(RemaQty),0) as SumQty From ICStockDetail"
        SQL = SQL & " Where InveID=" & InveID.ToString &
                " AND DocuDate <='" & UntilDate.Month & "/" & UntilDate.Day & "/" & UntilDate.Year & "'"
        dt = GetDataTable(SQL, Conn)
        If dt.Rows.Count = 0 Then
            Return 0
        Else
            ' The summed value is converted implicitly to Single on return.
            Return dt.Rows(0)("SumQty")
        End If
    End Function

    ''' <summary>
    ''' True when the good's remaining quantity in the warehouse, counting documents dated up to
    ''' and including UntilDate, covers Qty.
    ''' </summary>
    Public Function HasStockRemain(ByVal GoodID As Int64, ByVal Qty As Single, ByVal InveID As Int64, ByVal UntilDate As Date) As Boolean
        Dim dt As New DataTable
        ' The inclusive bound matches the query text of QtyByInve, but here the good, the
        ' warehouse and the date are passed as parameters.
        Dim da As New SqlClient.SqlDataAdapter("Select ISNULL(sum(RemaQty),0) as SumQty From ICStockDetail Where GoodID=@GoodID AND InveID=@InveID AND DocuDate<=@UntilDate", Conn)
        da.SelectCommand.Parameters.AddWithValue("@GoodID", GoodID)
        da.SelectCommand.Parameters.AddWithValue("@InveID", InveID)
        da.SelectCommand.Parameters.AddWithValue("@UntilDate", UntilDate.Date)
        da.Fill(dt)
        ' Equality counts as enough: a remaining quantity of 5 against a Qty of 5 returns True.
        Return CSng(dt.Rows(0)("SumQty")) >= Qty
    End Function

    Public Function StockRemain(ByVal BrchID As Int64, ByVal UntilDate As Date) As DataTable
        Dim dt As New DataTable
        Dim SQL As String

        ' Without GROUP BY, the result is always a single row of three totals for the whole
        ' branch, with 0 in place of NULL.
        SQL = "Select ISNULL(sum(EMGoodMultiPrice.GoodPrice1* ICStockDetail.RemaQty),0) AS SumRetail,ISNULL(sum(EMGood.StandardCost* ICStockDetail.RemaQty),0) AS SumCost,ISNULL(sum(ICStockDetail.RemaQty),0) as SumQty From ICStockDetail"
        SQL = SQL & " INNER JOIN EMGood ON ICStockDetail.GoodID=EMGood.GoodID"
        SQL = SQL & " INNER JOIN EMGoodMultiPrice ON EMGood.GoodID=EMGoodMultiPrice.GoodID"
        SQL = SQL & " INNER JOIN EMInve ON ICStockDetail.InveID=EMInve.InveID"
        ' The branch is reached through the warehouse, so every warehouse of the branch is
        ' included.
        SQL = SQL & " INNER JOIN EMBrch ON EMInve.BrchID=EMBrch.BrchID"
        SQL = SQL & " Where EMBrch.BrchID=" & BrchID.ToString &
                  " AND DocuDate <='" & UntilDate.Month & "/" & UntilDate.Day & "/" & UntilDate.Year & "'"


        dt = GetDataTable(SQL, Conn)
        Return dt
    End Function

    Public Function QtyBalByGroup(ByVal BrchID As Int64, ByVal UntilDate As Date) As DataTable
        Dim dt As New DataTable
        Dim SQL As String

        SQL = "SELECT GoodGroupName, SUM(ICStockDetail.RemaQty) AS SumQty"
        SQL = SQL & ",SUM(ICStockDetail.RemaQty * EMGoodMultiPrice.GoodPrice1) AS SumRetail, SUM(ICStockDetail.RemaQty * EMGood.StandardCost) AS SumCost"
        SQL = SQL & " FROM ICStockDetail"
        SQL = SQL & " INNER JOIN EMGood ON ICStockDetail.GoodID = EMGood.GoodID"
        SQL = SQL & " INNER JOIN EMGoodGroup ON EMGood.GoodGroupID = EMGoodGroup.GoodGroupID"
        SQL = SQL & " INNER JOIN EMInve ON ICStockDetail.InveID = EMInve.InveID"
        SQL = SQL & " INNER JOIN EMBrch ON EMInve.BrchID=EMBrch.BrchID"
        SQL = SQL & " INNER JOIN EMGoodMultiPrice ON EMGood.GoodID = EMGoodMultiPrice.GoodID"
        SQL = SQL & " WHERE ICStockDetail.DocuDate <= '" & UntilDate.Month & "/" & UntilDate.Day & "/" & UntilDate.Year & "'"
        SQL = SQL & " AND EMBrch.BrchID=" & BrchID
        SQL = SQL & " GROUP BY GoodGroupName"
        ' A nonzero filter keeps groups with a negative balance and drops only those that net to
        ' zero.
        SQL = SQL & " HAVING      (SUM(ICStockDetail.RemaQty) <> 0)"
        SQL = SQL & " ORDER BY GoodGroupName"

        dt = GetDataTable(SQL, Conn)
        Return dt
    End Function


    Public Function QtyBalByGrade(ByVal BrchID As Int64, ByVal UntilDate As Date) As DataTable
        Dim dt As New DataTable
        Dim SQL As String

        SQL = "SELECT GoodClassCode,GoodGradeCode, SUM(ICStockDetail.RemaQty) AS SumQty"
        SQL = SQL & ",SUM(ICStockDetail.RemaQty * EMGoodMultiPrice.GoodPrice1) AS SumRetail, SUM(ICStockDetail.RemaQty * EMGood.StandardCost) AS SumCost"
        SQL = SQL & " FROM ICStockDetail"
        SQL = SQL & " INNER JOIN EMGood ON ICStockDetail.GoodID = EMGood.GoodID"
        SQL = SQL & " INNER JOIN EMGoodGrade ON EMGood.GoodGradeID = EMGoodGrade.GoodGradeID"
        SQL = SQL & " INNER JOIN EMGoodClass ON EMGood.GoodClassID=EMGoodClass.GoodClassID"
        SQL = SQL & " INNER JOIN EMInve ON ICStockDetail.InveID = EMInve.InveID"
        SQL = SQL & " INNER JOIN EMBrch ON EMInve.BrchID=EMBrch.BrchID"
        SQL = SQL & " INNER JOIN EMGoodMultiPrice ON EMGood.GoodID = EMGoodMultiPrice.GoodID"
        SQL = SQL & " WHERE ICStockDetail.DocuDate <= '" & UntilDate.Month & "/" & UntilDate.Day & "/" & UntilDate.Year & "'"
        SQL = SQL & " AND EMBrch.BrchID=" & BrchID
        SQL = SQL & " GROUP BY GoodClassCode, GoodGradeCode"
        ' Unlike the group report, this report drops class and grade pairs whose balance is zero
        ' or negative.
        SQL = SQL & " HAVING      (SUM(ICStockDetail.RemaQty) > 0)"
        ' Rows are ordered by grade first and then class, although the grouping lists class first.
        SQL = SQL & " ORDER BY GoodGradeCode,GoodClassCode"

        dt = GetDataTable(SQL, Conn)
        Return dt
    End Function

End Module
End Namespace
