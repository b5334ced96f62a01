Namespace POS
''' <summary>
''' Outcome of one EDC call as HypercomResult.FinalStatus. KbankHypercomClient sets Cancelled for a
''' terminal reply that reads as a cancel; FrmPOSPaidEDC also tests UserCancelled and
''' TransportError, which the client does not set.
''' </summary>
Public Enum HypercomFinalStatus
    Unknown = 0
    Approved
    Declined
    Cancelled
    UserCancelled
    Timeout
    TransportError
    [Error]
End Enum
End Namespace
