Namespace POS
''' <summary>
''' Progress of one EDC call, as KbankHypercomClient reports it through TransactionStatusChanged.
''' </summary>
Public Enum HypercomTransactionStatus
    Unknown = 0
    Waiting
    Information
    Approved
    Declined
    Cancelled
    Timeout
    [Error]
End Enum
End Namespace
