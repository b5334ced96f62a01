Imports POS

Public Class ValidateTests
    <Fact>
    Public Sub CitizenIdChecksum()
        ' The dashed form is accepted here, so separators are allowed in citizen IDs; the next
        ' case has the same digits without dashes and only the last digit changed, and fails.
        Assert.True(IsValidCitizenIDTH("1-1017-00203-45-0"))
        Assert.False(IsValidCitizenIDTH("1101700203451"))
        ' A 13-digit number starting with 0 is rejected.
        Assert.False(IsValidCitizenIDTH("0101700203450"))
        Assert.False(IsValidCitizenIDTH("110170020345"))
        ' CheckCitizenID is tested only on undashed 13-digit input; it rejects the same wrong last
        ' digit and 12-digit length.
        Assert.True(CheckCitizenID("1101700203450"))
        Assert.False(CheckCitizenID("1101700203451"))
        Assert.False(CheckCitizenID("110170020345"))
    End Sub

    <Fact>
    Public Sub CompanyTaxIdFirstDigitAndChecksum()
        Assert.True(IsValidCompanyTaxIDTH("0105536048651"))
        Assert.False(IsValidCompanyTaxIDTH("0105536048652"))
        ' Changing the leading digit from 0 to 5 makes the company ID fail.
        Assert.False(IsValidCompanyTaxIDTH("5105536048651"))
        Assert.False(IsValidCompanyTaxIDTH("010553604865"))
    End Sub

    <Fact>
    Public Sub MobileNumber()
        Assert.True(IsValidMobileTH("0812345678"))
        ' A +66 prefix is accepted in place of the leading 0.
        Assert.True(IsValidMobileTH("+66912345678"))
        Assert.False(IsValidMobileTH("0212345678"))
        ' Unlike citizen IDs, dashes make a mobile number invalid.
        Assert.False(IsValidMobileTH("081-234-5678"))
        Assert.False(IsValidMobileTH("081234567"))
    End Sub

    <Fact>
    Public Sub EmailAddress()
        Assert.True(IsValidEmail("somchai.j@example.co.th"))
        Assert.False(IsValidEmail("somchai@"))
        Assert.False(IsValidEmail("som chai@example.com"))
        ' A one-letter top-level domain is rejected.
        Assert.False(IsValidEmail("somchai@example.c"))
    End Sub
End Class
