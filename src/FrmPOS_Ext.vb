Namespace POS
''' <summary>
''' Customer-facing display; its large net amount label is laid out in the designer file.
''' </summary>
Public Class FrmPOS_Ext

    ''' <summary>
    ''' Shows the display, maximised on the last screen (the customer's, where there are two), with
    ''' the sale screen's net amount, and keeps showing it until the sale screen closes.
    ''' </summary>
    Public Sub Follow(ByVal NetSale As Label, ByVal SaleScreen As Form)
        LblNetSale.Text = NetSale.Text
        AddHandler NetSale.TextChanged, Sub() LblNetSale.Text = NetSale.Text
        AddHandler SaleScreen.FormClosed, Sub() Close()
        StartPosition = FormStartPosition.Manual
        Location = Screen.AllScreens(Screen.AllScreens.Length - 1).Bounds.Location
        Show()
        ' The sale screen stays in front of the cashier.
        Dim Front As Form = If(SaleScreen.MdiParent, SaleScreen)
        Front.BringToFront()
        Front.Activate()
    End Sub

End Class
End Namespace
