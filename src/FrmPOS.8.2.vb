' Event handlers for the point-of-sale screen. They check, save and clear a bill held in the
' fgSaleRow grid, whose row 0 is a header, and keep promotion, member and shipping data in the
' shared SO object. Both save buttons stop on the first failed check and treat a SaveSale result
' of zero as success. An idle countdown (Timer1 and TimerTick) locks the screen when it reaches
' zero, and mouse moves or focus loss restart it. Promotion and discount changes each end with
' CalUpdate so the bill totals are recomputed.
Imports POS.PublicVar
Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the sale rows by item ID and adds up their quantities, so stock is checked against
    ''' the bill's total for each item. For example, two rows for ID 5 with Qty 2 and 3 become one
    ''' entry, ID 5 with Qty 5. The bill is saved only if every item passes; a nonzero SaveSale
    ''' result leaves the screen untouched.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Row 0 is the header, so a grid with fewer than two rows holds no sale lines.
        If fgSaleRow.Rows.Count < 2 Then Exit Sub
        Dim i As Integer, j As Integer
        ' The three arrays are parallel and start with one placeholder at index 0. Real entries
        ' begin at index 1, which is why the stock loop below starts at 1.
        Dim ChkID(0) As Long
        Dim ChkCode(0) As String
        Dim ChkQty(0) As Single
        Dim Found As Boolean
        For i = 1 To fgSaleRow.Rows.Count - 1
            Found = False
            For j = 0 To ChkID.GetUpperBound(0)
                If ChkID(j) = Val(fgSaleRow.Item(i, "ID")) Then
                    ChkQty(j) += fgSaleRow.Item(i, "Qty")
                    Found = True
                    Exit For
                End If
            Next
            If Not Found Then
                ' All three arrays grow together so that one index keeps pointing at the same
                ' item's ID, code and quantity.
                ReDim Preserve ChkID(ChkID.GetUpperBound(0) + 1)
                ReDim Preserve ChkCode(ChkCode.GetUpperBound(0) + 1)
                ReDim Preserve ChkQty(ChkQty.GetUpperBound(0) + 1)
                ChkID(ChkID.GetUpperBound(0)) = Val(fgSaleRow.Item(i, "ID"))
                ChkCode(ChkCode.GetUpperBound(0)) = fgSaleRow.Item(i, "Code")
                ChkQty(ChkQty.GetUpperBound(0)) = fgSaleRow.Item(i, "Qty")
            End If
        Next
        ' Stock is checked only when the options forbid selling below zero; the first short item
        ' shows its code and aborts before anything is saved.
        If Not POSOpt.MinusCanSale Then
            For i = 1 To ChkID.GetUpperBound(0)
                ' Checks every item against the single POSOpt.InveID inventory on the sale date,
                ' unlike ToolStripSave_Click, which uses each row's own CutInveID.
                If Not HasStockRemain(ChkID(i), ChkQty(i), POSOpt.InveID, DTSaleDate.Value) Then
                    MsgBox("ไม่สามารถทำรายการติดลบได้!" & vbCrLf & ChkCode(i), vbCritical)
                    Exit Sub
                End If
            Next
        End If
        If SaveSale() <> 0 Then Exit Sub
        ClearScreen()
        ' After the screen is cleared, the branch sales grid is reloaded for ServerTime so it
        ' shows the new bill.
        ShowBrchSale(ServerTime, fgBranchSale)
        MsgBox("Success", vbInformation)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub fgBranchSale_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgBranchSale.DoubleClick
    End Sub

    Private Sub fgBranchSale_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgBranchSale.MouseMove
        ResetTimer()
    End Sub

    Private Sub fgBranchSale_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgBranchSale.MouseUp
        ' sender is the grid that was clicked; with only its header row there is nothing to show a
        ' menu for.
        If sender.Rows.Count < 2 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MnuRCInfo.Show(sender, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub fgNewsFeed_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frm As New FrmNewsDetail
        frm.StartPosition = FormStartPosition.CenterScreen
        ' Column 3 of the clicked row holds the news ID given to the detail dialog; access is
        ' late-bound through sender.
        frm.NewsID = sender(sender.row, 3)
        frm.ShowDialog()
    End Sub

    Private Sub fgNewsFeed_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ResetTimer()
    End Sub

    Private Sub fgNewsFeed_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If sender.Rows.Count < 2 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MnuRCInfo.Show(sender, New Point(e.X, e.Y))
        End If
    End Sub
    Private Sub RefreshMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshInfo()
    End Sub
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("ต้องการลบข้อมูลการยิงของบิลนี้?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ClearScreen()
    End Sub
    ''' <summary>
    ''' Returns True only when a document with Docutype 107 already carries this on-top ID and code
    ''' and the first matching row's LimitUse is true; no match or a false flag gives False. Single
    ''' quotes in the code are doubled before it is placed in the SQL text.
    ''' </summary>
    Function ChkDupOnTopCode(ByVal OnTopID As Long, ByVal OnTopChk As String) As Boolean
        Dim Rst As DataTable
        Dim Qstr As String
        Dim Retval As Boolean = False
        Qstr = "SELECT EMOnTop.LimitUse,SOInvHD.* FROM SOInvHD" & _
               " INNER JOIN EMOnTop ON SOInvHD.OnTopID=EMOnTop.OnTopID" & _
               " Where SOInvHD.OnTopID=" & OnTopID & _
               " AND SOInvHD.OnTopCode='" & OnTopChk.Trim.Replace("'", "''") & "'" & _
               " AND SOInvHD.Docutype=107"
        Rst = GetDataTable(Qstr, Conn)
        If Rst.Rows.Count > 0 Then
            If Rst.Rows(0).Item("LimitUse") Then
                Retval = True
            Else
                Retval = False
            End If
        Else
            Retval = False
        End If
        ' The table is disposed on every path before the result is returned.
        Rst.Dispose()
        Return Retval
    End Function

    ''' <summary>
    ''' Checks run in a fixed order: closed period, future date, online channel, phone, email, then
    ''' stock. Any failure shows a message and exits before saving. The idle timer is off during the
    ''' save and restarted with a full TimerDelay whether the save succeeds or fails.
    ''' </summary>
    Private Sub ToolStripSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tmpDtb As DataTable
        Dim tmpDr As DataRow
        If fgSaleRow.Rows.Count < 2 Then Exit Sub
        ' ChkLockDate returns True when the selected date falls in a period already closed.
        If PublicFunction.ChkLockDate(DTSaleDate.Value) Then
            MsgBox("ไม่สามารถบันทึกตามวันที่เลือกได้ เนื่องจากปิดงวดไปแล้ว", vbCritical)
            Exit Sub
        End If
        ' SumItemQty supplies one row per item with GoodID, Qty, CutInveID and GoodCode; the stock
        ' loop below reads these.
        tmpDtb = SumItemQty()
        If DTSaleDate.Value > Date.Today Then
            MsgBox("วันที่ขายเกินจากวันที่ปัจจุบัน ตรวจสอบวันที่ขาย", vbCritical)
            Exit Sub
        End If
        ' A channel is required only while the channel combo is visible.
        If CmbOnlineChannel.Visible = True And CmbOnlineChannel.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกช่องทาง Online", MsgBoxStyle.Critical)
            CmbOnlineChannel.Focus()
            Exit Sub
        End If
        ' An empty phone number is accepted; only non-empty text must pass the Thai mobile check.
        ' The email check below follows the same rule.
        If Not POS.Validate.IsValidMobileTH(TxtShipTel.Text.Trim) And TxtShipTel.Text.Trim <> "" Then
            MsgBox("หมายเลขมือถือไม่ถูกต้อง", MsgBoxStyle.Critical)
            TxtShipTel.Focus()
            Exit Sub
        End If
        If Not POS.Validate.IsValidEmail(TxtShipEmail.Text.Trim) And TxtShipEmail.Text.Trim <> "" Then
            MsgBox("อีเมล์ไม่ถูกต้อง", MsgBoxStyle.Critical)
            TxtShipEmail.Focus()
            Exit Sub
        End If


        ' Copies the typed on-top code into SO in case the text box has not yet lost focus.
        SO.OnTopCode = TxtOnTopCode.Text.Trim
        If Not POSOpt.MinusCanSale Then
            For Each tmpDr In tmpDtb.Rows
                ' Each summed row is checked against its own cut inventory, so lines served from
                ' another branch are checked there.
                If Not HasStockRemain(tmpDr("GoodID"), tmpDr("Qty"), tmpDr("CutInveID"), DTSaleDate.Value) Then
                    MsgBox("จำนวนสินค้ามีไม่พอขาย" & vbCrLf & tmpDr("GoodCode"), MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Next
        End If
        ' Stopping the timer keeps the lock screen from firing while the save runs.
        Timer1.Enabled = False
        If SaveSale() <> 0 Then
            TimerTick = TimerDelay
            Timer1.Enabled = True
        Else
            ' The success message appears only when invoice printing is off.
            If Not POSOpt.Print_Inv Then
                MsgBox("Success", vbInformation)
            End If
            ClearScreen()
            ShowBrchSale(ServerTime, fgBranchSale)
            TimerTick = TimerDelay
            Timer1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' After a member is chosen, the buyer label is set and SO.BillDiscFormula is emptied, so any
    ''' bill discount formula chosen earlier no longer applies.
    ''' </summary>
    Private Sub ToolStripMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New FrmSelectMember
        Dim Member As POS.Member
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Member = New POS.Member(frm.MemID)
            LblBuyer.Text = Member("FirstName")
            SO.BillDiscFormula = ""
        End If
    End Sub

    Private Sub ToolStripDelRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If fgSaleRow.Rows.Count < 2 Then
            MsgBox("No item to delete", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim item As Integer
        ' Val turns non-numeric input into 0, which the range check then rejects.
        item = Val(InputBox("Enter item no.", , "0"))
        ' Valid item numbers are 1 to Rows.Count - 1 because row 0 is the header. With 3 rows, 2
        ' is removed and 3 is ignored.
        If item <= 0 Or item >= fgSaleRow.Rows.Count Then Exit Sub
        fgSaleRow.RemoveItem(item)
        CalUpdate()
    End Sub

    Private Sub ToolStripCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("ต้องการลบข้อมูลการยิงของบิลนี้?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ClearScreen()
    End Sub

    Private Sub ToolStripExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub ToolStripReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New FrmReturnGoods
        frm.Printer_Slip_Name = Printer_Slip_Name
        frm.ShowDialog()
    End Sub
    Private Sub ToolStripBillVoid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New FrmBillVoid
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Counts TimerTick down once per tick and shows it in the main status bar. At zero the timer
    ''' is paused while Lockscreen runs, so no tick fires during the lock, then the countdown is
    ''' reset and the timer restarted.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TimerTick = 0 Then
            Timer1.Enabled = False
            Lockscreen()
            ResetTimer()
            Timer1.Enabled = True
        End If
        ' The decrement also runs right after a reset, so the displayed count starts one below the
        ' reset value.
        TimerTick -= 1
        Main.StatusTimer.Text = TimerTick
    End Sub
    Private Sub FrmPOS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ResetTimer()
    End Sub
    ''' <summary>
    ''' Lays out the form from TabGoodsDetail. The barcode box sits 10 pixels above the tab, its
    ''' label directly above the box, and the on-top group just left of the net-sale label on the
    ''' right edge. TxtBarcodeScan.Top is set before the label and the search button read it.
    ''' </summary>
    Private Sub FrmPOS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        TabGoodsDetail.Height = Me.Height - TabGoodsDetail.Top - 40
        TabGoodsDetail.Left = 0
        TabGoodsDetail.Width = Me.Width - 15
        TxtBarcodeScan.Top = TabGoodsDetail.Top - TxtBarcodeScan.Height - 10
        LblBarcode.Top = TxtBarcodeScan.Top - LblBarcode.Height
        LblNetSale.Left = Me.Width - LblNetSale.Width
        GrpOnTop.Left = LblNetSale.Left - GrpOnTop.Width
        CmdSearchRefNo.Top = TxtBarcodeScan.Top
    End Sub

    ''' <summary>
    ''' Inserts every barcode picked in the multi-select dialog, then recalculates once for the
    ''' whole batch.
    ''' </summary>
    Private Sub CmdSearchRefNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As FrmSelectGood
        frm = New FrmSelectGood
        frm.Multi = True
        If frm.ShowDialog() = DialogResult.OK Then
            For i As Integer = 0 To UBound(frm.Barcode)
                InsertToGrid(frm.Barcode(i), fgSaleRow)
            Next
            CalUpdate()
            TxtBarcodeScan.Clear()
        End If
    End Sub

    ''' <summary>
    ''' FrmSelectOnTop returns ten pipe-separated fields in a fixed order: ID, formula, minimum net
    ''' sale, description, methods, grade S, grade SPC, account, full price and limit use. Fewer
    ''' fields raise an index error. Each value is converted implicitly into SO, then focus moves to
    ''' the code box and totals are recalculated.
    ''' </summary>
    Private Sub ToolStripOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Vals() As String
        Dim OnTopID As Long, OnTopForAcc As String
        Dim BillDiscFormula As String
        Dim OnTopMinNetSale As Single
        Dim OnTopDesc As String
        Dim OnTopForMethods As String
        Dim OnTopForGradeS As String
        Dim OnTopForGradeSPC As String
        Dim OnTopFullPrice As String
        Dim OnTopLimitUse As String
        Dim frm As New FrmSelectOnTop
        frm.BenefitSale = CurBranchBenefit
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Vals = Split(frm.OnTopDetail, "|")
            OnTopID = Vals(0)
            BillDiscFormula = Vals(1)
            OnTopMinNetSale = Vals(2)
            OnTopDesc = Vals(3)
            OnTopForMethods = Vals(4)
            OnTopForGradeS = Vals(5)
            OnTopForGradeSPC = Vals(6)
            OnTopForAcc = Vals(7)
            OnTopFullPrice = Vals(8)
            OnTopLimitUse = Vals(9)
            SO.BillDiscFormula = BillDiscFormula
            SO.OnTopID = OnTopID
            SO.MinNetSale = OnTopMinNetSale
            SO.ForACC = OnTopForAcc
            SO.ForKB1 = OnTopForMethods
            SO.ForGradeS = OnTopForGradeS
            SO.ForGradeSPC = OnTopForGradeSPC
            SO.FullPrice = OnTopFullPrice
            SO.LimitUse = OnTopLimitUse
            LblOnTopDesc.Text = OnTopDesc
            TxtOnTopCode.Focus()
            CalUpdate()
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' A Discount cell button opens the discount dialog with the line total as Qty times Price, so
    ''' Qty 2 at Price 150 gives 300. The returned string goes into the Discount cell. A CutBrchName
    ''' button needs an O2O-enabled branch and fills four cells from the
    ''' "name|branchID|inveID|locaID" result.
    ''' </summary>
    Private Sub fgSaleRow_CellButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim SelCol As Object
        SelCol = sender.col
        If SelCol = fgSaleRow.Cols("Discount").Index Then
            ' Rows with DiscLock set to 1 ignore the button, just as BeforeEdit blocks typing into
            ' them.
            If fgSaleRow.Item(e.Row, "DiscLock") = 1 Then Exit Sub
            Dim frm As New FrmAddDisc
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.TotalAmnt = fgSaleRow.Item(sender.row, "Qty") * fgSaleRow.Item(sender.row, "Price")
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                fgSaleRow.Item(sender.Row, "Discount") = frm.DiscStr
            End If
            frm.Dispose()
        ElseIf SelCol = fgSaleRow.Cols("CutBrchName").Index Then
            If Not CurBranchOmni Then
                MsgBox("สาขานี้ไม่สามารถใช้ O2O ได้", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Dim frm As New FrmCutBranch
            Dim CutStr() As String
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.GoodID = fgSaleRow.Item(sender.row, "ID")
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                CutStr = Split(frm.RtnStr, "|")
                fgSaleRow.Item(sender.row, "CutBrchName") = CutStr(0)
                fgSaleRow.Item(sender.row, "CutBrchID") = CutStr(1)
                fgSaleRow.Item(sender.row, "CutInveID") = CutStr(2)
                fgSaleRow.Item(sender.row, "CutLocaID") = CutStr(3)
                fgSaleRow.AutoSizeCols()
            End If
            frm.Dispose()
        End If
    End Sub

    Private Sub fgSaleRow_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        'Prevent allow edit Percent Disc when Lock Disc
        'Prevent edit discount amount
        Select Case e.Col
            Case fgSaleRow.Cols("Discount").Index
                If fgSaleRow.Item(e.Row, "DiscLock") = 1 Then
                    e.Cancel = True
                    Exit Sub
                End If
            ' AutoDiscAmnt is read-only for every row.
            Case fgSaleRow.Cols("AutoDiscAmnt").Index
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Removes the current row, then renumbers the Item column from 1 so the numbers stay in
    ''' sequence before totals are recomputed.
    ''' </summary>
    Private Sub DeleteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("ต้องการลบรายการ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        fgSaleRow.RemoveItem(fgSaleRow.Row)
        For i As Integer = 1 To fgSaleRow.Rows.Count - 1
            fgSaleRow.Item(i, "Item") = i
        Next
        CalUpdate()
    End Sub

    Private Sub fgCurPromotion_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If fgCurPromotion.Rows.Count < 2 Then Exit Sub
        Dim frm As New FrmProDetail
        frm.setpriceid = fgCurPromotion.Item(fgCurPromotion.Row, "DocuID")
        frm.ShowDialog()
    End Sub

    Private Sub ToolStripInvIssue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ShipStr() As String
        Dim frm As New FrmCustDetail
        With SO
            ' Prefills the dialog only when a postcode is stored. The seven fields are joined into
            ' one pipe string, the single array element, in the same order the dialog returns
            ' them.
            If .PostCode <> "" Then
                ShipStr = {.BillContactName & "|" & .ContTel & "|" & .BillAddr1 & "|" & .District _
                            & "|" & .Amphur & "|" & .Province & "|" & .PostCode}
                frm.CustDetail = ShipStr(0)
            End If
        End With
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShipStr = Split(frm.CustDetail, "|")
            With SO
                .BillContactName = ShipStr(0)
                .ContTel = ShipStr(1)
                .BillAddr1 = ShipStr(2)
                .District = ShipStr(3)
                .Amphur = ShipStr(4)
                .Province = ShipStr(5)
                .PostCode = ShipStr(6)
            End With
        End If
    End Sub

    Private Sub TxtOnTopCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        SO.OnTopCode = TxtOnTopCode.Text.Trim
    End Sub

    ''' <summary>
    ''' Resets every on-top setting in SO and the related labels, then recalculates so the bill
    ''' discount is removed from the totals.
    ''' </summary>
    Private Sub CmdClearOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("ต้องการยกเลิกส่วนลด?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        With SO
            .OnTopID = 0
            .OnTopCode = ""
            .BillDiscFormula = ""
            .ForGradeSPC = False
            .MinNetSale = 0
            .ForACC = False
            .ForKB1 = False
            .ForGradeS = False
            .FullPrice = False
            .LimitUse = False
        End With
        LblOnTopDesc.Text = "[]"
        LblBillDiscFormula.Text = "-"
        LblBillDiscAmnt.Text = ""
        TxtOnTopCode.Text = ""
        CalUpdate()
    End Sub

    Private Sub LinkLblClear_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLblClear.LinkClicked
        If MsgBox("ต้องการล้างข้อมูลลูกค้าของบิลนี้?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        TxtShipName.Clear()
        TxtShipAddr.Clear()
        TxtShipPostalCode.Clear()
        ' The address combos are emptied by detaching their data sources rather than by clearing a
        ' selection.
        CmbShipProvince.DataSource = Nothing
        CmbShipAmphur.DataSource = Nothing
        CmbShipDistrict.DataSource = Nothing
        CmbOnlineChannel.SelectedIndex = -1
        TxtShipTel.Clear()
        TxtShipEmail.Clear()
        TxtShipRemark.Clear()
    End Sub
End Class
End Namespace
