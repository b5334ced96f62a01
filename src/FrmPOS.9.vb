' Runs the sale screen's checkout, toolbar and grid handlers, shipping-address lookups and member
' and on-top discount setup, all working on the form-level SO object and the fgSaleRow grid.
' CheckOut runs its checks in a fixed order: items present, sale date not locked or in the future,
' online channel, contact fields, reuse of an on-top code, then stock. Only after every check
' passes does it hand off to SaveSale or SaveSaleEDC. Handlers that change grid rows or SO
' discount fields finish with CalUpdate so the totals follow. Timer1 counts PublicVar.TimerTick
' down to a screen lock, and checkout and loss of focus restart that count. Typing a postcode
' fills the province combo, and each committed choice then loads the next address level.
Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check reports only the first problem it finds and returns without saving. A grid with
    ''' fewer than two rows holds nothing beyond row 0, so the method returns silently.
    ''' </summary>
    Private Sub CheckOut(ByVal saleType As String)
        If fgSaleRow.Rows.Count < 2 Then Exit Sub
        If PublicFunction.ChkLockDate(DTSaleDate.Value) Then
            MsgBox("ไม่สามารถบันทึกตามวันที่เลือกได้ เนื่องจากปิดงวดไปแล้ว", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Dt carries the GoodID, Qty, CutInveID and GoodCode columns that the stock loop below
        ' reads.
        Dim Dt As DataTable = SumItemQty()
        If DTSaleDate.Value > Date.Today Then 'ตรวจสอบวันที่ key ว่าเกิน วันที่ปัจจุบันหรือไม่
            MsgBox("วันที่ขายเกินจากวันที่ปัจจุบัน ตรวจสอบวันที่ขาย", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The channel is required only while its combo is visible. Phone and email are optional: a
        ' blank value passes, but a non-blank one must validate.
        If CmbOnlineChannel.Visible And CmbOnlineChannel.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกช่องทาง Online", MsgBoxStyle.Critical)
            CmbOnlineChannel.Focus()
            Exit Sub
        ElseIf Not Global.POS.Validate.IsValidMobileTH(TxtShipTel.Text.Trim) And TxtShipTel.Text.Trim <> "" Then
            MsgBox("หมายเลขมือถือไม่ถูกต้อง", MsgBoxStyle.Critical)
            TxtShipTel.Focus()
            Exit Sub
        ElseIf Not Global.POS.Validate.IsValidEmail(TxtShipEmail.Text.Trim) And TxtShipEmail.Text.Trim <> "" Then
            MsgBox("อีเมล์ไม่ถูกต้อง", MsgBoxStyle.Critical)
            TxtShipEmail.Focus()
            Exit Sub
        End If
        ' This copies the code again here, not only on LostFocus, so the duplicate check sees the
        ' current text even if the box never lost focus.
        SO.OnTopCode = TxtOnTopCode.Text.Trim
        ' A code of an on-top with LimitUse serves one bill only.
        If SO.OnTopID <> 0 AndAlso ChkDupOnTopCode(SO.OnTopID, SO.OnTopCode) Then
            MsgBox("รหัส On Top นี้ถูกใช้ไปแล้ว" & vbCrLf & SO.OnTopCode, MsgBoxStyle.Critical)
            TxtOnTopCode.Focus()
            Exit Sub
        End If
        'Check Stock First
        Dim dr As DataRow
        ' When minus-stock selling is off, each summed good is checked against its cut inventory
        ' on the sale date. The first short item aborts the whole sale.
        If Not POSOpt.MinusCanSale Then
            For Each dr In Dt.Rows
                If Not HasStockRemain(CLng(dr("GoodID")), CType(dr("Qty"), Single), CType(dr("CutInveID"), Long), DTSaleDate.Value) Then
                    MsgBox("จำนวนสินค้ามีไม่พอขาย" & vbCrLf & dr("GoodCode"), MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Next
        End If
        ' The lock countdown is paused while saving. Every path after this point restores
        ' TimerTick to TimerDelay and re-enables the timer.
        Timer1.Enabled = False
        ' Any saleType other than "cash" takes the EDC path. A nonzero return from either save
        ' counts as failure: the screen is left intact and not cleared.
        If saleType = "cash" Then
            If SaveSale(saleType) <> 0 Then
                PublicVar.TimerTick = PublicVar.TimerDelay
                Timer1.Enabled = True
                Exit Sub
            End If
        Else
            If SaveSaleEDC() <> 0 Then
                PublicVar.TimerTick = PublicVar.TimerDelay
                Timer1.Enabled = True
                Exit Sub
            End If
        End If
        ' The success box appears only when invoice printing is off. The screen is then cleared
        ' and the branch-sales grid reloaded.
        If Not POSOpt.Print_Inv Then MsgBox("Success", MsgBoxStyle.Information)
        ClearScreen()
        ShowBrchSale(ServerTime, fgBranchSale)
        PublicVar.TimerTick = PublicVar.TimerDelay
        Timer1.Enabled = True
    End Sub
    Private Sub ToolStripSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSave.Click
        CheckOut("cash")
    End Sub

    Private Sub ToolStripSaveCredit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripSaveCredit.Click
        CheckOut("edc")
    End Sub

    Private Sub ToolStripMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMember.Click
        Dim FrmSelMem As New FrmSelectMember
        If FrmSelMem.ShowDialog = Windows.Forms.DialogResult.OK Then
            SetMemberAndBenefit(FrmSelMem.MemID)
        End If
        FrmSelMem.Dispose()
    End Sub
    Private Sub ToolStripDelRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDelRow.Click
        Dim No As Integer
        If fgSaleRow.Rows.Count < 2 Then
            MsgBox("No item to delete", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Val turns non-numeric input into 0, which is treated as cancel. Accepted numbers run
        ' from 1 to Rows.Count-1; for example, a header plus three items accepts 1 to 3.
        No = Val(InputBox("Enter item no.", , "0"))
        If No = 0 Then Exit Sub
        If No < 0 OrElse No >= fgSaleRow.Rows.Count Then
            MsgBox("No item to delete", MsgBoxStyle.Critical)
            Exit Sub
        End If
        fgSaleRow.RemoveItem(No)
        CalUpdate()
    End Sub

    Private Sub ToolStripCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripCancel.Click
        If MsgBox("ต้องการลบข้อมูลการยิงของบิลนี้?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        ClearScreen()
    End Sub

    Private Sub ToolStripExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripExit.Click
        Me.Close()
    End Sub


    Private Sub ToolStripReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripReturn.Click
        Dim F1 As New FrmBillVoid
        ' Only the return path passes the slip printer name to FrmBillVoid; the void path opens
        ' the same form without it.
        F1.Printer_Slip_Name = Printer_Slip_Name
        F1.ShowDialog()
    End Sub

    Private Sub ToolStripBillVoid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBillVoid.Click
        Dim F2 As New FrmBillVoid
        F2.ShowDialog()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The counter is decremented on every tick and shown on the main form. After a reset to
        ' TimerDelay = 3, ticks show 2, 1, 0, and the fourth tick locks the screen. The decrement
        ' then applies to whatever value ResetTimer left.
        If PublicVar.TimerTick = 0 Then
            Timer1.Enabled = False
            Lockscreen()
            ResetTimer()
            Timer1.Enabled = True
        End If
        PublicVar.TimerTick -= 1
        My.Forms.Main.StatusTimer.Text = PublicVar.TimerTick.ToString
    End Sub
    Private Sub FrmPOS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Losing focus restarts the countdown.
        ResetTimer()
    End Sub

    Private Sub FrmPOS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The tab fills the form below its own top, leaving a 40-pixel bottom margin. The barcode
        ' box sits 10 pixels above the tab with its label directly above it. The net-sale label is
        ' right-aligned, the on-top group sits just left of it, and the search button is aligned
        ' with the barcode box.
        TabGoodsDetail.Height = Me.Height - TabGoodsDetail.Top - 40
        TabGoodsDetail.Left = 0
        TabGoodsDetail.Width = Me.Width - 15

        TxtBarcodeScan.Top = TabGoodsDetail.Top - TxtBarcodeScan.Height - 10
        LblBarcode.Top = TxtBarcodeScan.Top - LblBarcode.Height
        LblNetSale.Left = Me.Width - LblNetSale.Width
        GrpOnTop.Left = LblNetSale.Left - GrpOnTop.Width
        CmdSearchRefNo.Top = TxtBarcodeScan.Top
    End Sub

    Private Sub CmdSearchRefNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearchRefNo.Click
        Dim Fm As New FrmSelectGood
        Dim I As Integer
        Fm.Multi = True
        If Fm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Every selected barcode is inserted before a single CalUpdate recalculates the
            ' totals.
            For I = 0 To UBound(Fm.Barcode)
                InsertToGrid(Fm.Barcode(I), fgSaleRow)
            Next
            CalUpdate()
            TxtBarcodeScan.Clear()
        End If
    End Sub

    Private Sub ToolStripOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripOnTop.Click
        Dim arr() As String
        Dim bOnTopID As Long
        Dim BillDiscFormula As String
        Dim MinSale As Single
        Dim OntTopDesc As String, ForACC As String, ForGradeS As String, ForGradeSPC As String
        Dim ForKB1 As String, FullPrice As String, LimitUse As String

        Dim Fm As New FrmSelectOnTop
        Fm.BenefitSale = PublicVar.CurBranchBenefit
        Fm.ShowDialog()
        If Fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ' OnTopDetail must hold at least ten pipe-separated fields in this order: ID, formula,
            ' minimum sale, description, KB1, GradeS, GradeSPC, ACC, FullPrice, LimitUse. Fewer
            ' fields throw IndexOutOfRangeException, and CBool throws on text that is neither
            ' boolean nor numeric.
            arr = Split(Fm.OnTopDetail, "|")
            bOnTopID = CLng(arr(0))
            BillDiscFormula = arr(1)
            MinSale = CSng(arr(2))
            OntTopDesc = arr(3)
            ForKB1 = arr(4)
            ForGradeS = arr(5)
            ForGradeSPC = arr(6)
            ForACC = arr(7)
            FullPrice = arr(8)
            LimitUse = arr(9)

            ' These are the same SO fields that SetMemberAndBenefit fills from a member's
            ' privilege row, so the later choice replaces the earlier one.
            SO.BillDiscFormula = BillDiscFormula
            SO.OnTopID = bOnTopID
            SO.MinNetSale = MinSale
            SO.ForACC = CBool(ForACC)
            SO.ForKB1 = CBool(ForKB1)
            SO.ForGradeS = CBool(ForGradeS)
            SO.ForGradeSPC = CBool(ForGradeSPC)
            SO.FullPrice = CBool(FullPrice)
            SO.LimitUse = CBool(LimitUse)

            LblOnTopDesc.Text = OntTopDesc
            LblBillDiscFormula.Text = SO.BillDiscFormula
            ' Focus moves to the code box so the cashier can type the on-top code, which CheckOut
            ' later checks for reuse.
            TxtOnTopCode.Focus()
            CalUpdate()
        End If
        Fm.Dispose()
    End Sub

    Private Sub fgSaleRow_CellButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaleRow.CellButtonClick
        Dim CutBrch As String()

        ' sender.col is late-bound, so the branch is chosen by the grid's current column.
        Select Case sender.col
            Case fgSaleRow.Cols("Discount").Index
                ' A row with DiscLock = 1 keeps its discount. TotalAmnt is Qty times Price as
                ' text; for example, 2 × 150 gives "300".
                If CInt(fgSaleRow.Item(e.Row, "DiscLock")) = 1 Then Exit Sub
                Dim FrmAddDsc As New FrmAddDisc
                FrmAddDsc.StartPosition = FormStartPosition.CenterScreen
                FrmAddDsc.TotalAmnt = CStr(CSng(fgSaleRow.Item(sender.row, "Qty")) * CSng(fgSaleRow.Item(sender.row, "Price")))
                If FrmAddDsc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    fgSaleRow.Item(sender.Row, "Discount") = FrmAddDsc.DiscStr
                End If
                FrmAddDsc.Dispose()
            Case fgSaleRow.Cols("CutBrchName").Index

                ' Picking a cut branch works only for omni branches. RtnStr holds
                ' name|branchID|inventoryID|locationID, and the CutInveID stored here is what
                ' CheckOut's stock check reads.
                If Not PublicVar.CurBranchOmni Then MsgBox("สาขานี้ไม่สามารถใช้ O2O ได้", MsgBoxStyle.Critical) : Exit Sub
                Dim FormCutBrch As New FrmCutBranch
                FormCutBrch.StartPosition = FormStartPosition.CenterScreen
                FormCutBrch.GoodID = CLng(fgSaleRow.Item(sender.row, "ID"))
                If FormCutBrch.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    CutBrch = Split(FormCutBrch.RtnStr, "|")
                    fgSaleRow.Item(sender.row, "CutBrchName") = CutBrch(0)
                    fgSaleRow.Item(sender.row, "CutBrchID") = CInt(CutBrch(1))
                    fgSaleRow.Item(sender.row, "CutInveID") = CLng(CutBrch(2))
                    fgSaleRow.Item(sender.row, "CutLocaID") = CLng(CutBrch(3))
                    fgSaleRow.AutoSizeCols()
                End If
                FormCutBrch.Dispose()
        End Select
    End Sub

    Private Sub fgSaleRow_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaleRow.BeforeEdit

        ' The Discount cell cannot be typed into on locked rows, and AutoDiscAmnt can never be
        ' typed into.
        Select Case e.Col
            Case fgSaleRow.Cols("Discount").Index
                If CInt(fgSaleRow.Item(e.Row, "DiscLock")) = 1 Then e.Cancel = True
            Case fgSaleRow.Cols("AutoDiscAmnt").Index
                e.Cancel = True
        End Select
    End Sub

    Private Sub DeleteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem.Click
        Dim i As Integer
        If MsgBox("ต้องการลบรายการ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        ' The current row is removed and the Item column renumbered from 1, so deleting item 2 of
        ' 4 leaves items 1, 2, 3.
        fgSaleRow.RemoveItem(fgSaleRow.Row)
        For i = 1 To fgSaleRow.Rows.Count - 1
            fgSaleRow.Item(i, "Item") = i
        Next
        CalUpdate()
    End Sub

    Private Sub ToolStripInvIssue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripInvIssue.Click
        Dim NewData() As String
        Dim Fm As New FrmCustDetail
        ' The dialog is prefilled only when a postcode is already stored. It gets seven
        ' pipe-joined fields in the same order they are split back out below.
        If SO.PostCode <> "" Then
            ReDim NewData(0)
            With SO
                NewData(0) = .BillContactName  'TxtContName
                NewData(0) += "|" & .ContTel      'TxtContTel
                NewData(0) += "|" & .BillAddr1     'TxtContAddr1
                NewData(0) += "|" & .District      'CmbContDistrict
                NewData(0) += "|" & .Amphur      'CmbContAmphur
                NewData(0) += "|" & .Province     'CmbContProvince
                NewData(0) += "|" & .PostCode      'TxtContPostcode
            End With
            Fm.CustDetail = NewData(0)
        End If
        If Fm.ShowDialog = Windows.Forms.DialogResult.OK Then
            NewData = Split(Fm.CustDetail, "|")
            With SO
                .BillContactName = NewData(0) 'TxtContName
                .ContTel = NewData(1)              'TxtContTel
                .BillAddr1 = NewData(2)              'TxtContAddr1
                .District = NewData(3)              'CmbContDistrict
                .Amphur = NewData(4)             'CmbContAmphur
                .Province = NewData(5)              'CmbContProvince
                .PostCode = NewData(6)           'TxtContPostcode
            End With
        End If
    End Sub

    Private Sub TxtOnTopCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOnTopCode.LostFocus
        ' This keeps SO.OnTopCode in step with the box between checkouts.
        SO.OnTopCode = TxtOnTopCode.Text.Trim
    End Sub

    Private Sub CmdClearOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClearOnTop.Click
        If MsgBox("ต้องการยกเลิกส่วนลด?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        ' Resets the on-top labels to the same placeholders SetMemberAndBenefit uses.
        SO.ClearOnTop()
        LblOnTopDesc.Text = "[]"
        LblBillDiscFormula.Text = "-"
        LblBillDiscAmnt.Text = ""
        TxtOnTopCode.Text = ""
        CalUpdate()
    End Sub

    Private Sub LinkLblClear_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLblClear.LinkClicked
        If MsgBox("ต้องการล้างข้อมูลลูกค้าของบิลนี้?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        TxtShipName.Clear()
        TxtShipAddr.Clear()
        TxtShipPostalCode.Clear()
        ' Setting each combo's DataSource to Nothing empties the address lists, so an address can
        ' be chosen again only after entering a postcode.
        CmbShipProvince.DataSource = Nothing
        CmbShipAmphur.DataSource = Nothing
        CmbShipDistrict.DataSource = Nothing
        CmbOnlineChannel.SelectedIndex = -1
        TxtShipTel.Clear()
        TxtShipEmail.Clear()
        TxtShipRemark.Clear()
    End Sub

    Private Sub TxtShipPostcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShipPostalCode.KeyPress
        ' Only Enter triggers the lookup. An empty result leaves the combos as they were.
        If e.KeyChar = Chr(13) Then
            Dim Dt As DataTable = PublicFunction.LoadProvince(TxtShipPostalCode.Text.Trim)
            If Dt.Rows.Count = 0 Then
                MsgBox("รหัสไปรษณีย์ไม่ถูกต้อง", MsgBoxStyle.Critical)
                Dt.Dispose()
                Exit Sub
            End If
            CmbShipProvince.DataSource = Dt
            CmbShipProvince.ValueMember = "Province_ID"
            CmbShipProvince.DisplayMember = "Province_Name"
            ' Assigning DataSource does not raise SelectionChangeCommitted, which fires only on
            ' user commits, so the handler is called directly to load the amphur list.
            CmbShipProvince_SelectionChangeCommitted(sender, e)
        End If
    End Sub


    Private Sub CmbShipProvince_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbShipProvince.SelectionChangeCommitted
        ' Each level loads its list from the parent's selected value and starts with no selection,
        ' so the user must commit a choice before the next level fills.
        If CmbShipProvince.SelectedIndex = -1 Then Exit Sub
        Dim dt As DataTable = PublicFunction.LoadAmphur(CLng(CmbShipProvince.SelectedValue))
        CmbShipAmphur.DataSource = dt
        CmbShipAmphur.ValueMember = "Amphur"
        CmbShipAmphur.DisplayMember = "Amphur"
        CmbShipAmphur.SelectedIndex = -1
    End Sub

    Private Sub CmbShipAmphur_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbShipAmphur.SelectionChangeCommitted
        If CmbShipAmphur.SelectedIndex = -1 Then Exit Sub
        Dim dt As DataTable = PublicFunction.LoadDistrict(CStr(CmbShipAmphur.SelectedValue))
        CmbShipDistrict.DataSource = dt
        CmbShipDistrict.ValueMember = "District"
        CmbShipDistrict.DisplayMember = "District"
        CmbShipDistrict.SelectedIndex = -1
    End Sub
    Private Sub ToolStripUploadSlip_Click(sender As Object, e As EventArgs) Handles ToolStripUploadSlip.Click
        Dim FM As New FrmSlipUpload
        FM.StartPosition = FormStartPosition.CenterScreen
        FM.ShowDialog()
    End Sub

    Private Sub CmdBrowse_Click(sender As Object, e As EventArgs) Handles CmdBrowse.Click
        Dim obj = New OpenFileDialog
        obj.Title = ("Select your Image.")
        obj.Filter = ("Image Files|*.gif;*.jpg;*.png;*.bmp;")
        obj.RestoreDirectory = False
        If obj.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The old image is disposed only after the new one is shown, so the PictureBox never
            ' displays a disposed image. Image.FromFile keeps the file open for as long as the
            ' image lives.
            Dim oldImg As Image = PictureBox1.Image
            PictureBox1.Image = Image.FromFile(obj.FileName)
            If oldImg IsNot Nothing Then oldImg.Dispose()
        End If
    End Sub
    Private Sub CmdClearImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClearImg.Click
        ' With no image loaded there is nothing to clear, so no confirmation is asked.
        If PictureBox1.Image Is Nothing Then
            Exit Sub
        End If
        If MsgBox("ต้องการเคลียร์รูปภาพ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Dim oldImg As Image = PictureBox1.Image
        PictureBox1.Image = Nothing
        oldImg.Dispose()
    End Sub
    Private Sub CmdMemberSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMemberSearch.Click
        Dim FrmSelMem As New FrmSelectMember
        If FrmSelMem.ShowDialog = Windows.Forms.DialogResult.OK Then
            SetMemberAndBenefit(FrmSelMem.MemID)
        End If
        FrmSelMem.Dispose()
    End Sub
    ''' <summary>
    ''' One search term is matched against member ID, card number, mobile and email. Text that does
    ''' not parse leaves FindID at 0. For example, "12345" matches MemberID 12345 or any card,
    ''' mobile or email equal to "12345", and several rows can come back. Single quotes are doubled
    ''' before being placed in the SQL text.
    ''' </summary>
    Public Function FindMember(ByVal Find As String) As DataTable
        Dim sSql As String
        Dim FindID As Long
        Long.TryParse(Find, FindID)
        Dim FindText As String = Replace(Find, "'", "''")
        sSql = "SELECT EMMember.*,EMBrch.BrchCode,EMMemberType.*"
        sSql &= " FROM EMMember"
        sSql &= " INNER JOIN EMMemberType ON EMMember.MemberTypeID=EMMemberType.MemberTypeID"
        sSql &= " INNER JOIN EMBrch ON EMMember.RegBrchID=EMBrch.BrchID"
        sSql &= " WHERE EMMember.MemberID=" & FindID.ToString
        sSql &= " OR EMMember.MemberCardNo='" & FindText & "'"
        sSql &= " OR EMMember.Mobile='" & FindText & "'"
        sSql &= " OR EMMember.Email='" & FindText & "'"
        FindMember = GetDataTable(sSql, PublicVar.Conn)
    End Function
    ''' <summary>
    ''' Returns on-tops tied to the member's type and active on the database server's current date.
    ''' The caller reads only the first row.
    ''' </summary>
    Public Function GetMemberPrivillege(ByVal member_id As Long) As DataTable
        Dim sql As String = ""
        sql = "SELECT EMOnTop.* FROM EMOnTop"
        sql &= " INNER JOIN EMMember ON EMOnTop.MemberTypeID=EMMember.MemberTypeID"
        sql &= " WHERE EMMember.MemberID=" & member_id
        sql &= " AND EMOnTop.DateStart<=GETDATE()"
        sql &= " AND EMOnTop.DateEnd>=GETDATE()"
        Return GetDataTable(sql, PublicVar.Conn)
    End Function
    ''' <summary>
    ''' Looks up a token row together with the owning member's card number. The token text has its
    ''' single quotes doubled.
    ''' </summary>
    Public Function GetDataToken(ByVal token As String) As DataTable
        Dim dt As New DataTable
        Dim sql As String = ""
        sql = "SELECT AMMemberToken.*, EMMember.MemberCardNo FROM AMMemberToken"
        sql &= " INNER JOIN EMMember ON AMMemberToken.MemberID=EMMember.MemberID"
        sql &= " WHERE TokenNo='" & Replace(token, "'", "''") & "'"
        dt = GetDataTable(sql, PublicVar.Conn)

        Return dt
    End Function
    Private Sub SetMemberAndBenefit(ByVal member_id As Long, Optional ByVal token_id As Long = 0)
        ' A MemberID of 0 means no member was picked, so nothing changes. Otherwise any on-top
        ' already applied, including a manually chosen one, is cleared before the member's own
        ' privilege is applied.
        If member_id = 0 Then Exit Sub
        SO.ClearOnTop()
        LblOnTopDesc.Text = "[]"
        LblBillDiscFormula.Text = "-"
        LblBillDiscAmnt.Text = ""
        TxtOnTopCode.Text = ""
        ' Member is read by column name, and its full name becomes both the buyer label and the
        ' bill contact name.
        Dim mem As New Member(member_id)
        LblBuyer.Text = mem("FirstName") & " " & mem("LastName")
        LblMemberType.Text = mem("MemberTypeName")
        SO.MemberID = CInt(mem("MemberID"))
        SO.BillContactName = mem("FirstName") & " " & mem("LastName")
        SO.TokenID = token_id
        'find benefit detail
        Dim dt As DataTable = GetMemberPrivillege(member_id)
        If dt.Rows.Count > 0 Then
            SO.BillDiscFormula = dt.Rows(0)("DiscFormula").ToString
            SO.OnTopID = CLng(dt.Rows(0)("OnTopID"))
            SO.MinNetSale = CSng(dt.Rows(0)("MinNetSale"))
            SO.ForACC = CBool(dt.Rows(0)("Acc"))
            SO.ForKB1 = CBool(dt.Rows(0)("KB1"))
            SO.ForGradeS = CBool(dt.Rows(0)("GradeS"))
            SO.ForGradeSPC = CBool(dt.Rows(0)("GradeSPC"))
            SO.FullPrice = CBool(dt.Rows(0)("FullPrice"))
            SO.LimitUse = CBool(dt.Rows(0)("LimitUse"))

            LblOnTopDesc.Text = dt.Rows(0)("OnTopName").ToString
            LblBillDiscFormula.Text = SO.BillDiscFormula
        End If
        dt.Dispose()
        ' Totals are recalculated even when the member has no active privilege, because the
        ' previous on-top was cleared above.
        CalUpdate()
    End Sub
End Class
End Namespace
