Namespace POS
    Partial Class FrmEdcAdvancedTest_Wallet
        Inherits System.Windows.Forms.Form

        Private txtCom As TextBox
        Private txtBaud As TextBox
        Private txtAmount As TextBox
        Private txtBillNo As TextBox
        Private txtBankId As TextBox
        Private txtReprintTxnCode As TextBox
        Private btnConnect As Button
        Private btnDisconnect As Button
        Private btnQR As Button
        Private btnAliPay As Button
        Private btnWeChatPay As Button
        Private btnCancelQR As Button
        Private btnInquiryQR As Button
        Private btnInquiryRef As Button
        Private btnAutoRecoveryQR As Button
        Private btnAutoRecoverySale As Button
        Private btnReprintTest As Button
        Private btnClear As Button
        Private lblStatus As Label
        Private txtLog As TextBox
    End Class
End Namespace
