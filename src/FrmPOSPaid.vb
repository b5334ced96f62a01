Namespace POS
''' <summary>
''' Lets the cashier enter cash and card payments against the amount due and shows the change. The
''' caller sets NetAmnt and RoundAmnt before showing the form, and Load writes them into the labels.
''' CalPaid reads both text boxes into the public fields and works out CashChange. Every finishing
''' path runs CalPaid before setting DialogResult to OK, so the caller can read CashRecv, CardRecv
''' and CashChange afterwards.
''' </summary>
Public Class FrmPOSPaid
    Public NetAmnt As Single
    Public CashRecv As Single = 0
    Public CardRecv As Single = 0
    Public CouponRecv As Single = 0
    Public CashChange As Single = 0
    Public OnTopRound As Single = 0
    Public RoundAmnt As Single = 0

    Private Sub CalPaid()

        ' Text that is empty or not a number counts as zero.
        If Not Single.TryParse(TxtPayCash.Text, CashRecv) Then CashRecv = 0
        If Not Single.TryParse(TxtPayCreditCard.Text, CardRecv) Then CardRecv = 0
        ' Cash owed is the net due minus the card part. With NetAmnt 101.25, RoundAmnt 0.25 and
        ' card 50, cash owed is 51, so 100 cash gives 49 change. Short cash gives negative change.
        CashChange = NetAmnt - RoundAmnt - CardRecv
        CashChange = CashRecv - CashChange
        LblChangeAmnt.Text = Format(CashChange, "#,##0.00")

    End Sub
    Private Sub FrmPOSPaid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                ' Esc skips CalPaid, so the public fields keep whatever the last Enter press
                ' computed.
                Me.Hide()
            Case Keys.F10
                CalPaid()
                Me.DialogResult = Windows.Forms.DialogResult.OK
        End Select
    End Sub

    Private Sub FrmPOSPaid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LblTotalAmnt.Text = Format(NetAmnt, "#,##0.00")
        ' The rounding is shown negated, and the amount due is the total minus the rounding.
        LblRoundingAmnt.Text = Format(RoundAmnt * -1, "#,##0.00")
        LblNetAmnt.Text = Format(NetAmnt - RoundAmnt, "#,##0.00")
        LblChangeAmnt.Text = "0.00"
        TxtPayCash.Text = "0"
        TxtPayCoupon.Text = "0"
        TxtPayCreditCard.Text = "0"
        TxtPayCash.Focus()
    End Sub

    Private Sub ToolStripCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ToolStripFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripFinish.Click
        CalPaid()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub TxtPayCash_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPayCash.GotFocus
        TxtPayCash.SelectAll()
    End Sub

    Private Sub TxtPayCash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPayCash.KeyPress
        If e.KeyChar = vbCr Then
            CalPaid()
            ' CalPaid runs before the reformat, so it reads the raw typed text.
            TxtPayCash.Text = Format(CashRecv, "#,##0.00")
            ' Enter acts like Tab and moves focus to the next control in tab order.
            SendKeys.Send("{TAB}")
        Else

        End If
    End Sub

    Private Sub TxtPayCreditCard_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPayCreditCard.GotFocus
        TxtPayCreditCard.SelectAll()
    End Sub

    Private Sub TxtPayCreditCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPayCreditCard.KeyPress
        If e.KeyChar = vbCr Then
            CalPaid()
            TxtPayCreditCard.Text = Format(CardRecv, "#,##0.00")
            TxtPayCreditCard.SelectAll()
            SendKeys.Send("{TAB}")
        Else

        End If
    End Sub

    Private Sub TxtPayCoupon_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPayCoupon.KeyPress
        If e.KeyChar = vbCr Then
            SendKeys.Send("{TAB}")
        Else

        End If
    End Sub

    Private Sub CmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinish.Click
        CalPaid()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub FrmPOSPaid_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' This focuses the box again once the form is visible.
        TxtPayCash.Focus()
        TxtPayCash.SelectAll()
    End Sub
End Class
End Namespace
