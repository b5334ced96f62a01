' These types carry data into and out of KbankHypercomClient: request fields as type/value pairs,
' and a result that SendTransaction and ParseResponse fill in.
Namespace POS
''' <summary>
''' Holds one request field. BuildPacket writes the type as ASCII, then adds a BCD length, the ASCII
''' value and an FS.
''' </summary>
Public Class HypercomField
    Public Property FieldType As String
    Public Property Value As String

    Public Sub New(fieldType As String, value As String)
        Me.FieldType = fieldType
        Me.Value = value
    End Sub
End Class

''' <summary>
''' If parsing never runs, the parsed fields stay Nothing and IsSuccess stays False. A field absent
''' from the reply is "".
''' </summary>
Public Class HypercomResult

    Public Property IsSuccess As Boolean
    Public Property ErrorMessage As String
    Public Property RequestHex As String       ' เก็บ Request Packet
    Public Property FirstResponseHex As String ' เก็บ ACK/NAK
    Public Property ResponseHex As String      ' เก็บ Response Packet
    Public Property RawMessage As String
    Public Property TransactionCode As String
    Public Property ResponseCode As String
    Public Property ResponseText As String
    Public Property BatchNo As String
    Public Property InvoiceNo As String
    Public Property ApprovalCode As String
    Public Property RefNo As String
    Public Property AmountText As String

    ' field จาก response
    Public Property NII As String            ' HN
    Public Property CardNo As String         ' 30 Account Number
    Public Property CardType As String       ' D2 Additional Message (Card Type)
    Public Property TID As String
    Public Property MID As String

    Public Property TxnDate As String
    Public Property TxnTime As String

    Public Property MerchantName As String       ' D0
    Public Property CardExpiry As String         ' D4 = Expiry Card
End Class
End Namespace
