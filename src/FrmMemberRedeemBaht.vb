Namespace POS
''' <summary>
''' Redeems a member's points as baht for a payment line. The member is found through
''' FrmSelectMember; the balance is the signed sum of AMMemberPointTrans, as FrmSelectMember shows
''' it. One point is one baht: the sale writes the redemption with PointRatio 1 and PointNormal
''' equal to the baht amount. The caller has already checked the bill against RedeemMinNetSales.
''' </summary>
Public Class FrmMemberRedeemBaht

    Public RedeemMinNetSales As Single = 0
    Public RedeemBaht As Single = 0
    Public CurPoint As Double = 0
    Public member_id As Long = 0

    Private Sub FrmMemberRedeemBaht_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblRule.Text = "ยอดซื้อขั้นต่ำ " & Format(RedeemMinNetSales, "n0") & " บาท, 1 คะแนน = 1 บาท"
    End Sub

    Private Sub ShowMember()
        Dim dt As DataTable
        Dim strSQL As String

        strSQL = "Select EMMember.FirstName, EMMember.LastName"
        strSQL &= ", (Select ISNULL(SUM(PointNormal * Sign), 0) + ISNULL(SUM(PointExtra * Sign), 0) From AMMemberPointTrans Where MemberID=@MemberID) AS NetPoint"
        strSQL &= " From EMMember Where EMMember.MemberID=@MemberID"
        Using cmd As New SqlClient.SqlCommand(strSQL, Conn)
            cmd.Parameters.AddWithValue("@MemberID", member_id)
            dt = GetDataTable(cmd)
        End Using
        If dt.Rows.Count = 0 Then
            member_id = 0
            CurPoint = 0
            LblMember.Text = ""
            LblPoint.Text = ""
            Exit Sub
        End If
        CurPoint = CDbl(dt.Rows(0)("NetPoint"))
        LblMember.Text = dt.Rows(0)("FirstName") & " " & dt.Rows(0)("LastName")
        LblPoint.Text = Format(CurPoint, "n0")
        TxtRedeem.Focus()
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        Dim frm As New FrmSelectMember
        frm.TxtSearch.Text = TxtSearch.Text.Trim
        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        member_id = frm.MemID
        ShowMember()
    End Sub

    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        If e.KeyChar <> Chr(Keys.Enter) Then Exit Sub
        e.Handled = True
        CmdSearch_Click(sender, e)
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        If member_id = 0 Then
            MsgBox("ยังไม่ได้เลือกสมาชิก", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Not IsNumeric(TxtRedeem.Text) OrElse CDbl(TxtRedeem.Text) <= 0 Then
            MsgBox("ค่าที่ใส่ไม่ใช่ตัวเลข", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If CDbl(TxtRedeem.Text) > CurPoint Then
            MsgBox("คะแนนไม่พอ", MsgBoxStyle.Critical)
            Exit Sub
        End If
        RedeemBaht = CSng(TxtRedeem.Text)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
