' Partial form code that returns the point-of-sale screen to an empty sale, restarts an idle
' countdown, loads a branch's active online rows, looks up a coupon by code and shows a modal lock
' screen. ClearScreen wipes the item table, the sale grid, totals and every shipping and billing
' field.
Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

#Region "Procedure&Function"
    Private Sub ResetTimer()
        ' Copies the configured delay into the countdown, restarting it from full.
        PublicVar.TimerTick = PublicVar.TimerDelay
    End Sub
    Private Sub ClearScreen()
        SO.Clear()
        If dt_goods_items IsNot Nothing Then
            Call dt_goods_items.Rows.Clear()
        End If

        LblNetSale.Text = "0.00"
        ' A count of 1 keeps only the first row and drops every sale line below it.
        fgSaleRow.Rows.Count = 1

        LblBuyer.Text = "เงินสด"
        LblMemberType.Text = ""
        DTSaleDate.Value = Date.Today

        LblBillDiscFormula.Text = ""
        LblBillDiscAmnt.Text = ""

        TxtOnTopCode.Text = ""
        LblOnTopDesc.Text = "[]"

        '---show list method---
        TabGoodsDetail.SelectedIndex = 0

        '---online---
        TxtShipName.Clear()
        TxtShipAddr.Clear()
        TxtShipPostalCode.Clear()
        ' Unbinding province, amphur and district empties all three lists.
        CmbShipProvince.DataSource = Nothing
        CmbShipAmphur.DataSource = Nothing
        CmbShipDistrict.DataSource = Nothing

        ' An index of -1 leaves no channel selected.
        CmbOnlineChannel.SelectedIndex = -1

        TxtShipTel.Clear()
        TxtShipEmail.Clear()
        TxtShipRemark.Clear()

        ChkUseBillContact.Checked = False
        TxtBillRemark.Clear()
        TxtBillTaxID.Clear()
        TxtBillTaxBrch.Clear()
        TxtOrderNoRef.Clear()
        PictureBox1.Image = Nothing

        LblBuyer.Text = "เงินสด"
    End Sub

    Public Function GetBrchOnline(ByVal BrchID As Long) As DataTable
        Dim strSQL As String = "SELECT * FROM EMBrchOnline"
        ' BrchID is a Long, so only a number is joined into the query.
        strSQL = strSQL & " WHERE BrchID=" & BrchID
        strSQL = strSQL & " AND Active=1"

        GetBrchOnline = PublicVar.GetDataTable(strSQL, PublicVar.Conn)
    End Function
#End Region

    Private Sub CouponCode(ByVal coupon As String)

        Dim strSql As String = "SELECT * FROM AMMemberCoupon"
        ' Backslashes and single quotes are doubled so the code stays inside the quoted literal,
        ' e.g. O'K becomes O''K.
        strSql = strSql & " WHERE CouponCode='" & Replace(Replace(coupon, "\", "\\"), "'", "''") & "'"

        Dim DTt As DataTable = PublicVar.GetDataTable(strSql, PublicVar.Conn)

    End Sub

#Region "LockScreen"
    Private Sub Lockscreen()
        ' ShowDialog blocks this form until the lock screen is closed. A lock screen already up
        ' is not shown again.
        If Not FrmScreenSaver.Visible Then FrmScreenSaver.ShowDialog()
    End Sub
#End Region

End Class
End Namespace
