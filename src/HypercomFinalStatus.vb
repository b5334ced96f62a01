Namespace POS
''' <summary>
''' Outcome of one EDC call as HypercomResult.FinalStatus. KbankHypercomClient sets Cancelled for a
''' terminal reply that reads as a cancel; FrmPOSPaidEDC also tests TransportError, which the client
''' does not set (its transport failures are Error).
''' </summary>
Public Enum HypercomFinalStatus
    Unknown = 0
    Approved
    Declined
    Cancelled
    Timeout
    TransportError
    [Error]
End Enum
End Namespace
