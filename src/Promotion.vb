Imports System.Data.SqlClient

Namespace POS
Public Class Promotion


    ''' <summary>
    ''' Returns price-set rows for one good at one branch on one date, highest SetPriceID first, by
    ''' building the query with BuildPromotionSql and passing it with Conn to GetDataTable.
    ''' </summary>
    Public Function GetPromotion(ByVal GoodID As Long, _
                                 ByVal UnitID As Long, _
                                 ByVal Qty As Single, _
                                 ByVal BrchID_Sales As Long, _
                                 ByVal TransDate As Date) As DataTable
        Dim sql As String = BuildPromotionSql(GoodID, UnitID, Qty, BrchID_Sales, TransDate)
        GetPromotion = GetDataTable(sql, Conn)
    End Function

    ''' <summary>
    ''' Builds an inner select over matching header and detail rows that also computes an effective
    ''' branch per row, then an outer select that keeps only rows whose effective branch equals
    ''' BrchID_Sales.
    ''' </summary>
    Private Function BuildPromotionSql(ByVal GoodID As Long, _
                                       ByVal UnitID As Long, _
                                       ByVal Qty As Single, _
                                       ByVal BrchID_Sales As Long, _
                                       ByVal TransDate As Date) As String
        Dim Result As String = ""
        ' Date and quantity become SQL literals up front with invariant formatting, so the text
        ' does not depend on the machine's culture; for example 1.5 never becomes 1,5.
        Dim DateSql As String = SqlDate(TransDate)
        Dim QtySql As String = SqlNumber(Qty)

        Result &= "SELECT tblPro.*"
        Result &= " FROM ("
        Result &= " SELECT EMSetPriceHD.*"
        Result &= "      , EMSetPriceDT.GoodDiscFormula"
        Result &= "      , EMSetPriceDT.GoodPrice AS RetailPro"
        Result &= "      , EMSetPriceDT.GoodUnitID"
        Result &= "      , EMSetPriceDT.StartGoodQty"
        Result &= "      , EMSetPriceDT.EndGoodQty"

        ' --- เลือก BrchID_Sales ที่จะใช้
        ' กรณี HD = Selected และเจอ Detail ตรงสาขาจะใช้รหัสสาขานั้น
        ' กรณี HD = Selected แต่ไม่เจอ Detail ตรงสาขา จะไม่ใช้รหัสสาขานั้น
        ' กรณี HD = All สาขา จะใช้รหัสสาขาที่ส่งเข้ามา
        Result &= "      , CASE"
        Result &= "            WHEN EMSetPriceHD.AllBrch = 0 THEN ISNULL((SELECT TOP 1 BrchID"
        Result &= "                                                   FROM EMSetPriceBrch"
        Result &= "                                                   WHERE SetPriceID = EMSetPriceHD.SetPriceID"
        Result &= "                                                     AND BrchID = " & BrchID_Sales & "), 0)"
        Result &= "            ELSE " & BrchID_Sales
        Result &= "        END AS BrchID_Sales"

        Result &= " FROM EMSetPriceHD"
        Result &= " INNER JOIN EMSetPriceDT ON EMSetPriceHD.SetPriceID = EMSetPriceDT.SetPriceID"
        ' Both bounds are inclusive and compared as dates only, so a header whose EndDate carries
        ' a time of day still covers the whole of that day.
        Result &= " WHERE " & DateSql & " >= CONVERT(date, EMSetPriceHD.BeginDate)"
        Result &= "   AND " & DateSql & " <= CONVERT(date, EMSetPriceHD.EndDate)"
        Result &= "   AND EMSetPriceHD.DocuFlag = 'Y'"
        Result &= "   AND EMSetPriceHD.DocuType = 752"
        Result &= "   AND EMSetPriceDT.ListID = " & GoodID

        ' A UnitID of zero or less adds no unit filter, so details for every unit of the good are
        ' returned.
        If UnitID > 0 Then
            Result &= "   AND EMSetPriceDT.GoodUnitID = " & UnitID
        End If

        ' A Qty of zero or less skips the quantity band; otherwise missing bounds widen it, e.g.
        ' Qty 3 against StartGoodQty 2 and a null EndGoodQty gives 3 >= 2 and 3 <= 999999999, so
        ' the row stays.
        If Qty > 0 Then
            Result &= "   AND " & QtySql & " >= ISNULL(EMSetPriceDT.StartGoodQty, 0)"
            Result &= "   AND " & QtySql & " <= ISNULL(EMSetPriceDT.EndGoodQty, 999999999)"
        End If
        Result &= " ) AS tblPro"
        ' This outer filter drops headers limited to other branches: with BrchID_Sales 5 and no
        ' EMSetPriceBrch row for 5, the CASE yields 0 and 0 = 5 fails. If BrchID_Sales is 0, such
        ' rows pass.
        Result &= " WHERE tblPro.BrchID_Sales = " & BrchID_Sales
        ' When several price sets overlap, the highest-numbered one comes first.
        Result &= " ORDER BY tblPro.SetPriceID DESC"


        BuildPromotionSql = Result
    End Function

    Private Function SqlDate(ByVal value As Date) As String
        ' Produces CONVERT(date, 'yyyy-MM-dd') text; the time part of value is dropped.
        SqlDate = "CONVERT(date, '" & value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "')"
    End Function

    Private Function SqlNumber(ByVal value As Single) As String
        SqlNumber = value.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ' ============================================================
    ' ✅ โปรโมชั่นแบบ 2.0
    ' Public function เดิม GetPromotion(ByVal GoodID As Long, ByVal UnitID As Long, ByVal Qty As Single, ByVal BrchID_Sales As Long, ByVal TransDate As Date) ยังอยู่เหมือนเดิม
    ' ============================================================

    Public Function GetPromotionV2( _
                                    ByVal dtBillItems As DataTable, _
                                    ByVal BrchID_Sales As Long, _
                                    ByVal TransDate As Date) As DataTable

        ' Tests each active promotion for the branch and date against the whole bill and returns
        ' one row per promotion with a positive discount. Promotions are checked independently, so
        ' one bill item can appear in several result rows; the table lists candidates and does not
        ' combine them. The table is created first so a missing or empty bill still returns the
        ' full column set.
        Dim result As DataTable = CreatePromotionV2ResultTable()

        If dtBillItems Is Nothing OrElse dtBillItems.Rows.Count = 0 Then
            Return result
        End If

        Dim dtPromoHD As DataTable
        dtPromoHD = GetActivePromotionV2HD(BrchID_Sales, TransDate)

        For Each rowHD As DataRow In dtPromoHD.Rows

            Dim promoID As Long = ToLongSafe(rowHD("PromoID"))

            Dim dtCondGroup As DataTable = GetPromotionV2CondGroup(promoID)
            Dim dtApply As DataTable = GetPromotionV2Apply(promoID)

            ' A promotion with no active condition group or no apply row cannot be judged or
            ' priced, so it is skipped.
            If dtCondGroup.Rows.Count = 0 OrElse dtApply.Rows.Count = 0 Then
                Continue For
            End If

            Dim matchedRows As New List(Of DataRow)

            ' CheckPromotionV2Match clears and refills matchedRows, so on True the list holds only
            ' this promotion's matched bill rows.
            If Not CheckPromotionV2Match(dtBillItems, dtCondGroup, matchedRows) Then
                Continue For
            End If

            ' NormalAmount sums Amount over the matched rows only, not over the whole bill.
            Dim normalAmount As Decimal = SumMatchedAmount(matchedRows)
            Dim promoAmount As Decimal = normalAmount
            Dim discountAmount As Decimal = 0D
            ' Only the first apply row, the lowest PromoApplyID, prices the promotion; further
            ' rows are not read.
            Dim rowApply As DataRow = dtApply.Rows(0)
            Dim applyType As String = rowApply("ApplyType").ToString.Trim.ToUpper

            ' Set price: matched rows worth 300 with SetPrice 250 give discount 50; a SetPrice of
            ' 300 or more gives zero or less, and the promotion is dropped below.
            If applyType = "SET_PRICE" Then
                promoAmount = ToDecimalSafe(rowApply("SetPrice"))
                discountAmount = normalAmount - promoAmount

            ElseIf applyType = "DISCOUNT_AMOUNT" Then
                ' The fixed discount is capped at the matched amount: DiscountAmount 500 on 300
                ' gives discount 300 and PromoAmount 0.
                discountAmount = Math.Min(ToDecimalSafe(rowApply("DiscountAmount")), normalAmount)
                promoAmount = normalAmount - discountAmount

            ElseIf applyType = "DISCOUNT_PERCENT" Then
                ' Rounded to two places with Math.Round's default to-even rule: 10 percent of
                ' 123.45 is 12.345, which becomes 12.34.
                discountAmount = Math.Round(normalAmount * ToDecimalSafe(rowApply("DiscountPercent")) / 100D, 2)
                promoAmount = normalAmount - discountAmount
            End If

            ' This also drops any ApplyType other than the three above, because discountAmount
            ' stays 0 for them.
            If discountAmount <= 0D Then
                Continue For
            End If

            Dim newRow As DataRow = result.NewRow()

            newRow("PromoID") = promoID
            newRow("PromoCode") = rowHD("PromoCode").ToString()
            newRow("PromoName") = rowHD("PromoName").ToString()
            newRow("PromoType") = rowHD("PromoType").ToString()
            newRow("ApplyType") = applyType
            newRow("NormalAmount") = normalAmount
            newRow("PromoAmount") = promoAmount
            newRow("DiscountAmount") = discountAmount
            newRow("MatchedGoodIDList") = BuildMatchedGoodIDList(matchedRows)
            newRow("Priority") = ToLongSafe(rowHD("Priority"))

            result.Rows.Add(newRow)

        Next

        ' Lower Priority comes first; among equal priorities the larger discount comes first.
        result.DefaultView.Sort = "Priority ASC, DiscountAmount DESC"
        ' Setting the view's sort does not reorder result.Rows, so ToTable is needed to return a
        ' table already in sorted order.
        Return result.DefaultView.ToTable()

    End Function

    ' ============================================================
    ' HD / Condition / Apply
    ' ============================================================

    Private Function GetActivePromotionV2HD(ByVal BrchID_Sales As Long, ByVal TransDate As Date) As DataTable
        ' Selects headers that are active, whose BeginDate to EndDate range covers TransDate by
        ' date only and inclusively, and that either apply to all branches or list BrchID_Sales in
        ' AMPromotionV2Branch, ordered by Priority and then newest PromoID.
        Dim Result As String = ""

        Result &= " SELECT HD.*"
        Result &= " FROM AMPromotionV2HD HD"
        Result &= " WHERE HD.Active = 1"
        Result &= " AND " & SqlDateV2(TransDate) & " >= CONVERT(date, HD.BeginDate)"
        Result &= " AND " & SqlDateV2(TransDate) & " <= CONVERT(date, HD.EndDate)"
        Result &= " AND (HD.AllBranch = 1 OR EXISTS ("
        Result &= "     SELECT 1 FROM AMPromotionV2Branch B"
        Result &= "     WHERE B.PromoID = HD.PromoID"
        Result &= "     AND B.BrchID = " & BrchID_Sales
        Result &= " ))"
        Result &= " ORDER BY HD.Priority ASC, HD.PromoID DESC"

        GetActivePromotionV2HD = GetDataTable(Result, Conn)
    End Function

    ''' <summary>
    ''' Returns the active condition groups of a promotion in GroupNo order; CheckPromotionV2Match
    ''' requires every one of them to be met.
    ''' </summary>
    Private Function GetPromotionV2CondGroup(ByVal PromoID As Long) As DataTable
        Dim Result As String = ""

        Result &= " SELECT *"
        Result &= " FROM AMPromotionV2CondGroup"
        Result &= " WHERE PromoID = " & PromoID
        Result &= " AND Active = 1"
        Result &= " ORDER BY GroupNo"

        GetPromotionV2CondGroup = GetDataTable(Result, Conn)
    End Function


    ''' <summary>
    ''' Returns the apply rows of a promotion with no Active filter, ordered so that row 0 is the
    ''' lowest PromoApplyID, the one GetPromotionV2 uses.
    ''' </summary>
    Private Function GetPromotionV2Apply(ByVal PromoID As Long) As DataTable
        Dim Result As String = ""

        Result &= " SELECT *"
        Result &= " FROM AMPromotionV2Apply"
        Result &= " WHERE PromoID = " & PromoID
        Result &= " ORDER BY PromoApplyID"

        GetPromotionV2Apply = GetDataTable(Result, Conn)
    End Function

    ' ============================================================
    ' Condition Rule / Rule Value
    ' ============================================================

    Private Function GetPromotionV2CondRule(ByVal ConditionGroupID As Long) As DataTable
        ' Returns the active rules of one condition group; a bill item must pass all of them in
        ' IsItemMatchAllRules.
        Dim Result As String = ""

        Result &= " SELECT *"
        Result &= " FROM AMPromotionV2CondRule"
        Result &= " WHERE ConditionGroupID = " & ConditionGroupID
        Result &= " AND Active = 1"
        Result &= " ORDER BY CondRuleID"

        GetPromotionV2CondRule = GetDataTable(Result, Conn)
    End Function

    ''' <summary>
    ''' Returns the value list of one rule; CheckRuleValue compares each ValueID with the item's
    ''' field.
    ''' </summary>
    Private Function GetPromotionV2CondRuleValue(ByVal CondRuleID As Long) As DataTable
        Dim Result As String = ""

        Result &= " SELECT *"
        Result &= " FROM AMPromotionV2CondRuleValue"
        Result &= " WHERE CondRuleID = " & CondRuleID
        Result &= " ORDER BY CondRuleValueID"

        GetPromotionV2CondRuleValue = GetDataTable(Result, Conn)
    End Function

    ' ============================================================
    ' Matching Logic
    ' ============================================================

    Private Function CheckPromotionV2Match(ByVal dtBillItems As DataTable, _
                                           ByVal dtCondGroup As DataTable, _
                                           ByRef matchedRows As List(Of DataRow)) As Boolean
        ' Groups are combined with AND. The method returns False at the first group with no rules
        ' or not enough matching quantity. It returns True only after every group passes, with
        ' matchedRows holding the union of the rows each group used.
        matchedRows.Clear()

        For Each rowGroup As DataRow In dtCondGroup.Rows

            Dim groupID As Long = ToLongSafe(rowGroup("ConditionGroupID"))
            Dim requiredQty As Decimal = ToDecimalSafe(rowGroup("RequiredQty"))

            Dim dtRules As DataTable
            dtRules = GetPromotionV2CondRule(groupID)

            If dtRules.Rows.Count = 0 Then
                Return False
            End If

            Dim sumQty As Decimal = 0D
            Dim groupMatchedRows As New List(Of DataRow)
            ' Matching rows are taken in bill order until their Qty reaches requiredQty. For
            ' example, requiredQty 3 with matching rows of Qty 2, 2 and 5 reaches 4 after the
            ' second row, so the third row is not used.
            For Each rowItem As DataRow In dtBillItems.Rows

                ' At this stage, one bill item must satisfy every rule in the group.
                ' Example: GoodID IN (...) AND ListID = ... can be checked together.
                If IsItemMatchAllRules(rowItem, dtRules) Then
                    sumQty = sumQty + ToDecimalSafe(rowItem("Qty"))
                    groupMatchedRows.Add(rowItem)

                    ' The check runs only after a match, so with a RequiredQty of 0 or null the
                    ' first matching row is still recorded. If no row matches, 0 >= 0 still lets
                    ' the group pass with no rows.
                    If sumQty >= requiredQty Then
                        Exit For
                    End If
                End If

            Next

            If sumQty < requiredQty Then
                Return False
            End If

            For Each r As DataRow In groupMatchedRows
                ' Contains compares row references, so a bill row used by two groups is added once
                ' and counted once in SumMatchedAmount.
                If Not matchedRows.Contains(r) Then
                    matchedRows.Add(r)
                End If
            Next

        Next

        Return True

    End Function

    ''' <summary>
    ''' Rules are combined with AND, and the first failing rule ends the check. Each rule's values
    ''' are queried again for every item, and a rule with no values fails every item, even for NOT
    ''' IN or &lt;&gt;.
    ''' </summary>
    Private Function IsItemMatchAllRules(ByVal itemRow As DataRow, ByVal dtRules As DataTable) As Boolean
        For Each rowRule As DataRow In dtRules.Rows
            Dim fieldName As String = rowRule("FieldName").ToString.Trim
            Dim op As String = rowRule("Operator").ToString.Trim.ToUpper
            Dim condRuleID As Long = ToLongSafe(rowRule("CondRuleID"))
            Dim dtValues As DataTable
            dtValues = GetPromotionV2CondRuleValue(condRuleID)

            If dtValues.Rows.Count = 0 Then
                Return False
            End If

            ' FieldName picks the bill item column to test, and its value is read as a whole
            ' number; null or non-numeric values become 0.
            Dim itemValue As Long = ToLongSafe(itemRow(fieldName))

            If Not CheckRuleValue(itemValue, op, dtValues) Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Membership is decided first. = and IN both need the item value among the ValueIDs, &lt;&gt;
    ''' and NOT IN need it absent, and any other operator fails. For example, item 7 with values 5
    ''' and 7 passes IN and fails NOT IN.
    ''' </summary>
    Private Function CheckRuleValue(ByVal itemValue As Long, ByVal op As String, ByVal dtValues As DataTable) As Boolean
        Dim hasMatchedValue As Boolean = False

        For Each rowValue As DataRow In dtValues.Rows
            Dim valueID As Long = ToLongSafe(rowValue("ValueID"))

            If itemValue = valueID Then
                hasMatchedValue = True
                Exit For
            End If
        Next

        Select Case op
            Case "="
                Return hasMatchedValue
            Case "<>"
                Return Not hasMatchedValue
            Case "IN"
                Return hasMatchedValue
            Case "NOT IN"
                Return Not hasMatchedValue
            Case Else
                Return False
        End Select
    End Function


    ' ============================================================
    ' Result Helpers
    ' ============================================================

    Private Function CreatePromotionV2ResultTable() As DataTable
        Dim dt As New DataTable()

        dt.Columns.Add("PromoID", GetType(Long))
        dt.Columns.Add("PromoCode", GetType(String))
        dt.Columns.Add("PromoName", GetType(String))
        dt.Columns.Add("PromoType", GetType(String))
        dt.Columns.Add("ApplyType", GetType(String))
        dt.Columns.Add("NormalAmount", GetType(Decimal))
        dt.Columns.Add("PromoAmount", GetType(Decimal))
        dt.Columns.Add("DiscountAmount", GetType(Decimal))
        dt.Columns.Add("MatchedGoodIDList", GetType(String))
        dt.Columns.Add("Priority", GetType(Integer))

        CreatePromotionV2ResultTable = dt
    End Function

    ''' <summary>
    ''' A null or unparsable Amount counts as 0 in the sum.
    ''' </summary>
    Private Function SumMatchedAmount(ByVal matchedRows As List(Of DataRow)) As Decimal
        Dim sumAmount As Decimal = 0D

        For Each row As DataRow In matchedRows
            sumAmount = sumAmount + ToDecimalSafe(row("Amount"))
        Next

        SumMatchedAmount = sumAmount
    End Function

    ''' <summary>
    ''' Joins the matched GoodIDs with commas in matchedRows order, so rows with GoodID 101 and 205
    ''' give "101,205".
    ''' </summary>
    Private Function BuildMatchedGoodIDList(ByVal matchedRows As List(Of DataRow)) As String
        Dim lst As New List(Of String)

        For Each row As DataRow In matchedRows
            lst.Add(ToLongSafe(row("GoodID")).ToString())
        Next

        BuildMatchedGoodIDList = String.Join(",", lst.ToArray())
    End Function

    ''' <summary>
    ''' Null and DBNull return 0, and so does any text Long.TryParse rejects, such as "12.5",
    ''' because a failed parse leaves result at 0.
    ''' </summary>
    Private Function ToLongSafe(ByVal value As Object) As Long
        If value Is Nothing OrElse IsDBNull(value) Then
            Return 0
        End If

        Dim result As Long = 0
        Long.TryParse(value.ToString(), result)
        ToLongSafe = result
    End Function

    ''' <summary>
    ''' The decimal version falls back the same way: null, DBNull, or text Decimal.TryParse cannot
    ''' read under the current culture gives 0.
    ''' </summary>
    Private Function ToDecimalSafe(ByVal value As Object) As Decimal
        If value Is Nothing OrElse IsDBNull(value) Then
            Return 0D
        End If

        Dim result As Decimal = 0D
        Decimal.TryParse(value.ToString(), result)
        ToDecimalSafe = result
    End Function

    Private Function SqlDateV2(ByVal value As Date) As String
        SqlDateV2 = "CONVERT(date, '" & value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "')"
    End Function


End Class
End Namespace
