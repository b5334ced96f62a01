' A payment screen for a point-of-sale sale, where the caller sets the amount due and the
' rounding, and the screen collects the cash and card amounts and works out the change. Load fills
' the total, rounding and net labels from those fields and resets the input boxes to zero.
' Pressing Enter in the cash or card box, F10, or either finish control first runs PaidInputValid
' and then CalPaid. CalPaid writes the results into the public fields. Finishing sets DialogResult
' to OK, so the caller can read CashRecv, CardRecv and CashChange afterwards.
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Namespace POS
Public Class FrmPOSPaid
    ''' <summary>
    ''' NetAmnt and RoundAmnt must be set before the form loads, because Load and CalPaid both read
    ''' them.
    ''' </summary>
    Public NetAmnt As Single
    Public CashRecv As Single = 0
    Public CardRecv As Single = 0
    Public CouponRecv As Single = 0
    Public CashChange As Single = 0
    Public OnTopRound As Single = 0
    Public RoundAmnt As Single = 0
    Private Sub CalPaid()
        ' CSng throws if a box is empty or not a number, so callers check PaidInputValid first.
        CashRecv = CSng(TxtPayCash.Text)
        CardRecv = CSng(TxtPayCreditCard.Text)
        ' This line finds the cash still owed once rounding and the card payment are taken off,
        ' and the next line subtracts it from the cash given. For example, with NetAmnt 100.30,
        ' RoundAmnt 0.30, card 50 and cash 60, the amount owed is 50 and the change is 10.
        CashChange = NetAmnt - RoundAmnt - CardRecv
        CashChange = CashRecv - CashChange
        LblChangeAmnt.Text = Format(CashChange, "#,##0.00")
    End Sub

    ''' <summary>
    ''' Only the cash and card boxes are parsed here, and the sum is thrown away, since the check
    ''' only needs both conversions to succeed.
    ''' </summary>
    Private Function PaidInputValid() As Boolean
        Try
            Dim Check As Single = CSng(TxtPayCash.Text) + CSng(TxtPayCreditCard.Text)
            Return True
        Catch ex As InvalidCastException
            MsgBox("Please enter a numeric amount.", MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Escape hides the form without setting DialogResult, while F10 finishes the same way as the
    ''' two finish controls.
    ''' </summary>
    Private Sub FrmPOSPaid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Hide()
            Case Keys.F10
                If Not PaidInputValid() Then Return
                Call CalPaid()
                Me.DialogResult = DialogResult.OK
        End Select

    End Sub

    Private Sub FrmPOSPaid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblTotalAmnt.Text = Format(NetAmnt, "#,##0.00")
        ' The rounding is shown negated, and the net is the total minus the rounding, so 100.30
        ' with 0.30 rounding shows -0.30 and 100.00.
        LblRoundingAmnt.Text = Format(RoundAmnt * -1, "#,##0.00")
        LblNetAmnt.Text = Format(NetAmnt - CSng(RoundAmnt), "#,##0.00")
        LblChangeAmnt.Text = "0.00"
        TxtPayCash.Text = "0"
        TxtPayCoupon.Text = "0"
        TxtPayCreditCard.Text = "0"
        TxtPayCash.Focus()
    End Sub

    Private Sub ToolStripFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripFinish.Click
        If Not PaidInputValid() Then Return
        Call CalPaid()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub TxtPayCash_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPayCash.GotFocus
        TxtPayCash.SelectAll()
    End Sub

    Private Sub TxtPayCash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPayCash.KeyPress
        Select Case e.KeyChar
            Case ChrW(13)
                If Not PaidInputValid() Then Return
                Call CalPaid()
                TxtPayCash.Text = Format(CSng(TxtPayCash.Text), "#,##0.00")
                ' Sending Tab moves focus on to the next control in the tab order.
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub TxtPayCreditCard_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPayCreditCard.GotFocus
        TxtPayCreditCard.SelectAll()
    End Sub

    Private Sub TxtPayCreditCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPayCreditCard.KeyPress
        Select Case e.KeyChar
            Case ChrW(13)
                If Not PaidInputValid() Then Return
                Call CalPaid()
                TxtPayCreditCard.Text = Format(CSng(TxtPayCreditCard.Text), "#,##0.00")
                TxtPayCreditCard.SelectAll()
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub TxtPayCoupon_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPayCoupon.KeyPress
        Select Case e.KeyChar
            Case ChrW(13)
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub CmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinish.Click
        If Not PaidInputValid() Then Return
        Call CalPaid()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Focus is set again here because the form is now visible, and SelectAll lets the first
    ''' keystroke replace the "0" placed by Load.
    ''' </summary>
    Private Sub FrmPOSPaid_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        TxtPayCash.Focus()
        TxtPayCash.SelectAll()
    End Sub
End Class
End Namespace
