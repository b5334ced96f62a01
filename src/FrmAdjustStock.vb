' Manages a stock-count document for one inventory: it saves the header, uploads comma-separated
' count files against it, compares counted quantities with the ledger's remaining quantities up to
' the count date, and posts the differences as adjustment entries. Saving or finding a document
' goes through LoadDocData, which fills dt_doc, DocID and NewDoc and decides what the grid shows.
' Upload and adjustment both depend on that loaded state. Before adjustment the grid shows a live
' comparison from LoadCompareStock, kept in dt_compare. Afterwards it shows the stored rows from
' AMStockCountDiff, and the document's controls are locked.
Imports C1.Win.C1FlexGrid
Namespace POS
Public Class FrmAdjustStock
    ''' <summary>
    ''' dt_doc holds the loaded header row, joined with BrchID and LocaID, which AdjStock copies
    ''' into every ledger row. dt_compare holds the unposted comparison and is Nothing when no count
    ''' lines exist, which makes CmdAdjStk refuse to run.
    ''' </summary>
    Dim dt_brch, dt_compare, dt_doc, dt_diff As DataTable
    ''' <summary>
    ''' True until a header has been saved or loaded; while it is True there is no dt_doc to adjust.
    ''' </summary>
    Dim NewDoc As Boolean
    Dim DocID As Long
    Dim AdjFlag As Boolean
    ''' <summary>
    ''' Records whether count lines are stored for DocID, so an upload can warn before it replaces
    ''' them.
    ''' </summary>
    Dim TxtFileStatus As Boolean
    Public Function GetNewCountDocuID() As Long
        Dim strSQL As String
        Dim dt As DataTable
        Dim Result As Long
        ' ISNULL turns an empty table into 0, so the first document gets ID 1.
        strSQL = "Select ISNULL(MAX(DocuID),0) AS MaxID From AMStockCountHD"
        dt = GetDataTable(strSQL, Conn)
        Result = dt.Rows(0).Item(0) + 1
        dt.Dispose()
        Return Result
    End Function
    ''' <summary>
    ''' Builds a number of the form CT-, a two-digit year, a two-digit month and a four-digit run
    ''' that restarts each month. The run is one more than the largest suffix among this month's
    ''' documents.
    ''' </summary>
    Public Function GetNewCountDocNo() As String
        Dim strSQL As String
        Dim dt As DataTable
        Dim Result As String
        Dim MaxRunNo As Integer
        Dim strRunNo As String
        ' RIGHT returns text, but the suffixes are always zero-padded to four digits, so the text
        ' maximum equals the numeric maximum.
        strSQL = "SELECT ISNULL(MAX(RIGHT(DocuNo, 4)), 0) AS MaxRunNo"
        strSQL &= " FROM AMStockCountHD"
        strSQL &= " WHERE MONTH(DocuDate) = " & Date.Today.Month.ToString
        strSQL &= " AND YEAR(DocuDate) = " & Date.Today.Year.ToString
        dt = GetDataTable(strSQL, Conn)
        MaxRunNo = Val(dt.Rows(0)("MaxRunNo")) + 1
        ' Left-pads the run to four digits, so a largest suffix of 0012 gives 13, then 0013.
        strRunNo = New String("0"c, 4 - Len(MaxRunNo.ToString)) & MaxRunNo.ToString()
        Result = "CT-"
        Result &= (Date.Today.Year - 2000).ToString
        Result &= Format(Date.Today, "MM")
        Result &= strRunNo
        Return Result
    End Function

    ''' <summary>
    ''' Returns the form to an unsaved new document. Upload stays disabled until Save creates a
    ''' DocID for the lines to belong to.
    ''' </summary>
    Private Sub ClearScreen()
        Me.fgCountStk.DataSource = Nothing
        Me.fgCountStk.Rows.Count = 1
        Me.fgCountStk.Clear()
        Me.fgCountStk.Subtotal(AggregateEnum.Clear)
        Me.DTCountDate.Value = Today
        Me.DTDocDate.Value = Today
        Me.TxtRemark.Text = ""
        Me.CmbBrch.SelectedIndex = -1
        Me.LblDocNo.Text = ""
        Me.LblDocStatus.Text = ""
        Me.LblStatusTxtFile.Text = ""
        DocID = 0
        NewDoc = True
        AdjFlag = False
        TxtFileStatus = False
        CmdUploadFile.Enabled = False
        DTDocDate.Enabled = True
        DTCountDate.Enabled = True
        CmbBrch.Enabled = True
        TxtRemark.Enabled = True
        CmdAdjStk.Enabled = True
    End Sub

    ''' <summary>
    ''' Replaces every count line stored for DocumentID with the lines read from the chosen files.
    ''' Each line becomes barcode, quantity and the source file name, which is stored as Shelf.
    ''' </summary>
    Private Sub UploadTxtFile(ByVal DocumentID As Long, ByVal FileDialog As OpenFileDialog)
        Dim dt As New DataTable("Textfile")
        dt.Columns.Add("Barcode", GetType(String))
        dt.Columns.Add("Qty", GetType(Integer))
        dt.Columns.Add("Shelf", GetType(String))
        For Each File As String In FileDialog.FileNames
            Dim objReader As New System.IO.StreamReader(File)
            Do While objReader.Peek() <> -1
                Dim aryLine() As String = Split(objReader.ReadLine, ",")
                ' Only lines with exactly two comma-separated fields are kept; blank lines and
                ' lines with extra fields are skipped without notice.
                If aryLine.Length = 2 Then
                    ReDim Preserve aryLine(2)
                    aryLine(2) = System.IO.Path.GetFileName(File)
                    dt.Rows.Add(aryLine)
                End If
            Loop
            objReader.Dispose()
        Next
        ' Leaving here, before the DELETE, keeps any earlier upload intact when the files held no
        ' usable lines.
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่มีข้อมูลใน Text File", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim objCmd As New SqlClient.SqlCommand
        Dim strSQL As String = "DELETE FROM AMStockCountTxt Where DocuID=" & DocumentID
        objCmd.Connection = Conn
        objCmd.CommandText = strSQL
        objCmd.ExecuteNonQuery()

        ProgressBar1.Visible = True
        ProgressBar1.Maximum = dt.Rows.Count
        ProgressBar1.Value = 0
        ' One parameterised INSERT per line; the progress bar counts these rows.
        For Each row As DataRow In dt.Rows
            strSQL = "INSERT INTO AMStockCountTxt (DocuID,Barcode,Qty,Shelf,savetime)"
            strSQL &= " VALUES("
            strSQL &= DocumentID
            strSQL &= ",@Barcode"
            strSQL &= ",@Qty"
            strSQL &= ",@Shelf"
            strSQL &= ",GETDATE()"
            strSQL &= ")"
            objCmd.CommandText = strSQL
            objCmd.Parameters.Clear()
            objCmd.Parameters.AddWithValue("@Barcode", row("Barcode"))
            objCmd.Parameters.AddWithValue("@Qty", row("Qty"))
            objCmd.Parameters.AddWithValue("@Shelf", row("Shelf"))
            objCmd.ExecuteNonQuery()
            ProgressBar1.Value += 1
        Next
        ProgressBar1.Visible = False
        TxtFileStatus = True
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the items whose counted quantity differs from the system quantity for the document's
    ''' inventory, where system quantity is the remaining quantity posted on or before the count
    ''' date. An unknown header yields an empty table.
    ''' </summary>
    Public Function LoadCompareStock(ByVal DocumentID As Long) As DataTable
        Dim dt, dt_doc As DataTable
        Dim InveID As Long
        Dim CountDate As Date
        ' Both this query and the count subquery read the form's DocID field rather than the
        ' parameter; LoadDocData passes that same value.
        dt_doc = GetDataTable("Select InveID,CountDate From AMStockCountHD Where DocuID=" & DocID, Conn)
        If dt_doc.Rows.Count = 0 Then
            dt_doc.Dispose()
            Return dt_doc
        Else
            InveID = dt_doc.Rows(0).Item("InveID")
            CountDate = dt_doc.Rows(0).Item("CountDate")
            dt_doc.Clear()
        End If
        Dim strSQL As String = "SELECT   tbl_SysQty.GoodName1,ISNULL(tbl_SysQty.GoodID, 0) AS GoodID,ISNULL(tbl_SysQty.GoodGroupCode, '?') AS GoodGroupCode, ISNULL(tbl_SysQty.GoodCode, '?') AS GoodCode, tbl_SysQty.Barcode AS SysBar, tbl_CountQty.Barcode AS CountBar, tbl_SysQty.GoodPrice1"
        ' Flag divides Diff by its own absolute value, so it is -1 for a shortage and 1 for a
        ' surplus. For example, a count of 7 against a system quantity of 10 gives Diff -3 and
        ' Flag -1.
        strSQL &= ", ISNULL(tbl_SysQty.SysQty, 0) AS SysQty, ISNULL(tbl_CountQty.CountQty, 0) AS CountQty, ISNULL(tbl_CountQty.CountQty, 0) - ISNULL(tbl_SysQty.SysQty, 0) AS Diff,(ISNULL(tbl_CountQty.CountQty, 0) - ISNULL(tbl_SysQty.SysQty, 0))/ABS(ISNULL(tbl_CountQty.CountQty, 0) - ISNULL(tbl_SysQty.SysQty, 0)) AS Flag"
        strSQL &= ",tbl_SysQty.GoodUnitID FROM"
        strSQL &= " (SELECT  EMGood.GoodName1,EMGood.GoodID,EMGoodGroup.GoodGroupCode, EMGood.GoodCode, EMGoodMultiUnit.Barcode, EMGoodMultiPrice.GoodPrice1, SUM(ICStockDetail.RemaQty) AS SysQty"
        strSQL &= " ,EMGoodMultiUnit.GoodUnitID FROM EMGood"
        strSQL &= " INNER Join EMGoodMultiPrice ON EMGood.GoodID = EMGoodMultiPrice.GoodID"
        strSQL &= " INNER JOIN EMGoodMultiUnit ON EMGood.GoodID = EMGoodMultiUnit.GoodID"
        strSQL &= " INNER JOIN EMGoodGroup ON EMGood.GoodGroupID = EMGoodGroup.GoodGroupID"
        ' ICStockDetail is joined on GoodID alone, so each barcode and price row of a product
        ' carries that product's whole remaining quantity.
        strSQL &= " INNER JOIN ICStockDetail ON EMGood.GoodID = ICStockDetail.GoodID"
        strSQL &= " WHERE ICStockDetail.InveID =" & InveID
        ' The count date is written as month/day/year text for the server to parse.
        strSQL &= " AND ICStockDetail.DocuDate <='" & CountDate.Month & "/" & CountDate.Day & "/" & CountDate.Year & "'"
        strSQL &= " GROUP BY  EMGood.GoodName1,EMGood.GoodID, EMGoodGroup.GoodGroupCode, EMGood.GoodCode, EMGoodMultiUnit.Barcode, EMGoodMultiPrice.GoodPrice1,EMGoodMultiUnit.GoodUnitID"
        strSQL &= ") AS tbl_SysQty"
        ' The full outer join keeps counted barcodes that have no system row; their GoodID becomes
        ' 0 and their codes become '?', and AdjStock later skips them.
        strSQL &= " FULL OUTER JOIN"
        strSQL &= " (SELECT Barcode, SUM(Qty) AS CountQty"
        strSQL &= " FROM AMStockCountTxt"
        strSQL &= " WHERE DocuID =" & DocID
        strSQL &= " GROUP BY Barcode) AS tbl_CountQty ON tbl_SysQty.Barcode = tbl_CountQty.Barcode"
        ' Only mismatches are returned. Ordering by Flag puts shortages before surpluses, which
        ' the grid's grouping relies on.
        strSQL &= " WHERE(ISNULL(tbl_SysQty.SysQty, 0) <> ISNULL(tbl_CountQty.CountQty, 0))"
        strSQL &= " ORDER BY Flag,GoodGroupCode, GoodCode"
        dt = GetDataTable(strSQL, Conn)
        Return dt
    End Function

    ''' <summary>
    ''' Copies the rows into the named grid columns set up in Load, one grid row per data row after
    ''' the header row, then builds a two-level subtotal tree.
    ''' </summary>
    Private Sub ShowCompareStk(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal dt As DataTable)
        fg.DataSource = Nothing
        fg.Subtotal(AggregateEnum.Clear)
        fg.Rows.Count = dt.Rows.Count + 1
        fg.SubtotalPosition = SubtotalPositionEnum.BelowData
        fg.Cols.Fixed = 0
        fg.Tree.Column = 0
        For Each row As DataRow In dt.Rows
            fg.Item(dt.Rows.IndexOf(row) + 1, "ID") = row("GoodID")
            fg.Item(dt.Rows.IndexOf(row) + 1, "Group") = row("GoodGroupCode")
            fg.Item(dt.Rows.IndexOf(row) + 1, "Code") = row("GoodCode")
            fg.Item(dt.Rows.IndexOf(row) + 1, "Sysbar") = row("SysBar")
            fg.Item(dt.Rows.IndexOf(row) + 1, "CountBar") = row("CountBar")
            fg.Item(dt.Rows.IndexOf(row) + 1, "Price") = row("GoodPrice1")
            fg.Item(dt.Rows.IndexOf(row) + 1, "SysQty") = row("SysQty")
            fg.Item(dt.Rows.IndexOf(row) + 1, "CountQty") = row("CountQty")
            fg.Item(dt.Rows.IndexOf(row) + 1, "Diff") = row("Diff")
            ' Negative Diff gets one label and any other Diff gets the other. Zero cannot occur
            ' because both sources hold only mismatches.
            If row("Diff") < 0 Then
                fg.Item(dt.Rows.IndexOf(row) + 1, "Flag") = "สินค้าขาด"
            Else
                fg.Item(dt.Rows.IndexOf(row) + 1, "Flag") = "สินค้าเกิน"
            End If
        Next
        ' Column indexes 8, 7 and 6 are Diff, CountQty and SysQty as named in Load, so these add
        ' grand totals for the three quantity columns.
        fg.Subtotal(AggregateEnum.Sum, -1, -1, 8, "Grand Total")
        fg.Subtotal(AggregateEnum.Sum, -1, -1, 7, "Grand Total")
        fg.Subtotal(AggregateEnum.Sum, -1, -1, 6, "Grand Total")
        ' Groups by the text in column 0, so each of the two labels gets its own subtotal row.
        fg.Subtotal(AggregateEnum.Sum, 0, "Flag", "Diff", "Total {0}")
        fg.Subtotal(AggregateEnum.Sum, 0, "Flag", "SysQty", "Total {0}")
        fg.Subtotal(AggregateEnum.Sum, 0, "Flag", "CountQty", "Total {0}")
        fg.AutoSizeCols()
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Loads a header and sets the form's state from it. The document ID, NewDoc, AdjFlag, the
    ''' enabled controls and the grid contents all follow from whether the document is already
    ''' adjusted. If no row comes back, the form is left as it was.
    ''' </summary>
    Private Sub LoadDocData(ByVal DocuID As Long)
        Dim strSQL As String
        Dim dt As DataTable
        ' The inner joins require the inventory to have a branch and at least one active location.
        ' TOP(1) with the ORDER BY picks the lowest active LocaID, which AdjStock uses for every
        ' ledger row.
        strSQL = "Select TOP(1) AMStockCountHD.*,EMBrch.BrchID,tbl_Loca.LocaID From AMStockCountHD"
        strSQL &= " INNER JOIN EMInve ON AMStockCountHD.InveID=EMInve.InveID"
        strSQL &= " INNER JOIN EMBrch ON EMInve.BrchID=EMBrch.BrchID"
        strSQL &= " INNER JOIN (SELECT LocaID, InveID"
        strSQL &= " FROM EMLoca"
        strSQL &= " WHERE Inactive = 'A'"
        strSQL &= " ) AS tbl_Loca ON EMinve.InveID=tbl_Loca.InveID"
        strSQL &= " Where DocuID=" & DocuID
        strSQL &= " Order By tbl_Loca.LocaID"
        dt = GetDataTable(strSQL, Conn)
        If dt.Rows.Count <> 0 Then
            dt_doc = dt
            Me.DTDocDate.Value = dt_doc.Rows(0)("DocuDate")
            Me.LblDocNo.Text = dt_doc.Rows(0)("DocuNo")
            Me.DTCountDate.Value = dt_doc.Rows(0)("CountDate")
            Me.TxtRemark.Text = dt_doc.Rows(0)("Remark")
            Me.CmbBrch.SelectedValue = dt_doc.Rows(0)("InveID")
            ' An adjusted document is shown read-only; an unadjusted one stays editable and can
            ' take uploads.
            If dt_doc.Rows(0)("AdjFlag") Then
                Me.LblDocStatus.Text = "ปรับยอดแล้ว"
                Me.LblDocStatus.ForeColor = Color.ForestGreen
                CmdUploadFile.Enabled = False
                DTCountDate.Enabled = False
                DTDocDate.Enabled = False
                CmbBrch.Enabled = False
                Me.TxtRemark.Enabled = False
                Me.CmdAdjStk.Enabled = False
            Else
                Me.LblDocStatus.Text = "ยังไม่ปรับยอด"
                Me.LblDocStatus.ForeColor = Color.Red
                CmdUploadFile.Enabled = True
                DTCountDate.Enabled = True
                DTDocDate.Enabled = True
                CmbBrch.Enabled = True
                Me.TxtRemark.Enabled = True
                CmdAdjStk.Enabled = True
            End If
            NewDoc = False
            DocID = DocuID
            AdjFlag = dt_doc.Rows(0)("AdjFlag")
            'Show dung ttable ถ้าปรับยอดไปแล้ว
            If dt_doc.Rows(0)("AdjFlag") Then
                ' The stored differences carry no live stock query, so the grid shows exactly what
                ' was posted. Flag is recomputed from the stored quantities so the ordering
                ' matches the live comparison.
                strSQL = "Select AMStockCountDiff.*,EMGoodGroup.GoodGroupCode,EMGood.GoodCode,(CountQty - SysQty) / ABS(CountQty - SysQty) AS Flag From AMStockCountDiff"
                strSQL &= " INNER JOIN EMGood ON AMStockCountDiff.GoodID=EMGood.GoodID"
                strSQL &= " INNER JOIN EMGoodGroup ON EMGood.GoodGroupID=EMGoodGroup.GoodGroupID"
                strSQL &= " WHERE DocuID=" & dt_doc.Rows(0)("DocuID")
                strSQL &= " Order By Flag,EMGoodGroup.GoodGroupCode,EMGood.GoodCode"
                dt_diff = GetDataTable(strSQL, Conn)
                ShowCompareStk(Me.fgCountStk, dt_diff)
            Else
                'Check File Upload
                strSQL = "Select ISNULL(Count(Barcode),0) AS Chk From AMStockCountTxt Where DocuID=" & DocuID
                dt = GetDataTable(strSQL, Conn)
                If dt.Rows(0)("Chk") > 0 Then
                    Me.LblStatusTxtFile.Text = "Yes"
                    Me.LblStatusTxtFile.ForeColor = Color.ForestGreen
                    dt_compare = Me.LoadCompareStock(DocID)
                    ShowCompareStk(Me.fgCountStk, dt_compare)
                    TxtFileStatus = True
                Else
                    Me.LblStatusTxtFile.Text = "No"
                    Me.LblStatusTxtFile.ForeColor = Color.Red
                    ' Clearing dt_compare here stops CmdAdjStk from posting a comparison left over
                    ' from another document.
                    dt_compare = Nothing
                    TxtFileStatus = False
                End If
            End If
            ' Unchecking hides the detail columns for each newly loaded document.
            ChkShowDetail.Checked = False
        End If
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Posts each comparison row that has a known GoodID as a stock-ledger entry with DocuType 707,
    ''' and records it in AMStockCountDiff. It then marks the header as adjusted.
    ''' </summary>
    Private Sub AdjStock(ByVal dt As DataTable)
        Dim ds As New DataSet
        Dim objCmd As New SqlClient.SqlCommand
        ' The newest existing 707 row serves as a template whose column values are copied into
        ' each new entry, so at least one such row must already exist. The command builder derives
        ' the INSERT from this select.
        Dim strSQL As String = "Select Top (1) * From ICStockDetail Where DocuType=707 Order By DocuDate DESC"
        Dim dap As New SqlClient.SqlDataAdapter(strSQL, Conn)
        Dim cmd As New SqlClient.SqlCommandBuilder(dap)
        dap.Fill(ds, "IC")
        Dim ic_row As DataRow
        objCmd.Connection = Conn
        ' The ledger entries, the differences and the flag are posted together or not at all; the
        ' builder's command takes the transaction from the adapter's select.
        Dim Tran As SqlClient.SqlTransaction = Conn.BeginTransaction()
        Try
        objCmd.Transaction = Tran
        dap.SelectCommand.Transaction = Tran
        ' Clearing earlier difference rows first means the document ends with one set of rows,
        ' matching this posting.
        strSQL = "DELETE FROM AMStockCountDiff Where DocuID=" & dt_doc.Rows(0).Item("DocuID")
        objCmd.CommandText = strSQL
        objCmd.ExecuteNonQuery()
        For n As Integer = 0 To dt.Rows.Count - 1
            ' Barcodes counted but unknown to the system have GoodID 0 and get neither a ledger
            ' row nor a difference row. ListNo still follows n, so numbers can skip.
            If dt.Rows(n)("GoodID") <> 0 Then
                ic_row = ds.Tables("IC").NewRow
                For i As Integer = 0 To ds.Tables("IC").Columns.Count - 1
                    ic_row(i) = ds.Tables("IC").Rows(0)(i)
                Next
                ic_row("GoodID") = dt.Rows(n)("GoodID")
                ic_row("GoodUnitID2") = dt.Rows(n)("GoodUnitID")
                ic_row("BrchID") = dt_doc.Rows(0)("BrchID")
                ic_row("GoodName") = dt.Rows(n)("GoodName1")
                ic_row("InveID") = dt_doc.Rows(0)("InveID")
                ic_row("LocaID") = dt_doc.Rows(0)("LocaID")
                ic_row("GoodStockUnitID") = dt.Rows(n)("GoodUnitID")
                ic_row("GoodCompareQty") = 0
                ic_row("GoodStockRate1") = 1
                ic_row("GoodStockRate2") = 1
                ic_row("DocuType") = 707
                ' A surplus posts as an increase (code 1, flag 1) and a shortage as a decrease
                ' (code 2, flag -1). For example, Diff -3 gives GoodQty2 and GoodStockQty 3 and
                ' RemaQty -3.
                If dt.Rows(n)("Diff") > 0 Then
                    ic_row("DocuTypeCode") = 1
                    ic_row("StockFlag") = 1
                Else
                    ic_row("DocuTypeCode") = 2
                    ic_row("StockFlag") = -1
                End If
                ic_row("GoodQty2") = Math.Abs(dt.Rows(n)("Diff"))
                ic_row("GoodStockQty") = Math.Abs(dt.Rows(n)("Diff"))
                ic_row("RemaQty") = dt.Rows(n)("Diff")
                ic_row("DocuDate") = dt_doc.Rows(0).Item("CountDate")
                ic_row("DocuNo") = dt_doc.Rows(0).Item("DocuNo")
                ic_row("ListNo") = n + 1
                ic_row("DocuID") = dt_doc.Rows(0).Item("DocuID")
                ic_row("savetime") = Now
                ds.Tables("IC").Rows.Add(ic_row)
                ' Update inserts the row just added. Rows from earlier passes were marked
                ' unchanged by their own Update, so they are not inserted again.
                dap.Update(ds, "IC")
                strSQL = "INSERT INTO AMStockCountDiff (DocuID,ListNo,GoodID,SysBar,CountBar,SysQty,CountQty,Diff,GoodPrice1,savetime)"
                strSQL &= " VALUEs("
                strSQL &= dt_doc.Rows(0)("DocuID")
                strSQL &= "," & n + 1
                strSQL &= "," & dt.Rows(n)("GoodID")
                strSQL &= ",@SysBar"
                strSQL &= ",@CountBar"
                strSQL &= "," & dt.Rows(n)("SysQty")
                strSQL &= "," & dt.Rows(n)("CountQty")
                strSQL &= "," & dt.Rows(n)("Diff")
                strSQL &= "," & dt.Rows(n)("GoodPrice1")
                strSQL &= ",GETDATE()"
                strSQL &= ")"
                objCmd.CommandText = strSQL
                objCmd.Parameters.Clear()
                objCmd.Parameters.AddWithValue("@SysBar", dt.Rows(n)("SysBar").ToString)
                objCmd.Parameters.AddWithValue("@CountBar", dt.Rows(n)("CountBar").ToString)
                objCmd.ExecuteNonQuery()
            End If
        Next
        strSQL = "UPDATE AMStockCountHD SET AdjFlag=1 Where DocuID=" & dt_doc.Rows(0)("DocuID")
        objCmd.CommandText = strSQL
        objCmd.ExecuteNonQuery()
        Tran.Commit()
        Catch
        Tran.Rollback()
        Throw
        End Try
        dap.Dispose()
        ds.Dispose()
        cmd.Dispose()
        objCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Posts the comparison after confirmation, then reloads so the form switches to the stored,
    ''' read-only view.
    ''' </summary>
    Private Sub CmdAdjStk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdjStk.Click
        If NewDoc Then
            MsgBox("ไม่มีข้อมูลให้ปรับยอด", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' For a document that is already adjusted, nothing is posted; the form only reloads and
        ' reports success.
        If Not dt_doc.Rows(0)("AdjFlag") Then
            If IsNothing(dt_compare) Then
                MsgBox("ไม่มีข้อมูลให้ปรับยอด", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If MsgBox("ต้องการปรับยอด?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            AdjStock(dt_compare)
        Else

        End If
        LoadDocData(dt_doc.Rows(0)("DocuID"))
        MsgBox("Success", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Uploading deletes the document's existing count lines, so the user must confirm once lines
    ''' exist.
    ''' </summary>
    Private Sub CmdUploadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUploadFile.Click
        If TxtFileStatus = True Then
            If MsgBox("การอัพโหลดจะทำการลบข้อมูล Text File ก่อนหน้านี้ ทำรายการต่อ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If
        With OpenFileDialog1
            .Filter = "Text File (*.TXT)|*.TXT"
            .Multiselect = True
            .RestoreDirectory = True
            .FileName = ""
        End With
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            If OpenFileDialog1.FileNames.Length = 0 Then Exit Sub
            ' DocID is the saved document's ID; upload is enabled only after a save or after
            ' loading an unadjusted document.
            Call UploadTxtFile(DocID, OpenFileDialog1)
            ' Reloading shows "Yes" and the comparison tree in the grid's named columns, which
            ' ShowCompareStk fills.
            LoadDocData(DocID)
            MsgBox("Success")
        End If
    End Sub

    ''' <summary>
    ''' Fills the inventory list with active inventories of branches flagged for counting, resets
    ''' the form, and names the grid columns. ShowCompareStk addresses those columns by name, and
    ''' its grand totals address them by index.
    ''' </summary>
    Private Sub FrmAdjustStock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String
        Dim cs As C1.Win.C1FlexGrid.CellStyle
        strSQL = "SELECT EMInve.InveNameEng, EMInve.InveID"
        strSQL &= " FROM EMBrch"
        strSQL &= " INNER Join EMInve ON EMBrch.BrchID = EMInve.BrchID"
        strSQL &= " WHERE EMBrch.CountStk = 1"
        strSQL &= " AND EMInve.Inactive='A'"
        strSQL &= " ORDER BY EMInve.InveNameEng"
        dt_brch = GetDataTable(strSQL, Conn)
        Me.CmbBrch.DataSource = dt_brch
        Me.CmbBrch.DisplayMember = "InveNameEng"
        Me.CmbBrch.ValueMember = "InveID"
        Me.CmbBrch.SelectedIndex = -1
        Call ClearScreen()
        ' Column 0 holds the Flag label and also serves as the tree column for the subtotal
        ' grouping.
        fgCountStk.Cols.Count = 10
        fgCountStk.Cols(0).Name = "Flag"
        fgCountStk.Cols(1).Name = "Group"
        fgCountStk.Cols(2).Name = "Code"
        fgCountStk.Cols(3).Name = "SysBar"
        fgCountStk.Cols(4).Name = "CountBar"
        fgCountStk.Cols(5).Name = "Price"
        fgCountStk.Cols(6).Name = "SysQty"
        fgCountStk.Cols(7).Name = "CountQty"
        fgCountStk.Cols(8).Name = "Diff"
        fgCountStk.Cols(9).Name = "ID"
        fgCountStk.Cols("ID").Visible = False
        fgCountStk.Cols("SysBar").Visible = False
        fgCountStk.Cols("CountBar").Visible = False
        fgCountStk.Cols("Price").Visible = False
        fgCountStk.Cols("CountBar").Visible = False
        fgCountStk.Cols("Group").Caption = "Group"
        fgCountStk.Cols("Code").Caption = "Code"
        fgCountStk.Cols("SysBar").Caption = "SysBar"
        fgCountStk.Cols("CountBar").Caption = "CountBar"
        fgCountStk.Cols("Price").Caption = "Retail"
        fgCountStk.Cols("SysQty").Caption = "SysQty"
        fgCountStk.Cols("CountQty").Caption = "CountQty"
        fgCountStk.Cols("Diff").Caption = "Diff"
        fgCountStk.Cols("Price").Format = "n0"
        fgCountStk.Cols("SysQty").Format = "n0"
        fgCountStk.Cols("CountQty").Format = "n0"
        fgCountStk.Cols("Diff").Format = "n0"
        ' These styles colour the grand total row and the subtotal rows that ShowCompareStk's
        ' Subtotal calls create.
        cs = fgCountStk.Styles(CellStyleEnum.GrandTotal)
        cs.BackColor = Color.Black
        cs.ForeColor = Color.White
        cs.Font = New Font(fgCountStk.Font.Name, fgCountStk.Font.Size, FontStyle.Bold)
        cs.Format = "n0"

        cs = fgCountStk.Styles(CellStyleEnum.Subtotal0)
        cs.BackColor = Color.Navy
        cs.ForeColor = Color.White
        cs.Font = New Font(fgCountStk.Font.Name, fgCountStk.Font.Size, FontStyle.Bold)
        cs.Format = "n0"

        cs = fgCountStk.Styles(CellStyleEnum.Subtotal1)
        cs.BackColor = Color.ForestGreen
        cs.ForeColor = Color.White
        cs.Font = New Font(fgCountStk.Font.Name, fgCountStk.Font.Size, FontStyle.Bold)
        cs.Format = "n0"

        cs = fgCountStk.Styles.Add("Short")
        cs.ForeColor = Color.Red

        cs = fgCountStk.Styles.Add("Over")
        cs.ForeColor = Color.Blue
    End Sub

    Private Sub FrmAdjustStock_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps Panel2 filling the space below the detail checkbox as the form resizes.
        Me.Panel2.Height = Me.Height - Me.ChkShowDetail.Top - 70
    End Sub

    ''' <summary>
    ''' Creates the header when NewDoc is set, or otherwise updates the loaded one. It then reloads
    ''' through LoadDocData so dt_doc, DocID and NewDoc reflect the stored row.
    ''' </summary>
    Private Sub ToolStripSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSave.Click
        Dim objCmd As New SqlClient.SqlCommand
        Dim strSQL As String
        If CmbBrch.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกสาขา", MsgBoxStyle.Critical)
            CmbBrch.Focus()
            Exit Sub
        End If
        objCmd.Connection = Conn
        If NewDoc = True Then
            ' Both the number and the ID come from MAX queries run just before the INSERT.
            Dim DocNum As String = GetNewCountDocNo()
            DocID = GetNewCountDocuID()
            strSQL = "INSERT INTO AMStockCountHD (DocuID,DocuNo,DocuDate,CountDate,InveID,Remark,AdjFlag,lastupdate)"
            strSQL &= " VALUES("
            strSQL &= DocID
            strSQL &= ",'" & DocNum & "'"
            ' Dates are written as month/day/year text, as in LoadCompareStock; only the remark is
            ' passed as a parameter.
            strSQL &= ",'" & Me.DTDocDate.Value.Month & "/" & Me.DTDocDate.Value.Day & "/" & Me.DTDocDate.Value.Year & "'"
            strSQL &= ",'" & Me.DTCountDate.Value.Month & "/" & Me.DTCountDate.Value.Day & "/" & Me.DTCountDate.Value.Year & "'"
            strSQL &= "," & CmbBrch.SelectedValue
            strSQL &= ",@Remark"
            strSQL &= ",0"
            strSQL &= ",GETDATE()"
            strSQL &= ")"
        Else
            strSQL = "UPDATE AMStockCountHD SET"
            strSQL &= " DocuDate='" & Me.DTDocDate.Value.Month & "/" & Me.DTDocDate.Value.Day & "/" & Me.DTDocDate.Value.Year & "'"
            strSQL &= ",CountDate='" & Me.DTCountDate.Value.Month & "/" & Me.DTCountDate.Value.Day & "/" & Me.DTCountDate.Value.Year & "'"
            strSQL &= ",InveID=" & CmbBrch.SelectedValue
            strSQL &= ",Remark=@Remark"
            strSQL &= ",lastupdate=GETDATE()"
            strSQL &= " Where DocuID=" & DocID
        End If
        objCmd.CommandText = strSQL
        objCmd.Parameters.AddWithValue("@Remark", Me.TxtRemark.Text.Trim)
        objCmd.ExecuteNonQuery()
        LoadDocData(DocID)
        ' The document now exists, so count files can be uploaded against it.
        CmdUploadFile.Enabled = True
        objCmd.Dispose()
        MsgBox("บันทึกเรียบร้อย", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Loads the document chosen in FrmSelectCountDoc, using its DocID property.
    ''' </summary>
    Private Sub ToolStripFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripFind.Click
        Dim frm As New FrmSelectCountDoc
        If frm.ShowDialog = DialogResult.OK Then
            LoadDocData(frm.DocID)
        End If
    End Sub

    Private Sub ToolStripNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripNew.Click
        Call ClearScreen()
    End Sub

    Private Sub ToolStripExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows or hides the barcode and price columns together with the checkbox.
    ''' </summary>
    Private Sub ChkShowDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkShowDetail.CheckedChanged
        fgCountStk.Cols("SysBar").Visible = ChkShowDetail.Checked
        fgCountStk.Cols("CountBar").Visible = ChkShowDetail.Checked
        fgCountStk.Cols("Price").Visible = ChkShowDetail.Checked
        fgCountStk.Cols("CountBar").Visible = ChkShowDetail.Checked
    End Sub

    ''' <summary>
    ''' Runs the same column toggle when the check state changes.
    ''' </summary>
    Private Sub ChkShowDetail_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShowDetail.CheckStateChanged
        ChkShowDetail_CheckedChanged(sender, e)
    End Sub

End Class
End Namespace
