' Takes payment for a sale through a serial-port card terminal. On load the form lists serial
' ports, offers 9600 baud, shows the total, rounding and net amounts, and builds the reference
' Ref1 that each sale button sends. Each button creates a client, opens the port, requests a sale
' of NetAmnt - RoundAmnt and closes the port. On response code "00" it calls FinishSales, which
' fills the public payment arrays and sets DialogResult so the caller can read them. The private
' helpers above the Load handler show the raw request and response of settlement, void and inquiry
' calls in a message box.
Imports System.Text
Imports System.IO.Ports
Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports C1.Win.C1FlexGrid
Imports System.Threading.Tasks
Namespace POS
Public Class FrmPOSPaidEDC
    ''' <summary>
    ''' NetAmnt and RoundAmnt are read on Load, so the caller sets them first; the amount charged is
    ''' always NetAmnt - RoundAmnt, e.g. 105.25 - 0.25 = 105.00.
    ''' </summary>
    Public NetAmnt As Single, CashRecv As Single = 0, CardRecv As Single = 0, CouponRecv As Single = 0
    Public CashChange As Single = 0, OnTopRound As Single = 0, RoundAmnt As Single = 0
    Public MemID As Long = 0
    Public isCash As Boolean = False
    ''' <summary>
    ''' These arrays run in parallel by index; they stay Nothing until FinishSales sizes each to one
    ''' element at index 0.
    ''' </summary>
    Public PaymentID() As Long = Nothing, PaymentRefNo() As String = Nothing, PaymentAmnt() As Double = Nothing
    Public PaymentText() As String = Nothing, PaymentisPoint() As Boolean = Nothing, PaymentEDCParam() As HypercomResult = Nothing
    Public PointBalance As Double = 0
    Dim dt_payment As DataTable
    Dim ValBeforeEdit As Object
    Private WithEvents edc As KbankHypercomClient
    ''' <summary>
    ''' Built once in Load, so every sale attempt from the same form instance sends the same
    ''' reference, which FinishSales also stores in PaymentRefNo.
    ''' </summary>
    Private Ref1 As String = ""
    Private MinNetSalesRedeem As Single = 1000
    ''' <summary>
    ''' The port list is cleared first, so calling this again does not duplicate entries; an empty
    ''' list makes Load disable the terminal group.
    ''' </summary>
    Private Sub GetPortList(cmb As ComboBox)
        Dim portNames() As String = System.IO.Ports.SerialPort.GetPortNames()
        cmb.Items.Clear()
        For Each port As String In portNames
            cmb.Items.Add(port)
        Next
    End Sub
    ''' <summary>
    ''' Output is twice as long as the input with no separators, and an empty array gives an empty
    ''' string.
    ''' </summary>
    Private Function BytesToHex(data As Byte()) As String
        Dim sb As New Text.StringBuilder()
        For Each b In data
            sb.Append(b.ToString("X2")) ' แสดงตัวอักษรใหญ่ เช่น 0A, FF
        Next
        Return sb.ToString()
    End Function
    '===========================================================
    '=========================== EDC ===========================
    '===========================================================
    Private Sub SETTLEMENTAll(port As String, baudrate As Long)

        Dim edc As New KbankHypercomClient(port, baudrate)
        edc.Open()

        Dim result As HypercomResult = edc.SettlementAllHost()
        MessageBox.Show("REQ: " & result.RequestHex & vbCrLf & "FIRST: " & result.FirstResponseHex & vbCrLf & "RESP: " & result.ResponseHex & vbCrLf & "Code: " & result.ResponseCode & vbCrLf & "Text: " & result.ResponseText & vbCrLf & "NII: " & result.NII & vbCrLf & "Batch: " & result.BatchNo & vbCrLf & "Error: " & result.ErrorMessage)

        edc.Close()
    End Sub
    ''' <summary>
    ''' Unlike the other helpers, this one shows the result only when the code is not "00"; its
    ''' reference is built from Today rather than Ref1.
    ''' </summary>
    Private Sub SalesCr(port As String, baudrate As Long, amount As Decimal)
        Dim edc As New KbankHypercomClient(port, baudrate)
        edc.Open()

        Dim result As HypercomResult = edc.SaleCr(amount, "Bill" & Today.ToString("yMDHMs"), CurBranch.ToString())
        If result.ResponseCode <> "00" Then
            MessageBox.Show("REQ: " & result.RequestHex & vbCrLf & "FIRST: " & result.FirstResponseHex & vbCrLf & "RESP: " & result.ResponseHex & vbCrLf & "Code: " & result.ResponseCode & vbCrLf & "Text: " & result.ResponseText & vbCrLf & "Approval: " & result.ApprovalCode & vbCrLf & "Invoice: " & result.InvoiceNo & vbCrLf & "Ref: " & result.RefNo & vbCrLf & "Error: " & result.ErrorMessage)
        End If
        edc.Close()
    End Sub
    Private Sub SalesWallet(port As String, baudrate As Long, amount As Decimal, wallettype As String) '01=Alipay, 02=Wechat, 05=Thai QR
        Dim edc As New KbankHypercomClient(port, baudrate)
        edc.Open()

        Dim result As HypercomResult = edc.SaleWallet(amount, wallettype, "Bill" & Today.ToString("yMDHMs"), CurBranch.ToString())
        MessageBox.Show("REQ: " & result.RequestHex & vbCrLf & "FIRST: " & result.FirstResponseHex & vbCrLf & "RESP: " & result.ResponseHex & vbCrLf & "Code: " & result.ResponseCode & vbCrLf & "Text: " & result.ResponseText & vbCrLf & "Approval: " & result.ApprovalCode & vbCrLf & "Invoice: " & result.InvoiceNo & vbCrLf & "Ref: " & result.RefNo & vbCrLf & "Error: " & result.ErrorMessage)

        edc.Close()
    End Sub
    ''' <summary>
    ''' The trace value is passed straight to the terminal's void request.
    ''' </summary>
    Private Sub VoidSales(port As String, baudrate As Long, trace As String)
        Dim edc As New KbankHypercomClient(port, baudrate)
        edc.Open()

        Dim result As HypercomResult = edc.VoidSale(trace)
        MessageBox.Show("REQ: " & result.RequestHex & vbCrLf & "FIRST: " & result.FirstResponseHex & vbCrLf & "RESP: " & result.ResponseHex & vbCrLf & "Code: " & result.ResponseCode & vbCrLf & "Text: " & result.ResponseText & vbCrLf & "Approval: " & result.ApprovalCode & vbCrLf & "Invoice: " & result.InvoiceNo & vbCrLf & "Ref: " & result.RefNo & vbCrLf & "Error: " & result.ErrorMessage)

        edc.Close()
    End Sub
    ''' <summary>
    ''' Always queries with type "04" for the given reference.
    ''' </summary>
    Private Sub InquiryByRef(port As String, baudrate As Long, reference1 As String)
        Dim edc As New KbankHypercomClient(port, baudrate)
        edc.Open()

        Dim result As HypercomResult = edc.InquiryByReference1(reference1, "04")
        MessageBox.Show("REQ: " & result.RequestHex & vbCrLf & "FIRST: " & result.FirstResponseHex & vbCrLf & "RESP: " & result.ResponseHex & vbCrLf & "Code: " & result.ResponseCode & vbCrLf & "Text: " & result.ResponseText & vbCrLf & "Approval: " & result.ApprovalCode & vbCrLf & "Invoice: " & result.InvoiceNo & vbCrLf & "Ref: " & result.RefNo & vbCrLf & "Error: " & result.ErrorMessage)
        edc.Close()
    End Sub
    Private Sub InquiryLastQR(port As String, baudrate As Long)
        Dim edc As New KbankHypercomClient(port, baudrate)
        edc.Open()

        Dim result As HypercomResult = edc.InquiryQRPayment()
        MessageBox.Show("REQ: " & result.RequestHex & vbCrLf & "FIRST: " & result.FirstResponseHex & vbCrLf & "RESP: " & result.ResponseHex & vbCrLf & "Code: " & result.ResponseCode & vbCrLf & "Text: " & result.ResponseText & vbCrLf & "Approval: " & result.ApprovalCode & vbCrLf & "Invoice: " & result.InvoiceNo & vbCrLf & "Ref: " & result.RefNo & vbCrLf & "Error: " & result.ErrorMessage)

        edc.Close()
    End Sub
    ''' <summary>
    ''' The group box holding the payment buttons is enabled only when at least one serial port
    ''' exists, so sales cannot start without a terminal port.
    ''' </summary>
    Private Sub FrmPOSPaidEDC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetPortList(CmbPort)
        If CmbPort.Items.Count > 0 Then
            CmbPort.SelectedIndex = 0
            GrpBoxKbank.Enabled = True
        Else
            MsgBox("ไม่พบเครื่องรูดบัตร", MsgBoxStyle.Critical)
            GrpBoxKbank.Enabled = False
        End If

        ' CmbBaudRate.Text is later handed to the client constructor, so only this one rate is
        ' ever used.
        CmbBaudRate.Items.Add("9600")
        CmbBaudRate.SelectedIndex = 0

        LblTotalAmnt.Text = Format(NetAmnt, "#,##0.00")
        LblRoundingAmnt.Text = Format(RoundAmnt * -1, "#,##0.00")
        LblNetAmnt.Text = Format(NetAmnt - RoundAmnt, "#,##0.00")
        ' E.g. branch 3 gives "Bill3" followed by 12 digits of two-digit year, month, day, hour,
        ' minute and second.
        Ref1 = "Bill" & CurBranch.ToString() & Now.ToString("yyMMddHHmmss")
    End Sub
    ''' <summary>
    ''' The card sale runs on the UI thread, so the form does not respond until the terminal
    ''' answers. Channel 2 is recorded on success.
    ''' </summary>
    Private Sub CmdSaleCR_Click(sender As Object, e As EventArgs) Handles CmdSaleCR.Click
        Dim edc As New KbankHypercomClient(CmbPort.Text, CmbBaudRate.Text)
        Dim result As HypercomResult
        Dim timeout_miliseconds As Long = edc.SaleTimeoutMs
        edc.Open()

        result = edc.SaleCr(NetAmnt - RoundAmnt, Ref1, CurBranch.ToString())
        edc.Close()
        If result.ResponseCode <> "00" Then
            MsgBox("Error : " & result.ErrorMessage, MsgBoxStyle.OkOnly)
        Else
            FinishSales(2, NetAmnt - RoundAmnt, 0, 0, result)
        End If
    End Sub
    ''' <summary>
    ''' The wallet call runs on a worker task so the timer can count down while waiting. The group
    ''' is disabled meanwhile so no second request reaches the same port.
    ''' </summary>
    Private Async Sub CmdThaiQR_Click(sender As Object, e As EventArgs) Handles CmdThaiQR.Click
        Dim edc As New KbankHypercomClient(CmbPort.Text, CmbBaudRate.Text)
        Dim result As HypercomResult
        ' E.g. SaleTimeoutMs 60000 gives 60, so the bar starts full and loses one step per Timer1
        ' tick.
        Dim timeout_seconds As Long = (edc.SaleTimeoutMs / 1000)
        ProgressBar1.Maximum = timeout_seconds
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = timeout_seconds
        ProgressBar1.Visible = True
        Timer1.Interval = 1000
        Timer1.Enabled = True
        edc.Open()

        GrpBoxKbank.Enabled = False
        ' Wallet type "05" is sent; the amount and Ref1 are read inside the task.
        result = Await Task.Run(Function() edc.SaleWallet(NetAmnt - RoundAmnt, "05", Ref1, CurBranch.ToString()))
        ' The port is closed, the timer stopped and the bar hidden only after the task returns,
        ' whether or not the sale succeeded.
        GrpBoxKbank.Enabled = True
        edc.Close()
        Timer1.Enabled = False
        ProgressBar1.Visible = False
        ' "ND" reports the terminal not ready, a missing code reports a timeout, and any other
        ' code shows the client's ErrorMessage. Channel 4 is recorded on success.
        If result.ResponseCode <> "00" Then
            If result.ResponseCode = "ND" Then
                MsgBox("Error : เครื่องไม่พร้อม", MsgBoxStyle.Critical)
            ElseIf result.ResponseCode Is Nothing Then
                MsgBox("Error : หมดเวลา ทำรายการใหม่", MsgBoxStyle.Critical)
            Else
                MsgBox("Error : " & result.ErrorMessage, MsgBoxStyle.Critical)
            End If
        Else
            FinishSales(4, NetAmnt - RoundAmnt, 0, 0, result)
        End If
    End Sub
    ''' <summary>
    ''' Same synchronous pattern as the card sale, with wallet type "01" recorded as channel 6.
    ''' </summary>
    Private Sub CmdAliPay_Click(sender As Object, e As EventArgs) Handles CmdAliPay.Click
        Dim edc As New KbankHypercomClient(CmbPort.Text, CmbBaudRate.Text)
        Dim result As HypercomResult
        Dim timeout_miliseconds As Long = edc.SaleTimeoutMs
        edc.Open()

        result = edc.SaleWallet(NetAmnt - RoundAmnt, "01", Ref1, CurBranch.ToString())
        edc.Close()
        If result.ResponseCode <> "00" Then
            MsgBox("Error : " & result.ErrorMessage, MsgBoxStyle.OkOnly)
        Else
            FinishSales(6, NetAmnt - RoundAmnt, 0, 0, result)
        End If
    End Sub
    ''' <summary>
    ''' Same synchronous pattern, with wallet type "02" recorded as channel 7.
    ''' </summary>
    Private Sub CmdWeChatPay_Click(sender As Object, e As EventArgs) Handles CmdWeChatPay.Click
        Dim edc As New KbankHypercomClient(CmbPort.Text, CmbBaudRate.Text)
        Dim result As HypercomResult
        Dim timeout_miliseconds As Long = edc.SaleTimeoutMs
        edc.Open()

        result = edc.SaleWallet(NetAmnt - RoundAmnt, "02", Ref1, CurBranch.ToString())
        edc.Close()
        If result.ResponseCode <> "00" Then
            MsgBox("Error : " & result.ErrorMessage, MsgBoxStyle.OkOnly)
        Else
            FinishSales(7, NetAmnt - RoundAmnt, 0, 0, result)
        End If
    End Sub
    ''' <summary>
    ''' Only ChannelID, FiatAmnt and r reach the arrays; the whole bill becomes one payment line at
    ''' index 0. Setting DialogResult on a modal form closes it, and the caller reads the public
    ''' arrays afterwards.
    ''' </summary>
    Private Sub FinishSales(ByVal ChannelID As Integer, FiatAmnt As Double, PointAmnt As Double, CashRecv As Double, r As HypercomResult)
        Dim TotalPay As Single = 0, EVoucherID As Integer = -1
        ReDim PaymentID(0)
        ReDim PaymentAmnt(0)
        ReDim PaymentRefNo(0)
        ReDim PaymentText(0)
        ReDim PaymentisPoint(0)
        ReDim PaymentEDCParam(0)
        PaymentID(0) = ChannelID
        PaymentAmnt(0) = FiatAmnt
        PaymentRefNo(0) = Ref1
        PaymentText(0) = ""
        PaymentisPoint(0) = False
        PaymentEDCParam(0) = r
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The countdown is only shown on screen; reaching zero shows a message and stops the timer but
    ''' does not cancel the terminal request still running in CmdThaiQR_Click.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ProgressBar1.Value -= 1
        If ProgressBar1.Value = 0 Then
            MsgBox("หมดเวลาทำรายการ", MsgBoxStyle.Critical)
            Timer1.Enabled = False
        End If
    End Sub
End Class
End Namespace
