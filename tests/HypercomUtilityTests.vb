Imports POS

Public Class HypercomUtilityTests
    <Fact>
    Public Sub AmountTextInCents()
        ' The amount is written in cents and left-padded to 12 digits: 123.5 becomes 12350.
        Assert.Equal("000000012350", HypercomUtility.FormatAmount(123.5D))
        ' Half a cent rounds up to 1, not to the even 0.
        Assert.Equal("000000000001", HypercomUtility.FormatAmount(0.005D))
        Assert.Equal(123.5D, HypercomUtility.AmountTextToDecimal("000000012350"))
        ' Text that is not all digits, or is empty, gives 0 instead of throwing.
        Assert.Equal(0D, HypercomUtility.AmountTextToDecimal("12A"))
        Assert.Equal(0D, HypercomUtility.AmountTextToDecimal(""))
    End Sub

    <Fact>
    Public Sub BcdLengthRoundTrip()
        ' Each byte holds two decimal digits, high byte first: 123 splits into 01 and 23.
        Assert.Equal(New Byte() {&H1, &H23}, HypercomUtility.ToBcdLength(123))
        Assert.Equal(123, HypercomUtility.FromBcdLength(&H1, &H23))
    End Sub

    <Fact>
    Public Sub LrcSkipsStxAndIncludesEtx()
        Dim packet As New List(Of Byte) From {&H2, &H31, &H32, &H3}
        ' The check byte XORs every byte after STX, ETX included: 0x31 Xor 0x32 Xor 0x03.
        Assert.Equal(CByte(&H31 Xor &H32 Xor &H3), HypercomUtility.CalcLrcExcludeStxIncludeEtx(packet))
    End Sub

    <Fact>
    Public Sub CardBrandMapping()
        ' Input is trimmed and matched without regard to case. An unknown brand comes back trimmed
        ' with its case kept, as " Diners " shows.
        Assert.Equal("VISA", HypercomUtility.MapCardBrand(" visa credit "))
        Assert.Equal("MASTERCARD", HypercomUtility.MapCardBrand("MC"))
        Assert.Equal("UNIONPAY", HypercomUtility.MapCardBrand("CUP"))
        Assert.Equal("QR", HypercomUtility.MapCardBrand("THAI QR"))
        Assert.Equal("Diners", HypercomUtility.MapCardBrand(" Diners "))
    End Sub
End Class
