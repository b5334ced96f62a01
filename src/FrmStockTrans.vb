' Shows a stock movement card for one inventory location of the current branch: one grid row per
' date and good, one column per document type, and a balance column. Load fills the location list
' and creates the named cell styles, which ShowDataCard applies later by name. The button and the
' start-date handler both refresh the quantity label and rebuild the grid. ShowDataCard runs two
' queries: the first finds which document types occur and lays out the columns, and the second
' sums quantities into those columns.
Imports C1.Win.C1FlexGrid

Namespace POS
Public Class FrmStockTrans

    ''' <summary>
    ''' Holds the location list. It stays referenced because it is the data source of CmbBrch.
    ''' </summary>
    Dim dt_brch As DataTable

    Private Sub ShowDataCard(ByVal InveID As Long, ByVal StartDate As Date, ByVal StopDate As Date, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        ' Starts with one empty slot. The column loop overwrites it and grows the array so that it
        ' holds one code per document-type column.
        Dim arr_DocCode As String() = New String(0) {}
        Dim memGoodCode As String
        Dim dt As DataTable
        Dim mygoods As Goods
        Dim GoodCode As String = ""
        Dim sql As String


        ' DocCode is DocuType as up to three characters followed by DocuTypeCode as one character.
        ' For example, type 12 and code 3 give "123". Both sides of the join build it the same
        ' way, so the codes match.
        sql = "SELECT DISTINCT tblStockDetail.DocCode, tblDocType.DocuTypeDesc"
        sql = sql & " FROM (SELECT GoodID, InveID, DocuDate, CONVERT(varchar(3), DocuType) + CONVERT(varchar(1), DocuTypeCode) AS DocCode FROM ICStockDetail) AS tblStockDetail"
        sql = sql & " INNER JOIN (SELECT CONVERT(varchar(3), DocuType) + CONVERT(varchar(1), DocuTypeCode) AS DocCode, DocuTypeDesc FROM ICDocuTypeDT) AS tblDocType"
        sql = sql & " ON tblStockDetail.DocCode = tblDocType.DocCode"
        sql = sql & " INNER JOIN EMGood ON tblStockDetail.GoodID = EMGood.GoodID"
        sql = sql & " WHERE tblStockDetail.InveID =" & InveID
        ' Both bounds are sent as month/day/year strings. BETWEEN includes both ends.
        sql = sql & " AND tblStockDetail.DocuDate BETWEEN '" & StartDate.Month & "/" & StartDate.Day & "/" & StartDate.Year & "'"
        sql = sql & " AND '" & StopDate.Month & "/" & StopDate.Day & "/" & StopDate.Year & "'"
        sql = sql & " ORDER BY tblStockDetail.DocCode"

        dt = GetDataTable(sql, Conn)


        ' With no document types in range, the grid is cleared to just its header row and no
        ' columns are built.
        If dt.Rows.Count = 0 Then
            fg.Clear()
            fg.Rows.Count = 1
            dt.Dispose()
            Exit Sub
        Else
            fg.Clear()
            ' Removes any total rows left over from an earlier fill before the grid is rebuilt.
            fg.Subtotal(AggregateEnum.Clear)
            fg.SubtotalPosition = SubtotalPositionEnum.BelowData
            fg.Cols.Count = 1
            fg.Rows.Count = 1

            ' Leaves the fixed column 0 plus Date, GoodCode and a hidden GoodID. The document-type
            ' columns are appended after these.
            fg.Cols.Fixed = 1
            fg.Rows.Count = 1
            fg.Cols.Count = 4

            fg.Cols(1).Name = "Date"
            fg.Cols(1).Caption = "วันที่"
            fg.Cols(2).Name = "GoodCode"
            fg.Cols(2).Caption = "รหัสสินค้า"
            fg.Cols(3).Name = "GoodID"
            fg.Cols("GoodID").Visible = False
            ' Each column is named by its DocCode, so the fill loop can address cells with
            ' r("DocCode"). Columns follow the DocCode order of the query.
            For Each r As DataRow In dt.Rows
                fg.Cols.Count += 1
                fg.Cols(fg.Cols.Count - 1).Name = r("DocCode")
                fg.Cols(fg.Cols.Count - 1).Caption = r("DocuTypeDesc")
                fg.Cols.Item(r("DocCode")).Format = "n0"
                fg.Cols.Item(r("DocCode")).width = 70
                ' For the row at index i, the array is resized to i+1 elements and the code is
                ' stored at index i.
                ReDim Preserve arr_DocCode(dt.Rows.IndexOf(r))
                arr_DocCode(dt.Rows.IndexOf(r)) = r("DocCode")

            Next
            ' Balance is always the last column, after every document-type column.
            fg.Cols.Count += 1
            fg.Cols(fg.Cols.Count - 1).Name = "Bal"
            fg.Cols(fg.Cols.Count - 1).Caption = "คงเหลือ"
            fg.Cols(fg.Cols.Count - 1).Format = "n0"
            fg.Cols(fg.Cols.Count - 1).Width = 70


            ' Sums RemaQty per date, good and document type. The filters and join match the first
            ' query, so every DocCode returned here has a column.
            sql = "SELECT tblStockDetail.DocuDate, EMGood.GoodCode, tblDocType.DocuTypeDesc, tblStockDetail.DocCode,tblStockDetail.GoodID, SUM(tblStockDetail.RemaQty) AS Val"
            sql = sql & " FROM  (SELECT GoodID, VATGroupID, GoodPattnID, PackGoodID, GoodDesignID, VendorID, GoodUnitID1, CustID, GoodUnitID2, BrchID, GoodName, DeptID, JobID, InveID, LocaID, GoodStockUnitID, GoodCompareQty"
            sql = sql & ",JobFlag, GoodColorID, GoodCompareUnitID, GoodSizeID, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodAddCost"
            sql = sql & ",GoodAddFlag, GoodCost, GoodAmnt, VendorLotNo, RemaQty, DocuDate, DocuNo, ListNo, InvoiceNo, LotNo, ProduceDate, ExpireDate, FromFlag, DocuID, FreeFlag, StockFlag, LandedAmnt"
            sql = sql & ",GoodDiscFormula, GoodDiscAmnt, VatType, VatRate, VatAmnt, Remark, LotFlag, ExpireFlag, SerialFlag, AdjustFlag, PostFlag, CostFlag, AdjustCost, MultiCurrFlag, MultiCurrID, MultiCurrRate"
            sql = sql & ",MultiCurrAmnt, AddCostSign, ResvStr1, ResvStr2, ResvStr3, ResvAmnt1, ResvAmnt2, ResvDate1, PostBatchDate, savetime, stockdetailid, StockCalcFlag, Convert(varchar(3), DocuType) + CONVERT(varchar(1), DocuTypeCode) AS DocCode"
            sql = sql & " FROM ICStockDetail) AS tblStockDetail"
            sql = sql & " INNER JOIN (SELECT CONVERT(varchar(3), DocuType) + CONVERT(varchar(1), DocuTypeCode) AS DocCode, DocuTypeDesc FROM ICDocuTypeDT) AS tblDocType"
            sql = sql & " ON tblStockDetail.DocCode = tblDocType.DocCode"
            sql = sql & " INNER JOIN EMGood ON tblStockDetail.GoodID = EMGood.GoodID"
            sql = sql & " WHERE tblStockDetail.InveID =" & InveID
            sql = sql & " AND tblStockDetail.DocuDate BETWEEN '" & StartDate.Month & "/" & StartDate.Day & "/" & StartDate.Year & "'"
            sql = sql & " AND '" & StopDate.Month & "/" & StopDate.Day & "/" & StopDate.Year & "'"
            sql = sql & " GROUP BY tblStockDetail.DocuDate, EMGood.GoodCode, tblDocType.DocuTypeDesc, tblStockDetail.DocCode,tblStockDetail.GoodID"
            sql = sql & " ORDER BY tblStockDetail.DocuDate, EMGood.GoodCode,tblStockDetail.DocCode "

            dt = GetDataTable(sql, Conn)

            ' Rows arrive sorted by date and then good code. A new grid row starts only when that
            ' pair changes, and all of the pair's document types land in the same row.
            For Each r As DataRow In dt.Rows

                ' The key joins the date and the good code. Two consecutive records with the same
                ' date and good share one grid row, each writing its own DocCode cell.
                memGoodCode = r("DocuDate") & r("GoodCode")
                If GoodCode <> memGoodCode Then
                    mygoods = New Goods(r("GoodID"))
                    With fg
                        .Rows.Count += 1
                        .Item(fg.Rows.Count - 1, "Date") = r("DocuDate")
                        .Item(fg.Rows.Count - 1, "GoodCode") = r("GoodCode")
                        .Item(fg.Rows.Count - 1, "GoodID") = r("GoodID")
                        ' The balance comes from mygoods.GetQty for this location and the row's
                        ' date, not from the summed values.
                        .Item(fg.Rows.Count - 1, "Bal") = mygoods.GetQty(InveID, r("DocuDate"))
                        GoodCode = memGoodCode
                    End With
                End If
                ' Always writes to the last grid row, which is the row for the current date and
                ' good.
                fg.Item(fg.Rows.Count - 1, r("DocCode")) = r("Val")

            Next

            ' Sets up the tree on the Date column, with node lines and merging for any subtotal
            ' rows.
            fg.Tree.Column = 1
            fg.Tree.Style = TreeStyleFlags.CompleteLeaf
            fg.Tree.LineColor = Color.Black
            fg.Tree.Indent = 30
            fg.AllowMerging = AllowMergingEnum.Nodes

            ' A group of -1 totals the whole grid into one row placed below the data. Each call
            ' totals one column.
            fg.Subtotal(AggregateEnum.Sum, -1, "", "Bal", "Total")

            For Each code As String In arr_DocCode
                fg.Subtotal(AggregateEnum.Sum, -1, "", code, "Total")
                ' Rows 1 to Count-2 skip the header row and the grand total row at the bottom, so
                ' only data cells get the column colours.
                For row As Integer = 1 To fg.Rows.Count - 2
                    fg.SetCellStyle(row, fg.Cols.Item(code).Index, "ColBackColor")
                    fg.SetCellStyle(row, fg.Cols("Bal").Index, "ColTotal")
                Next
            Next
            ' The last row is the grand total. Its style was configured in Load.
            fg.Rows.Item(fg.Rows.Count - 1).Style = fg.Styles("GrandTotal")
            ' Auto-sizes columns 0 through 3 with 4 pixels of extra space. The data columns keep
            ' their width of 70.
            fg.AutoSizeCols(0, 3, 4)
            dt.Dispose()
            mygoods = Nothing

        End If
    End Sub

   
    Private Sub CmdShowData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShowData.Click
        ' A location is required, because SelectedValue feeds both queries.
        If CmbBrch.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกสาขา", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Shows the WH.QtyByInve figure for the location and start date, formatted with thousands
        ' separators and no decimals.
        LblStockQty.Text = Format(WH.QtyByInve(CmbBrch.SelectedValue, TxtStartDate.Value), "#,##0") & " ตัว"
        ' The start date is passed as both bounds, so the card covers that single day.
        ShowDataCard(CmbBrch.SelectedValue, TxtStartDate.Value, TxtStartDate.Value, fgDataCard)

    End Sub

    Private Sub FrmStockTrans_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sql As String
        Dim VG As C1.Win.C1FlexGrid.CellStyle


    
        ' Lists only active locations ('A') of the current branch CurBranch, where the branch has
        ' CountStk = 1.
        sql = "SELECT EMInve.InveNameEng, EMInve.InveID"
        sql = sql & " FROM EMBrch"
        sql = sql & " INNER Join EMInve ON EMBrch.BrchID = EMInve.BrchID"
        sql = sql & " WHERE EMBrch.CountStk = 1"
        sql = sql & " AND EMInve.Inactive='A'"
        sql = sql & " AND EMBrch.BrchID=" & CurBranch
        sql = sql & " ORDER BY EMInve.InveNameEng"
        dt_brch = GetDataTable(sql, Conn)

        Me.CmbBrch.DataSource = Me.dt_brch
        CmbBrch.DisplayMember = "InveNameEng"
        CmbBrch.ValueMember = "InveID"
        ' Selecting the first entry gives SelectedValue a location for the initial fill at the end
        ' of Load.
        If dt_brch.Rows.Count = 0 Then
            Me.CmbBrch.SelectedIndex = -1
        Else
            Me.CmbBrch.SelectedIndex = 0
        End If
        Try
            
            ' Any exception while setting the pickers is shown in a message box and loading
            ' continues.
            Me.TxtStartDate.Value = Date.Today
            Me.TxtStopDate.Value = Date.Today
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' ShowDataCard looks these styles up by name, so they must exist before the first fill
        ' below.
        VG = fgDataCard.Styles.Add("ColBackColor")
        VG.BackColor = Color.FromArgb(255, 242, 230)
        VG = fgDataCard.Styles.Add("ColTotal")
        VG.BackColor = Color.FromArgb(229, 229, 229)
        VG.Font = New Font(fgDataCard.Font.Name, fgDataCard.Font.Size, FontStyle.Bold)
        VG.Format = "n0"
        ' The built-in GrandTotal and Subtotal0 styles are recoloured and bolded rather than
        ' added.
        VG = fgDataCard.Styles(CellStyleEnum.GrandTotal)
        VG.BackColor = Color.Black
        VG.ForeColor = Color.White
        VG.Font = New Font(fgDataCard.Font.Name, fgDataCard.Font.Size, FontStyle.Bold)
        VG.Format = "n0"
        VG = fgDataCard.Styles(CellStyleEnum.Subtotal0)
        VG.BackColor = Color.DarkRed
        VG.ForeColor = Color.White
        VG.Font = New Font(fgDataCard.Font.Name, fgDataCard.Font.Size, FontStyle.Bold)
        VG.Format = "n0"
        ' Performs the initial fill for the default location and today's date.
        LblStockQty.Text = Format(WH.QtyByInve(CmbBrch.SelectedValue, TxtStartDate.Value), "#,##0") & " ตัว"
        ShowDataCard(CmbBrch.SelectedValue, TxtStartDate.Value, TxtStartDate.Value, fgDataCard)

    End Sub

    Private Sub FrmStockTrans_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the panel height equal to the form height minus the button height and a 70-pixel
        ' margin.
        Panel1.Height = Me.Height - CmdShowData.Height - 70
    End Sub


    ''' <summary>
    ''' Each start-date change refreshes the label and rebuilds the grid at once, again for that
    ''' single day.
    ''' </summary>
    Private Sub TxtStartDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStartDate.ValueChanged
        LblStockQty.Text = Format(WH.QtyByInve(CmbBrch.SelectedValue, TxtStartDate.Value), "#,##0") & " ตัว"
        ShowDataCard(CmbBrch.SelectedValue, TxtStartDate.Value, TxtStartDate.Value, fgDataCard)
    End Sub

End Class
End Namespace
