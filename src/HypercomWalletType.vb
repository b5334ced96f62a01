' Two-digit wallet type codes, kept as strings so leading zeros survive.
Namespace POS
Public Class HypercomWalletType
    Public Const AliPay As String = "01"
    Public Const WeChatPay As String = "02"
    Public Const QRPaymentProduction As String = "05"
End Class
End Namespace
