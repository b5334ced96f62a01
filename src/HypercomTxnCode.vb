' Transaction codes as two-character strings; InquiryQR and CancelQR use letters, so codes must be
' handled as text, not parsed as numbers.
Namespace POS
Public Class HypercomTxnCode
    Public Const SaleCard As String = "20"
    Public Const VoidSale As String = "26"
    Public Const Refund As String = "27"
    Public Const Settlement As String = "50"
    Public Const WalletSale As String = "70"
    Public Const InquiryByRef1 As String = "74"
    Public Const InquiryQR As String = "IQ"
    Public Const CancelQR As String = "CQ"
End Class
End Namespace
