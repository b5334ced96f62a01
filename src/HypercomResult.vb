' Carries the outcome of one operation: status flags, parsed response fields, raw hex frames and,
' when recovery was tried, a nested result with its match flags. It only stores data, so whatever
' code fills it decides which properties are set.
Namespace POS
Public Class HypercomResult
    Public Property IsSuccess As Boolean
    Public Property IsTimeout As Boolean
    Public Property IsCancelled As Boolean
    Public Property ErrorMessage As String

    Public Property FinalStatus As HypercomFinalStatus
    Public Property RecoveryStatus As HypercomRecoveryStatus
    Public Property RecoveryAttempted As Boolean
    Public Property RecoveryMessage As String
    Public Property RecoveryReferenceMatched As Boolean
    Public Property RecoveryAmountMatched As Boolean
    Public Property RecoveryIdentityFound As Boolean
    ''' <summary>
    ''' Nested result of the same type; it stays Nothing unless assigned.
    ''' </summary>
    Public Property RecoveryResult As HypercomResult

    Public Property RequestHex As String
    Public Property FirstResponseHex As String
    Public Property ResponseHex As String
    Public Property RawMessage As String
    Public Property ElapsedMs As Integer

    Public Property TransactionCode As String
    Public Property ResponseCode As String
    Public Property ResponseText As String
    Public Property ApprovalCode As String
    Public Property BatchNo As String
    Public Property TraceNo As String
    Public Property InvoiceNo As String
    Public Property RefNo As String
    Public Property ReferenceNo As String
    Public Property AmountText As String
    ''' <summary>
    ''' Amount holds the decimal value and AmountText a text form; nothing here keeps the two in
    ''' step.
    ''' </summary>
    Public Property Amount As Decimal
    Public Property NII As String
    Public Property CardNo As String
    Public Property CardExpiry As String
    Public Property CardType As String
    Public Property CardBrand As String
    Public Property WalletType As String
    Public Property MerchantName As String
    Public Property TID As String
    Public Property MID As String
    Public Property TxnDate As String
    Public Property TxnTime As String
    Public Property Ref1 As String
    Public Property Ref2 As String
    Public Property BankId As String
    ''' <summary>
    ''' Keys compare ignoring case, so "ref1" and "REF1" reach the same entry; each instance gets
    ''' its own empty dictionary.
    ''' </summary>
    Public Property Fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
End Class
End Namespace
