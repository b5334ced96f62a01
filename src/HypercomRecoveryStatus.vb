Namespace POS
''' <summary>
''' What the inquiry after an unclear EDC sale found, as HypercomResult.RecoveryStatus.
''' </summary>
Public Enum HypercomRecoveryStatus
    NotAttempted = 0
    NotRequired
    InquiryStarted
    ConfirmedApproved
    ConfirmedDeclined
    Inconclusive
    InquiryError
End Enum
End Namespace
