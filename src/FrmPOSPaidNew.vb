' Shows a payment dialog for a POS bill: the amount due is NetAmnt minus RoundAmnt, and the
' cashier adds one grid row per payment channel and types each amount. Channels come from
' AMPaymentChannel into both the combo box and dt_payment, so a combo index is also a row index
' into that table. Every grid change reruns CalGrid, which totals the rows, sorts them into cash,
' point and other amounts, works out change and enables Finish only when the bill is covered.
' CmdFinish_Click then copies the rows into the parallel Payment arrays, with change taken off
' cash, and returns OK to the caller.
Namespace POS
Public Class FrmPOSPaidNew
    ''' <summary>
    ''' Bill total before rounding; the caller sets it before the form loads.
    ''' </summary>
    Public NetAmnt As Single
    Public CashRecv As Single = 0
    Public CardRecv As Single = 0
    Public CouponRecv As Single = 0
    Public CashChange As Single = 0
    Public OnTopRound As Single = 0
    ''' <summary>
    ''' Subtracted from NetAmnt wherever the amount due is worked out, and shown negated on load.
    ''' </summary>
    Public RoundAmnt As Single = 0
    Public MemID As Long = 0

    ''' <summary>
    ''' Picks the CalPaid branch that reads the cash text box as the amount received.
    ''' </summary>
    Public isCash As Boolean = False

    ''' <summary>
    ''' Parallel result arrays: index i holds grid row i+1 after a successful finish.
    ''' </summary>
    Public PaymentID() As Long = Nothing
    Public PaymentRefNo() As String = Nothing
    Public PaymentAmnt() As Double = Nothing
    Public PaymentText() As String = Nothing
    Public PaymentisPoint() As Boolean = Nothing

    Public PointBalance As Double = 0
    ''' <summary>
    ''' Active channels in PaymentSort order, bound to CmbPaymentType.
    ''' </summary>
    Dim dt_payment As DataTable
    ''' <summary>
    ''' Cell value saved by BeforeEdit so AfterEdit can restore it when the input is not a number.
    ''' </summary>
    Dim ValBeforeEdit As Object

    ''' <summary>
    ''' The points channel is refused below this NetAmnt, and the same value is handed to the redeem
    ''' dialog.
    ''' </summary>
    Private MinNetSalesRedeem As Single = 1000

    Private Sub CalPaid()
        ' Single-channel path: the arrays are cut to one slot, and only the ID slot is filled
        ' here.
        ReDim PaymentID(0)
        ReDim PaymentRefNo(0)
        ReDim PaymentAmnt(0)

        ' SelectedIndex is -1 until a channel is picked, and then no channel is recorded.
        If CmbPaymentType.SelectedIndex <> -1 Then PaymentID(0) = dt_payment.Rows(CmbPaymentType.SelectedIndex)("PaymentID")
        If isCash Then
            ' Text that is empty or not a number counts as zero.
            If Not Single.TryParse(TxtPayCash.Text, CashRecv) Then CashRecv = 0
            ' Example: due 950 (NetAmnt 950.25, RoundAmnt 0.25), cash 1,000 gives change 50.
            CashChange = CashRecv - (NetAmnt - RoundAmnt)
            LblChangeAmnt.Text = Format(CashChange, "#,##0.00")
        Else
            CashRecv = 0
            CashChange = 0
            LblChangeAmnt.Text = "0.00"
        End If
    End Sub
    Private Function CalGrid() As Single
        Dim rowIdx As Integer
        Dim totalAmnt As Single = 0
        Dim CashAmnt As Single = 0
        CouponRecv = 0
        CardRecv = 0
        ' Row 0 is the header row, so data rows start at 1.
        For rowIdx = 1 To fgPayment.Rows.Count - 1
            ' The cell is rewritten as formatted text, and CDbl reads that text back for the sums
            ' below.
            fgPayment(rowIdx, "PaidAmount") = Format(CDbl(fgPayment(rowIdx, "PaidAmount")), "#,##0.00")
            totalAmnt += CDbl(fgPayment(rowIdx, "PaidAmount"))
            If fgPayment(rowIdx, "isCash") Then
                CashAmnt += CDbl(fgPayment(rowIdx, "PaidAmount"))
            ElseIf fgPayment(rowIdx, "PointRedeemFlag") Then
                ' Points redeemed as baht are kept as the bill's coupon amount.
                CouponRecv += CDbl(fgPayment(rowIdx, "PaidAmount"))
            Else
                CardRecv += CDbl(fgPayment(rowIdx, "PaidAmount"))
            End If
        Next
        LblTotalPaid.Text = Format(totalAmnt, "#,##0.00")
        ' Positive means overpaid, negative means still short.
        CashChange = totalAmnt - (NetAmnt - RoundAmnt)
        CashRecv = CashAmnt

        ' Change has to come out of cash. Example: due 950, card 1,000, cash 0 gives change 50
        ' with no cash to give it from, so a warning shows and CashChange becomes 0 - 50 = -50.
        If totalAmnt > NetAmnt - RoundAmnt Then
            If CashAmnt < CashChange Then
                MsgBox("ยอดรับเงินสดไม่เพียงพอในการทอนเงิน", MsgBoxStyle.Critical)
                CashChange = CashAmnt - CashChange
            End If
        End If

        LblChangeAmnt.Text = Format(CashChange, "#,##0.00")
        ' A short total or a negative change both leave Finish disabled, and the F10 and toolbar
        ' paths check this flag.
        CmdFinish.Enabled = totalAmnt >= NetAmnt - RoundAmnt AndAlso CashChange >= 0
        Return totalAmnt
    End Function
    Private Sub LoadPaymentType(ByVal cmb As ComboBox)
        Dim strSQL As String
        strSQL = "SELECT * FROM AMPaymentChannel"
        strSQL &= " WHERE Active=1"
        strSQL &= " ORDER BY PaymentSort"
        dt_payment = GetDataTable(strSQL, Conn)
        cmb.DataSource = dt_payment
        cmb.DisplayMember = "PaymentName"
        cmb.ValueMember = "PaymentID"

        ' Binding a data source selects the first item, so the selection is cleared to make the
        ' cashier pick one.
        cmb.SelectedIndex = -1
    End Sub

    Private Sub FrmPOSPaidNew_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Hide()
            Case Keys.F10
                ' F10 finishes as the Finish button does, and only when it may.
                If CmdFinish.Enabled Then CmdFinish_Click(sender, e)
        End Select
    End Sub

    Private Sub ToolStripCancel_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub FrmPOSPaidNew_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The labels show the total, the rounding (negated) and the amount due.
        LblTotalAmnt.Text = Format(NetAmnt, "#,##0.00")
        LblRoundingAmnt.Text = Format(RoundAmnt * -1, "#,##0.00")
        LblNetAmnt.Text = Format(NetAmnt - RoundAmnt, "#,##0.00")
        LblChangeAmnt.Text = "0.00"
        LblTotalPaid.Text = "0.00"

        TxtPayCash.Text = "0"

        LoadPaymentType(CmbPaymentType)

        ' The grid keeps only its header row; the form always starts with no payment rows.
        fgPayment.Rows.Count = 1
        ' Column 0 is left unnamed; columns 1 to 7 are looked up by name everywhere else.
        fgPayment.Cols.Count = 8
        fgPayment.Cols(1).Name = "isCash"
        fgPayment.Cols(2).Name = "PaymentID"
        fgPayment.Cols(3).Name = "PaymentCode"
        fgPayment.Cols(4).Name = "PaymentName"
        fgPayment.Cols(5).Name = "PaidAmount"
        fgPayment.Cols(6).Name = "RefNo"
        fgPayment.Cols(7).Name = "PointRedeemFlag"

        ' The flags, ID and code are kept only for CalGrid and the result arrays.
        fgPayment.Cols("isCash").Visible = False
        fgPayment.Cols("PaymentID").Visible = False
        fgPayment.Cols("PaymentCode").Visible = False
        fgPayment.Cols("PointRedeemFlag").Visible = False

        fgPayment.Cols("PaymentName").Caption = "ช่องทาง"
        fgPayment.Cols("PaidAmount").Caption = "รับชำระ"
        fgPayment.Cols("RefNo").Caption = "เลขที่อ้างอิง"

        fgPayment.Cols("PaidAmount").Format = "n2"
        fgPayment.AutoSizeCols()
    End Sub

    Private Sub ToolStripFinish_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripFinish.Click
        If CmdFinish.Enabled Then CmdFinish_Click(sender, e)
    End Sub

    Private Sub CmdFinish_Click(sender As System.Object, e As System.EventArgs) Handles CmdFinish.Click
        Dim RowIdx As Integer
        Dim TotalPaid As Single
        Dim totalAmnt As Single
        Dim ChangeLeft As Single

        ' The totals are worked out again so the check uses the current grid, not an older result.
        totalAmnt = CalGrid()
        If totalAmnt < NetAmnt - RoundAmnt Then
            MsgBox("ยอดรับเงินไม่เพียงพอกับยอดค่าสินค้า", MsgBoxStyle.Critical)
            Exit Sub
        End If
        LblTotalPaid.Text = Format(totalAmnt, "#,##0.00")
        LblChangeAmnt.Text = Format(totalAmnt - (NetAmnt - RoundAmnt), "#,##0.00")

        TotalPaid = 0
        RowIdx = -1
        ' The change still to be taken off a cash line.
        ChangeLeft = CashChange

        ' Upper bound Rows.Count - 2 gives one slot per data row, because the header row is
        ' skipped.
        ReDim PaymentID(fgPayment.Rows.Count - 2)
        ReDim PaymentAmnt(fgPayment.Rows.Count - 2)
        ReDim PaymentRefNo(fgPayment.Rows.Count - 2)
        ReDim PaymentText(fgPayment.Rows.Count - 2)
        ReDim PaymentisPoint(fgPayment.Rows.Count - 2)

        For RowIdx = 1 To fgPayment.Rows.Count - 1
            ' The change is taken off the first cash line, once, so the returned amounts add up to
            ' the amount due. Example: due 950, cash 1,000 gives change 50, so 950 is stored for
            ' that line.
            If fgPayment(RowIdx, "isCash") And ChangeLeft > 0 Then
                ' If the change is larger than the first cash line, the finish is stopped and no
                ' DialogResult is set, so the form stays open.
                If ChangeLeft > CDbl(fgPayment(RowIdx, "PaidAmount")) Then
                    MsgBox("ยอดเงินสดไม่เพียงพอในการทอนเงิน", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                PaymentAmnt(RowIdx - 1) = CDbl(fgPayment(RowIdx, "PaidAmount")) - ChangeLeft
                ChangeLeft = 0
            Else
                ' Non-cash lines and any later cash lines keep their full amount.
                PaymentAmnt(RowIdx - 1) = fgPayment(RowIdx, "PaidAmount")
            End If
            PaymentID(RowIdx - 1) = fgPayment(RowIdx, "PaymentID")
            PaymentRefNo(RowIdx - 1) = Trim(fgPayment(RowIdx, "RefNo"))
            PaymentText(RowIdx - 1) = fgPayment(RowIdx, "PaymentCode")
            PaymentisPoint(RowIdx - 1) = fgPayment(RowIdx, "PointRedeemFlag")
        Next

        ' Setting DialogResult ends the modal dialog, and the caller reads the public fields.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub TxtPayCash_GotFocus(sender As System.Object, e As System.EventArgs) Handles TxtPayCash.GotFocus
        TxtPayCash.SelectAll()
    End Sub

    Private Sub TxtPayCash_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPayCash.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                ' CalPaid reads the raw text, so it runs before the text is reformatted.
                CalPaid()
                ' The raw text is parsed first and only then reformatted for display. Text that
                ' is empty or not a number shows as zero.
                Dim cash As Single
                Single.TryParse(TxtPayCash.Text, cash)
                TxtPayCash.Text = Format(cash, "#,##0.00")
                CmdFinish.Focus()
        End Select
    End Sub
    Private Sub TxtRefNo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        Select Case e.KeyChar
            Case Chr(13)
                CmdFinish.Focus()
        End Select
    End Sub

    Private Sub CmdAddPayment_Click(sender As System.Object, e As System.EventArgs) Handles CmdAddPayment.Click
        Dim RowIdx As Integer
        Dim frmRedeem As FrmMemberRedeemBaht
        Dim RedeemTHB As Single
        Dim PayCode As String

        ' Nothing happens until a channel is picked.
        If CmbPaymentType.SelectedIndex = -1 Then Exit Sub

        ' Each channel may appear only once in the grid, and its PaymentID is used as the key.
        For RowIdx = 1 To fgPayment.Rows.Count - 1
            If fgPayment(RowIdx, "PaymentID") = dt_payment.Rows(CmbPaymentType.SelectedIndex)("PaymentID") Then
                MsgBox("มีช่องทางการชำระนี้อยู่แล้ว", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Next

        RedeemTHB = 0
        PayCode = ""
        ' The points channel (PointRedeemFlag) opens the member redeem dialog and starts with the
        ' redeemed baht. Every other channel starts at 0 and is typed into the grid.
        If dt_payment.Rows(CmbPaymentType.SelectedIndex)("PointRedeemFlag") Then
            ' The check uses NetAmnt before rounding. Example: NetAmnt 999.75 is refused when the
            ' minimum is 1,000.
            If NetAmnt < MinNetSalesRedeem Then
                MsgBox("ยอดซื้อขั้นต่ำต้องมากกว่าหรือเท่ากับ " & Format(MinNetSalesRedeem, "n0"), MsgBoxStyle.Critical)
                Exit Sub
            End If
            frmRedeem = New FrmMemberRedeemBaht
            frmRedeem.RedeemMinNetSales = MinNetSalesRedeem
            ' Cancelling the redeem dialog adds no row.
            If frmRedeem.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            RedeemTHB = frmRedeem.RedeemBaht
            ' The member and point balance from the last redeem are kept in the public fields for
            ' the caller.
            PointBalance = frmRedeem.CurPoint
            MemID = frmRedeem.member_id
        End If

        ' The new row is the last one, at index Rows.Count - 1 after the increment.
        fgPayment.Rows.Count += 1
        fgPayment(fgPayment.Rows.Count - 1, "PaymentID") = dt_payment.Rows(CmbPaymentType.SelectedIndex)("PaymentID")
        fgPayment(fgPayment.Rows.Count - 1, "PaymentCode") = dt_payment.Rows(CmbPaymentType.SelectedIndex)("PaymentCode")
        fgPayment(fgPayment.Rows.Count - 1, "PaymentName") = dt_payment.Rows(CmbPaymentType.SelectedIndex)("PaymentName")
        ' Points rows start at the redeemed baht; other channels start at 0.00 and are typed into
        ' the grid.
        fgPayment(fgPayment.Rows.Count - 1, "PaidAmount") = Format(RedeemTHB, "#,##0.00")
        fgPayment(fgPayment.Rows.Count - 1, "RefNo") = ""
        fgPayment(fgPayment.Rows.Count - 1, "isCash") = dt_payment.Rows(CmbPaymentType.SelectedIndex)("isCash")
        fgPayment(fgPayment.Rows.Count - 1, "PointRedeemFlag") = dt_payment.Rows(CmbPaymentType.SelectedIndex)("PointRedeemFlag")

        CalGrid()
        fgPayment.AutoSizeCols()
    End Sub


    Private Sub fgPayment_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgPayment.AfterEdit
        ' Only PaidAmount is checked; RefNo takes any text.
        If e.Col = fgPayment.Cols("PaidAmount").Index Then
            If Not IsNumeric(fgPayment(e.Row, e.Col)) Then
                ' The value saved by BeforeEdit is put back before the edit is cancelled.
                fgPayment(e.Row, e.Col) = CDbl(ValBeforeEdit)
                MsgBox("ค่าที่ใส่ไม่ใช่ตัวเลข", MsgBoxStyle.Critical)
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Any accepted edit recalculates the totals and the state of the Finish button.
        CalGrid()
        fgPayment.AutoSizeCols()
    End Sub

    Private Sub fgPayment_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgPayment.BeforeEdit
        ' Only the amount and reference columns can be edited, and every other column is cancelled
        ' here.
        If Not (e.Col = fgPayment.Cols("PaidAmount").Index Or e.Col = fgPayment.Cols("Refno").Index) Then e.Cancel = True
        ' Saved even when the edit is cancelled; only AfterEdit reads it.
        ValBeforeEdit = fgPayment(e.Row, e.Col)
    End Sub

    Private Sub fgPayment_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles fgPayment.MouseUp
        If Not e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

        ' The menu opens only when at least one payment row exists.
        If fgPayment.Rows.Count < 2 Then Exit Sub
        MnuRCPayment.Show(fgPayment, New Point(e.X, e.Y))
    End Sub

    Private Sub MnuDelPayment_Click(sender As System.Object, e As System.EventArgs) Handles MnuDelPayment.Click
        If MsgBox("ต้องการลบรายการชำระเงิน?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        ' A cursor on the header row, or no cursor, removes nothing.
        If fgPayment.Row < 1 Then Exit Sub

        fgPayment.Rows.Remove(fgPayment.Row)

        ' Totals and the Finish state are recalculated without the removed row.
        CalGrid()
    End Sub

End Class
End Namespace
