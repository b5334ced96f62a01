Imports System.Windows.Forms
Imports POS

<Collection("Database")>
Public Class SaleScreenTests
    Private Shared Function OpenSaleScreen(ByVal main As Main) As FrmPOS
        main.PointOfSaleToolStripMenuItem.PerformClick()
        Return Ui.Child(Of FrmPOS)(main)
    End Function

    <Fact>
    Public Sub ScanAddsTheItemAndUnknownBarcodeSaysSo()
        Using db As New Db, ui As New Ui
            Dim pos As FrmPOS = OpenSaleScreen(Ui.StartMain(db))
            Ui.Enter(pos.TxtBarcodeScan, "8850000000010")
            Ui.Enter(pos.TxtBarcodeScan, "8850000000041")
            Assert.Equal(3, pos.fgSaleRow.Rows.Count)
            Assert.Equal("TS-001-BLK-M", pos.fgSaleRow(1, "Code"))
            Assert.Equal("30%", pos.fgSaleRow(2, "Discount"))
            Assert.Equal("395.00", pos.LblNetSale.Text)

            Ui.Enter(pos.TxtBarcodeScan, "0000")
            Assert.Equal(3, pos.fgSaleRow.Rows.Count)
            Assert.Contains("ไม่พบสินค้า 0000", ui.Messages)
        End Using
    End Sub
End Class
