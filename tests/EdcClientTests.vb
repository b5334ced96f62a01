Imports POS

''' <summary>
''' The EDC client's rules against the terminal's stand-in: framing, parsing, ACK and NAK, the status a
''' response code gives, the recovery after a timeout, and the calls no screen makes (J39).
''' </summary>
<Collection("Database")>
Public Class EdcClientTests
    ''' <summary>
    ''' Short sale and QR timeouts let the timeout cases below end in seconds.
    ''' </summary>
    Private Shared Function Client(ByVal edc As Edc) As KbankHypercomClient
        Dim c As New KbankHypercomClient(edc.Port)
        c.Config.LogFilePath = ""
        c.Config.SaleTimeoutMs = 1500
        c.Config.QRTimeoutMs = 1500
        Return c
    End Function

    <Fact>
    Public Sub FramesTheRequestAndParsesTheAnswer()
        Using edc As New Edc, c As KbankHypercomClient = Client(edc)
            Dim r As HypercomResult = c.Sale(100D, "B001-250101-12345678", "1")
            ' STX, BCD length 0066, header, fields 40/R1/R2 each ended by FS, ETX, LRC 28.
            Assert.Equal("02006636303030303030303030313032303030301C343000123030303030303031303030301C52310020423030312D3235303130312D31323334353637381C52320001311C0328", r.RequestHex)
            ' The terminal first answers with a single ACK byte before the response itself.
            Assert.Equal("06", r.FirstResponseHex)
            Assert.Equal({"20", "00", "APPROVED", "AP0001", "000001", "000001", "000000010000", "411111XXXXXX1111", "VISA", "B001-250101-12345678", "1"},
                         {r.TransactionCode, r.ResponseCode, r.ResponseText, r.ApprovalCode, r.TraceNo, r.BatchNo, r.AmountText, r.CardNo, r.CardBrand, r.Ref1, r.Ref2})
            Assert.Equal(100D, r.Amount)
            ' RefNo is the transaction date followed by the trace number.
            Assert.Equal(r.TxnDate & r.TraceNo, r.RefNo)
        End Using
    End Sub

    <Theory>
    <InlineData("100.00", HypercomFinalStatus.Approved, "00", "")>
    <InlineData("100.91", HypercomFinalStatus.Declined, "51", "")>
    <InlineData("100.92", HypercomFinalStatus.Cancelled, "UC", "")>
    <InlineData("100.96", HypercomFinalStatus.Error, Nothing, "EDC ตอบ NAK 15")>
    Public Sub StatusFollowsTheAnswer(ByVal amount As String, ByVal status As HypercomFinalStatus, ByVal code As String, ByVal err As String)
        Using edc As New Edc, c As KbankHypercomClient = Client(edc)
            Dim r As HypercomResult = c.SaleWithAutoRecovery(CDec(amount), "BILL-1", "2")
            Assert.Equal(status, r.FinalStatus)
            Assert.Equal(code, r.ResponseCode)
            Assert.Equal(err, If(r.ErrorMessage, ""))
            Assert.Equal(HypercomRecoveryStatus.NotRequired, r.RecoveryStatus)
        End Using
    End Sub

    <Theory>
    <InlineData("100.93", HypercomFinalStatus.Approved, HypercomRecoveryStatus.ConfirmedApproved)>
    <InlineData("100.94", HypercomFinalStatus.Unknown, HypercomRecoveryStatus.Inconclusive)>
    <InlineData("100.95", HypercomFinalStatus.Unknown, HypercomRecoveryStatus.Inconclusive)>
    Public Sub TimeoutIsSettledByTheInquiryByR1(ByVal amount As String, ByVal status As HypercomFinalStatus, ByVal recovery As HypercomRecoveryStatus)
        ' These QR sales get no answer before the timeout, so recovery sends an inquiry by Ref1.
        ' Only a confirmed approval counts as finding the transaction, while the other two stay
        ' Unknown.
        Using edc As New Edc, c As KbankHypercomClient = Client(edc)
            Dim r As HypercomResult = c.QRWithAutoRecovery(CDec(amount), "BILL-2", "2")
            Assert.Equal(status, r.FinalStatus)
            Assert.Equal(recovery, r.RecoveryStatus)
            Assert.True(r.RecoveryAttempted)
            ' The sale is never sent twice: what answered is the inquiry.
            Assert.Equal("74", r.RecoveryResult.TransactionCode)
            Assert.Equal(status = HypercomFinalStatus.Approved, r.RecoveryIdentityFound)
        End Using
    End Sub

    <Fact>
    Public Sub VoidRefundCancelQRAndSettleAnswerFromTheTerminalsTransactions()
        Using edc As New Edc, c As KbankHypercomClient = Client(edc)
            Dim sale As HypercomResult = c.Sale(50D, "V-1")
            Assert.Equal("00", c.VoidSale(sale.TraceNo).ResponseCode)
            ' A second void of the same trace gets 25 instead of 00. The same holds for the second
            ' refund and the second QR cancel.
            Assert.Equal("25", c.VoidSale(sale.TraceNo).ResponseCode)
            c.Sale(80D, "F-1")
            Assert.Equal("00", c.Refund(80D, "F-1").ResponseCode)
            Assert.Equal("25", c.Refund(80D, "F-1").ResponseCode)
            c.SaleQRPayment(20D, "Q-1")
            Assert.Equal("Q-1", c.CancelQRPayment().Ref1)
            Assert.Equal("25", c.CancelQRPayment().ResponseCode)
            c.SaleAliPay(30D, "A-1")
            ' Of the four sales, only the 30 AliPay one was not voided, refunded or cancelled, and
            ' the settled amount expected is 30. The batch number then moves on to 000002 for the
            ' next settlement.
            Dim settled As HypercomResult = c.SettlementAllHost()
            Assert.Equal({"00", "999", "000001"}, {settled.ResponseCode, settled.NII, settled.BatchNo})
            Assert.Equal(30D, settled.Amount)
            Assert.Equal("000002", c.SettlementKbank().BatchNo)
        End Using
    End Sub
End Class
