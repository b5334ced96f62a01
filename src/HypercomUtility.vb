' Shared helpers convert values to and from the byte and text forms used in terminal messages.
' They cover 12-digit cent amounts, two-byte BCD length fields, an XOR checksum, hex text, and
' card brand names. No state is shared, so the functions can be called in any order.
Imports System.Text

Namespace POS
Public Class HypercomUtility

    Public Shared Function FormatAmount(amount As Decimal) As String
        ' Amount in cents (12 numeric)
        Dim cents As Long = Convert.ToInt64(Math.Round(amount * 100D, 0, MidpointRounding.AwayFromZero))
        Return cents.ToString("000000000000")
    End Function
    Public Shared Function AmountTextToDecimal(amountText As String) As Decimal
    If String.IsNullOrEmpty(amountText) Then Return 0D

    Dim cents As Long = 0
    ' For example, "000000001235" parses to 1235 and returns 12.35. Text that is not numeric
    ' returns 0, so a parse failure looks the same as a zero amount.
    If Long.TryParse(amountText, cents) Then
        Return cents / 100D
    End If

    Return 0D
End Function
    Public Shared Function SafeRef(value As String, Optional maxLen As Integer = 20) As String
        ' A null value becomes empty; trimming happens before truncating to maxLen.
        Dim v As String = If(value, "").Trim()
        If v.Length > maxLen Then v = v.Substring(0, maxLen)
        Return v
    End Function

    Public Shared Function ToBcdLength(value As Integer) As Byte()
        ' The decimal digits are read back as hex, which packs them as BCD: 123 becomes "0123",
        ' giving bytes 0x01 and 0x23.
        Dim s As String = value.ToString("0000")
        Dim b0 As Byte = Convert.ToByte(s.Substring(0, 2), 16)
        Dim b1 As Byte = Convert.ToByte(s.Substring(2, 2), 16)
        Return New Byte() {b0, b1}
    End Function

    Public Shared Function FromBcdLength(b1 As Byte, b2 As Byte) As Integer
        ' This reverses ToBcdLength, so 0x01 and 0x23 become "0123", which is 123.
        Dim s As String = b1.ToString("X2") & b2.ToString("X2")
        Return CInt(s)
    End Function

    ' LRC = XOR of all bytes from after STX through ETX (excluding STX)
    Public Shared Function CalcLrcExcludeStxIncludeEtx(packet As List(Of Byte)) As Byte
        Dim l As Byte = 0
        ' start at 1 to skip STX
        For i As Integer = 1 To packet.Count - 1
            l = l Xor packet(i)
        Next
        Return l
    End Function

    Public Shared Function BytesToHex(data As Byte()) As String
        If data Is Nothing Then Return ""
        Dim sb As New StringBuilder()
        For Each b In data
            sb.Append(b.ToString("X2"))
        Next
        Return sb.ToString()
    End Function

    Public Shared Function HexToBytes(hex As String) As Byte()
        hex = hex.Replace(" ", "").Replace(vbCr, "").Replace(vbLf, "")
        ' Integer division drops an odd trailing hex character.
        Dim bytes(hex.Length \ 2 - 1) As Byte
        For i = 0 To bytes.Length - 1
            bytes(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
        Return bytes
    End Function

    Public Shared Function MapCardBrand(cardType As String) As String
        ' Checks run in order on substrings, so the first match wins. Unmatched input comes back
        ' trimmed, in its original case.
        Dim ct As String = If(cardType, "").Trim().ToUpper()
        If ct.Contains("VISA") Then Return "VISA"
        If ct.Contains("MASTER") OrElse ct.Contains("MC") Then Return "MASTERCARD"
        If ct.Contains("JCB") Then Return "JCB"
        If ct.Contains("UNION") OrElse ct.Contains("CUP") OrElse ct.Contains("UPI") Then Return "UNIONPAY"
        If ct.Contains("AMEX") OrElse ct.Contains("AMERICAN") Then Return "AMEX"
        If ct.Contains("PROMPT") Then Return "PROMPTCARD"
        If ct.Contains("QR") Then Return "QR"
        If ct.Contains("ALIPAY") Then Return "ALIPAY"
        If ct.Contains("WECHAT") Then Return "WECHAT"
        ' fallback
        Return If(cardType, "").Trim()
    End Function

End Class
End Namespace
