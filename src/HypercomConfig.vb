' Holds serial-link, per-operation timeout and recovery-check settings. Every property starts with
' a default and has a public setter, so callers can replace any of them before use.
Namespace POS
Public Class HypercomConfig
    Public Property PortName As String = "COM4"
    Public Property BaudRate As Integer = 9600

    Public Property ReadTimeoutMs As Integer = 180000
    Public Property WriteTimeoutMs As Integer = 10000
    Public Property SaleTimeoutMs As Integer = 180000
    Public Property QRTimeoutMs As Integer = 300000
    Public Property VoidTimeoutMs As Integer = 90000
    Public Property RefundTimeoutMs As Integer = 120000
    Public Property SettlementTimeoutMs As Integer = 120000
    Public Property InquiryTimeoutMs As Integer = 30000

    Public Property AutoInquiryOnTimeout As Boolean = True
    Public Property RequireRecoveryReferenceMatch As Boolean = True
    Public Property RequireRecoveryAmountMatch As Boolean = True
    Public Property RequireRecoveryIdentityField As Boolean = True
    Public Property InquiryBankId As String = "04"
    ''' <summary>
    ''' A relative path like this resolves against the process's current working directory.
    ''' </summary>
    Public Property LogFilePath As String = "KbankHypercom.log"
End Class
End Namespace
