' Event data reporting a transaction's status, code, amount and message, plus the full result
' where set.
Namespace POS
Public Class HypercomStatusEventArgs
    Inherits EventArgs

    Public Property Status As HypercomTransactionStatus
    Public Property TransactionCode As String
    Public Property Amount As Decimal
    Public Property Message As String
    Public Property Result As HypercomResult
End Class
End Namespace
