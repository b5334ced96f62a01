' Sale-order helpers for the POS form: resetting the idle countdown, returning the order and
' screen to an empty state, reading branch online-channel and coupon rows through
' PublicVar.GetDataTable on PublicVar.Conn, and showing a modal screen saver.
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

#Region "SaleOrderFunction"
    Private Sub ResetTimer()
        ' Restarts the countdown from the shared delay value.
        PublicVar.TimerTick = PublicVar.TimerDelay
    End Sub

    Private Sub ClearScreen()
        SO.Clear()
        ' Rows are cleared only once the goods table exists.
        If Not (dt_goods_items Is Nothing) Then
            dt_goods_items.Rows.Clear()
        End If
        LblNetSale.Text = "0.00"
        ' Keeps a single grid row, dropping every sale line.
        fgSaleRow.Rows.Count = 1
        LblBuyer.Text = "เงินสด"
        DTSaleDate.Value = Date.Today
        LblBillDiscFormula.Text = ""
        LblBillDiscAmnt.Text = ""
        TxtOnTopCode.Text = ""
        LblOnTopDesc.Text = "[]"
        TabGoodsDetail.SelectedIndex = 0 'reset tab
        TxtShipName.Clear()
        TxtShipAddr.Clear()
        TxtShipPostalCode.Clear()
        CmbShipProvince.DataSource = Nothing
        CmbShipAmphur.DataSource = Nothing
        CmbShipDistrict.DataSource = Nothing
        CmbOnlineChannel.SelectedIndex = -1
        TxtShipTel.Clear()
        TxtShipEmail.Clear()
        TxtShipRemark.Clear()
        ChkUseBillContact.Checked = False
        TxtBillRemark.Clear()
        TxtBillTaxID.Clear()
        TxtBillTaxBrch.Clear()
        LblBuyer.Text = "เงินสด"

    End Sub

    Public Function GetBrchOnline(ByVal BrchID As Long) As DataTable
        Dim dt As DataTable
        Dim cmd As String = "SELECT * FROM EMBrchOnline"
        ' BrchID is numeric, so it is appended unquoted; only Active=1 rows return.
        cmd = cmd & " WHERE BrchID=" & BrchID
        cmd = cmd & " AND Active=1"
        dt = PublicVar.GetDataTable(cmd, PublicVar.Conn)
        Return dt
    End Function

    Private Sub CouponCode(ByVal coupon As String)
        Dim dt As DataTable
        Dim cmd As String = "SELECT * FROM AMMemberCoupon"
        ' Doubling single quotes keeps the code inside the SQL string literal.
        cmd = cmd & " WHERE CouponCode='" & Replace(coupon, "'", "''") & "'"
        dt = PublicVar.GetDataTable(cmd, PublicVar.Conn)

    End Sub

    Private Sub Lockscreen()
        ' ShowDialog blocks this form until the screen saver closes.
        My.Forms.FrmScreenSaver.ShowDialog()
    End Sub
#End Region

End Class
End Namespace
