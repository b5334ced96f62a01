' Lets the cashier choose a discount and returns it to the caller as text through DiscStr. Each
' preset button, and the OK button for a custom entry, stores the result in strValue and sets
' DialogResult to OK, which closes a modally shown form. The result is an empty string for no
' discount, a number followed by "%" for a percentage, or a bare number for a fixed amount.
' TotalAmnt should be set before a custom amount is confirmed, because it caps a fixed discount.
Namespace POS
Public Class FrmAddDisc
    ''' <summary>
    ''' Holds the chosen discount text. It stays "" if the form closes without any button being
    ''' pressed, which reads the same as no discount.
    ''' </summary>
    Dim strValue As String = ""
    ''' <summary>
    ''' Upper limit for a fixed-amount discount; the custom entry is compared against it as a
    ''' number.
    ''' </summary>
    Public TotalAmnt As String = 0
    Private Sub CmdNoDisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNoDisc.Click
        strValue = ""
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub CmdFree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFree.Click
        ' A 100% discount makes the sale free.
        strValue = "100%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd50.Click
        strValue = "50%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd40.Click
        strValue = "40%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd30.Click
        strValue = "30%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd25.Click
        strValue = "25%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd20.Click
        strValue = "20%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd15.Click
        strValue = "15%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd10.Click
        strValue = "10%"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cmd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd5.Click
        strValue = "5%"
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Checks the text box that belongs to the checked radio button. On failure it shows a message,
    ''' selects the text so it can be retyped, and returns without closing the form.
    ''' </summary>
    Private Sub CmdOKAmnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOKAmnt.Click
        Dim paraX As Single
        Dim ctrl As New TextBox
        If RadioDiscAmnt.Checked = True Then
            ctrl = TxtDiscAmnt
        Else
            ctrl = TxtDiscPer
        End If
        If Not Single.TryParse(ctrl.Text, paraX) Then
            MsgBox("ค่าที่ใส่ไม่ใช่ตัวเลข", MsgBoxStyle.Critical)
            ctrl.SelectAll()
            ctrl.Focus()
            Exit Sub
        End If
        If RadioDiscAmnt.Checked = True Then
            ' With a total of 250, an entry of 300 is rejected, while 250 passes because only
            ' larger values are refused.
            If paraX > TotalAmnt Then
                MsgBox("ส่วนลดมีค่ามากกว่ามูลค่าสินค้า", MsgBoxStyle.Critical)
                ctrl.SelectAll()
                ctrl.Focus()
                Exit Sub
            End If
        Else
            ' Only values above 100 are refused here; negative values are not checked.
            If paraX > 100 Then
                MsgBox("ค่าเปอร์เซ็นต์ ไม่สามารถเกิน 100", MsgBoxStyle.Critical)
                ctrl.SelectAll()
                ctrl.Focus()
                Exit Sub
            End If
        End If
        ' An entry of 12.5 in percent mode gives "12.5%", while 40 in amount mode gives "40".
        strValue = paraX.ToString & IIf(RadioDiscPer.Checked = True, "%", "")
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscAmnt.KeyPress
    End Sub

    Private Sub RadioDiscAmnt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDiscAmnt.CheckedChanged
        ' Only the box for the chosen mode is enabled, and focus moves to it so typing can start
        ' at once.
        If RadioDiscAmnt.Checked = True Then
            TxtDiscAmnt.Enabled = True
            TxtDiscAmnt.Focus()
        Else
            TxtDiscAmnt.Enabled = False
        End If
    End Sub

    Private Sub RadioDiscPer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDiscPer.CheckedChanged
        If RadioDiscPer.Checked = True Then
            TxtDiscPer.Enabled = True
            TxtDiscPer.Focus()
        Else
            TxtDiscPer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Read by the caller after the dialog returns OK.
    ''' </summary>
    Public ReadOnly Property DiscStr As String
        Get
            Return strValue
        End Get

    End Property
End Class
End Namespace
