' Records one finished sale in SQL Server. First it settles the payment: in self-cashier mode
' through the payment dialog, otherwise as a single payment of the full amount. It then writes the
' sale header, the payment lines, any point redemptions, the item lines and the stock movements
' through one reused SqlCommand. The header is inserted first, and its SOInvID ties every later
' row to it. The header is updated afterwards with the payment text, ship status and coupon code
' once those are known. When CurBranchBenefit is set, the stock rows are then given shelves, and
' finally the slip, invoice and shipping reports are produced as POSOpt selects, with SetTextParam
' letting the shared command carry each named text parameter once and overwrite its value on
' reuse.
Imports System.Data.SqlClient
Imports System.IO

Namespace POS
Partial Public Class FrmPOS
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns -1 when the payment dialog is not confirmed, before any row is written, and 0 after
    ''' the whole save. A database error from any statement outside the shelf block leaves the
    ''' method, and the statements already executed stay done. Values from SO fields, grid cells and
    ''' controls are concatenated straight into the SQL text, so numeric fields must format as valid
    ''' SQL literals.
    ''' </summary>
    Private Function SaveSaleEDC() As Integer
        Dim DT_Data As New DataSet
		' This one command object is reused for every statement below, and its Parameters
		' collection keeps growing across them, so SetTextParam updates a name that already exists
		' instead of adding it again.
		Dim Cmd As New SqlCommand
		Dim SORunningNo As String
		Dim CheckBenefit As Boolean = False
		Dim IVDocNo As String
		Dim SOInvID As Integer
        Dim i, Loop1, Loop2 As Integer
		Dim SQL As String
		Dim InvDate As DateTime
        Dim PointBalance As Long
        Dim frm As FrmShowReport, F2 As FrmShowReport

        ' In self-cashier mode the payment dialog collects the split tender. Its parallel arrays
        ' (PaymentID, PaymentAmnt, PaymentRefNo, PaymentText, PaymentEDCParam, PaymentisPoint) are
        ' read at the same index by the payment and point loops below.
        If POSOpt.SelfCashier Then  'ทำขายหน้าร้าน
            Dim frmPaidEDC As New FrmPOSPaidEDC
            frmPaidEDC.NetAmnt = SO.NetBill
            frmPaidEDC.OnTopRound = POSOpt.OnTopRound
            frmPaidEDC.RoundAmnt = SO.RoundingAmnt
            frmPaidEDC.ShowDialog()
            ' Only an OK result copies the tender into SO; any other result ends the save with -1,
            ' and nothing is written to the database.
            If frmPaidEDC.DialogResult = DialogResult.OK Then
                SO.CashAmnt = frmPaidEDC.CashRecv        'เงินสด
                SO.ChangeAmnt = frmPaidEDC.CashChange    'เงินทอน
                SO.CreditCardAmnt = frmPaidEDC.CardRecv  'บัตรเครติด
                SO.CouponAmnt = frmPaidEDC.CouponRecv    'คูปองลด จำนวนเงิน
                SO.PaymentID = frmPaidEDC.PaymentID
                SO.PaymentRefNo = frmPaidEDC.PaymentRefNo
                SO.PaymentAmnt = frmPaidEDC.PaymentAmnt
                SO.PaymentText = frmPaidEDC.PaymentText         'หมายเหตของรายการชำระเงิน
                SO.PaymentEDCParam = frmPaidEDC.PaymentEDCParam 'Array ของ Class ที่ใช้เก็บค่าผลลัพท์ที่ได้จากการชำระผ่าน EDC
                SO.PaymentisPoint = frmPaidEDC.PaymentisPoint
                SO.PointBalanceYesterday = frmPaidEDC.PointBalance 'คะแนนคงเหลือ      'ส่วนนี้มาจาก SP แล้ว
                SO.MemberID = frmPaidEDC.MemID
            Else
                Return -1
            End If
        Else
            ' Outside self-cashier mode, the whole net bill is booked as one payment in slot 0
            ' with payment ID 1 and an empty reference; the other payment arrays in SO are used as
            ' they already are.
            SO.PaymentID(0) = 1
            SO.PaymentAmnt(0) = SO.NetBill
            SO.PaymentRefNo(0) = ""
        End If

        ' The new SOInvID is taken before any insert because the header, payment, point, detail
        ' and stock rows all reference it.
        SOInvID = GetNewSOInvID() 'InvID
        ' One running number feeds both document numbers built below.
        SORunningNo = GetNewDocNo("BL", DTSaleDate.Value)

        ' Example: running number "0001" with CurBranchShort "BK-01" gives IVDocNo "INV0001/BK01",
        ' and the next line makes DocuNo "BL0001".
        IVDocNo = "INV" & SORunningNo & "/" & CurBranchShort.Replace("-", "")

        SORunningNo = "BL" & SORunningNo

        InvDate = DTSaleDate.Value

        ' The label text is converted implicitly into SO's discount field, so a non-numeric label
        ' throws here, before the header is built.
        SO.BillDiscAmnt = LblBillDiscAmnt.Text

        ' The VALUES list must follow the column list position by position. Each appended value
        ' names its target column in the trailing comment, so a new column needs a value inserted
        ' at the matching place.
        With SO
            '------------Insert Header HD----------'---------------
            SQL = "INSERT INTO SOInvHD (SOInvID,CustID,MemberID,ARID,BrchID,EmpID,VATGroupID,ExchRate,PostID" & _
                ",DocuDate,DocuNo,VATType,VATRate,GoodType,CreditDays,PrintTime,CreditEndDate,SumIncludeAmnt,SumExcludeAmnt" & _
                ",SumGoodAmnt,BaseDiscAmnt,BillDiscFormula,BillDiscAmnt,BillAftrDiscAmnt,AdvnAmnt,AftrAdvnAmnt,TotaExcludeAmnt,TotaBaseAmnt" & _
                ",VATAmnt,NetAmnt,NetAmntTxt,RoundingAmnt,CashAmnt,ChangeAmnt,CreditCardAmnt,CouponAmnt,CommisAmnt,DocuStatus,PostGL,DueDate,DocuType,InvNo,InvDate,DocuFlag,MultiCurrency" & _
                ",RemaAmnt,BillAmnt,InvoiceType,StockEffc,LastInvAmnt,CurrentInvAmnt,Sign,ResvAmnt1,ResvAmnt2,ResvAmnt3,ResvAmnt4" & _
                ",CutAdvnFlag,CreditStartDate,TempRecpAmnt,ReplaceFlag,LastRevExchRate,CustName,SaleType,RefeFlag,AdvnGainLost" & _
                ",SumBaseAdvance,CKCreditTerm,RefeAdvnFlag,ClearAdvnFlag,RevFlag,ComName,OnTopID,OnTopCode,Savetime,POSVersion" & _
                ",BillTAXID,BillBrchTxt,ContactName,BillAddr1,BillAddr2,District,Amphur,Province,PostCode,Tel,Fax,Email,BillRemark" & _
                ",ShipName,ShipAddr,ShipDistrict,ShipAmphur,ShipProvince,ShipPostalCode,ShipTel,ShipEmail,ShipRemark,ShipStatusID" & _
                ",BrchOnlineID,PaymentSlip,OrderNoRef"
            ' CalPoint comes after OrderNoRef, so its value is the last one appended before the
            ' closing bracket.
            SQL += ",CalPoint"
            SQL += ") VALUES(" 'Begin Insert
            'SOInvID
            SQL = SQL & SOInvID
            'CustID
            SQL = SQL & "," & .CustID
            'MemberID
            SQL = SQL & "," & .MemberID
            'ARID
            SQL = SQL & "," & .CustID 'ArID Set Equal CustID
            'BrchID
            SQL = SQL & "," & .BrchID
            SQL = SQL & ",NULL"						                        ',EmpID,
            SQL = SQL & "," & .VatGroupID			                        ',VATGroupID
            SQL = SQL & ",1"					                            ',ExchRate
            SQL = SQL & ",NULL"                                             ',PostID,
            ' Dates are written as month/day/year without zero padding, so the 5th of March
            ' appears as "3/5/" followed by the year. CreditEndDate, DueDate, InvDate and
            ' CreditStartDate use the same format.
            SQL = SQL & ",'" & Month(DTSaleDate.Value) & "/" & Day(DTSaleDate.Value) & "/" & Year(DTSaleDate.Value) & "'"    ',DocuDate
            SQL = SQL & ",'" & SORunningNo & "'"	                        ',DocuNo
            SQL = SQL & "," & .VATType						                ',VATType
            SQL = SQL & "," & .VatRate	                                    ',VATRate
            SQL = SQL & ",1"					                            ',GoodType,
            SQL = SQL & ",0"				                                ',CreditDays,
            SQL = SQL & ",0"                                                ',PrintTime
            SQL = SQL & ",'" & Month(DTSaleDate.Value) & "/" & Day(DTSaleDate.Value) & "/" & Year(DTSaleDate.Value) & "'"    ',CreditEndDate
            SQL = SQL & "," & .Netsale	                                    ',SumIncludeAmnt
            SQL = SQL & ",0"		                                        ',SumExcludeAmnt
            SQL = SQL & "," & (.Netsale + 0)                                ',SumGoodAmnt,
            ' Takes VAT out of the VAT-inclusive bill discount: with BillDiscAmnt 107 and VatRate
            ' 7 this is 107*100/107 = 100.
            SQL = SQL & "," & (.BillDiscAmnt * 100 / (100 + .VatRate))      ',BaseDiscAmnt,
            ' Text values go through parameters, so the placeholder written into the SQL must
            ' match the name given to SetTextParam.
            SetTextParam(Cmd, "@BillDiscFormula", .BillDiscFormula)
            SQL = SQL & ",@BillDiscFormula"                                 ',BillDiscFormula
            SQL = SQL & "," & .BillDiscAmnt                                 ',BillDiscAmnt,
            ' Net bill less rounding, taken out of VAT and rounded to 2 places: NetBill 214.25
            ' with RoundingAmnt 0.25 and VatRate 7 gives 214*100/107 = 200.00. AftrAdvnAmnt
            ' repeats the same figure because the advance subtracted there is 0.
            SQL = SQL & "," & Math.Round(((.NetBill - .RoundingAmnt) * 100) / (100 + .VatRate), 2)   ',BillAftrDiscAmnt,

            SQL = SQL & ",0"								                ',AdvnAmnt

            SQL = SQL & "," & Math.Round(CDbl(((.NetBill - .RoundingAmnt) * 100) / (100 + .VatRate)) - CDbl(0), 2)   ',AftrAdvnAmnt,

            SQL = SQL & ",0"                                                ',TotaExcludeAmnt
            SQL = SQL & "," & .AmntExVat()                                  ',TotaBaseAmnt,
            SQL = SQL & "," & Math.Round(.VatAmount, 2)                     ',VATAmnt,
            ' NetAmnt and RemaAmnt both store the bill with rounding removed, e.g. 214.25 - 0.25 =
            ' 214.
            SQL = SQL & "," & (.NetBill - .RoundingAmnt)                    ',NetAmnt,
            SQL = SQL & ",''"                                               ',NetAmntTxt,
            SQL = SQL & "," & .RoundingAmnt                                 ',RoundingAmnt
            SQL = SQL & "," & .CashAmnt						                ',CashAmnt,
            SQL = SQL & "," & .ChangeAmnt                                   ',ChangeAmnt,"
            SQL = SQL & "," & .CreditCardAmnt                               ',CreditCardAmnt,"
            SQL = SQL & "," & .CouponAmnt                                   ',CouponAmnt,
            SQL = SQL & ",0"                                                    ',CommisAmnt,
            SQL = SQL & ",'N'"				                                    ',DocuStatus,
            SQL = SQL & ",'N'"					                                ',PostGL,
            SQL = SQL & ",'" & Month(DTSaleDate.Value) & "/" & Day(DTSaleDate.Value) & "/" & Year(DTSaleDate.Value) & "'"              ',DueDate,
            SQL = SQL & ",107"                                                      ',DocuType
            SQL = SQL & ",'" & IVDocNo & "'"                                            ',InvNo
            SQL = SQL & ",'" & Month(DTSaleDate.Value) & "/" & Day(DTSaleDate.Value) & "/" & Year(DTSaleDate.Value) & "'"              ',InvDate,
            SQL = SQL & ",'N'"                                                       ',DocuFlag,"
            SQL = SQL & ",'N'"				                                          ',MultiCurrency,
            SQL = SQL & "," & (.NetBill - .RoundingAmnt)	                            ',RemaAmnt,
            SQL = SQL & ",0"					                                        ',BillAmnt,"
            SQL = SQL & ",'I'"		                                                    ',InvoiceType,"  'Receipt of Service
            SQL = SQL & ",'Y'"			                                                ',StockEffc,
            SQL = SQL & ",0"			                                                ',LastInvAmnt,
            SQL = SQL & ",0"						                                        ',CurrentInvAmnt,
            SQL = SQL & ",1"						                                        ',Sign,
            SQL = SQL & "," & .AmntExVat            										              ',ResvAmnt1,
            SQL = SQL & ",0"				                                   				  ',ResvAmnt2
            SQL = SQL & ",0"                                                    				  ',ResvAmnt3
            SQL = SQL & ",0"                                                              ',ResvAmnt4
            SQL = SQL & ",'N'"                                                            ',CutAdvnFlag
            SQL = SQL & ",'" & Month(DTSaleDate.Value) & "/" & Day(DTSaleDate.Value) & "/" & Year(DTSaleDate.Value) & "'"               ',CreditStartDate,
            SQL = SQL & ",0"								                                        ',TempRecpAmnt,
            SQL = SQL & ",'N'"			                            									      ',ReplaceFlag,
            SQL = SQL & ",1"							                                            ',LastRevExchRate,
            SetTextParam(Cmd, "@CustName", .CustName)
            SQL = SQL & ",@CustName"												                    ',CustName,
            SQL = SQL & ",1"						                                        ',SaleType,
            SQL = SQL & ",'N'"						                                      ',RefeFlag
            SQL = SQL & ",0"									                                    ',AdvnGainLost
            SQL = SQL & ",0"								                                      ',SumBaseAdvance
            SQL = SQL & ",'Y'"							                                        ',CKCreditTerm
            SQL = SQL & ",'N'"                                                            ',RefeAdvnFlag
            SQL = SQL & ",'N'"                                                            ',ClearAdvnFlag
            SQL = SQL & ",'N'"                                                            ',RevFlag
            ' The GetComputerName result stored here as ComName is also written as UpdatedBy on
            ' each payment row.
            SQL = SQL & ",'" & GetComputerName() & "'"							            ',ComName
            SQL = SQL & "," & .OnTopID    		                                            ',OnTopID
            SetTextParam(Cmd, "@OnTopCode", .OnTopCode)
            SQL = SQL & ",@OnTopCode"                                           ',OnTopCode
            ' GETDATE() takes the save time from the database server's clock, not from the till.
            SQL = SQL & ",GETDATE()"                                                      ',Savetime
            SQL = SQL & ",'" & POS_Version & "'"                                                      ',POSVersion
            ' With the bill-contact box ticked, the tax ID, branch text and remark come from their
            ' text boxes. ContactName, BillAddr1, District, Amphur, Province, PostCode and Tel
            ' then take the on-screen shipping fields. Otherwise they come from SO's customer
            ' fields, and ContactName is the fixed text 'Cash'.
            If ChkUseBillContact.Checked = True Then
                ' @BillTaxID, @BillBrchTxt and @BillRemark are added with AddWithValue and
                ' trimmed. Only one branch runs per call, so each of these names is added once.
                Cmd.Parameters.AddWithValue("@BillTaxID", TxtBillTaxID.Text.Trim())
                SQL = SQL & ",@BillTaxID" 'BillTAXID,
                Cmd.Parameters.AddWithValue("@BillBrchTxt", TxtBillTaxBrch.Text.Trim())
                SQL = SQL & ",@BillBrchTxt" 'BillBrchTxt
                ' @ShipName and the other shipping names set in this branch are set again for the
                ' Ship columns below. SetTextParam then only overwrites the value, so both
                ' placeholders read the same text.
                SetTextParam(Cmd, "@ShipName", TxtShipName.Text.ToString())
                SQL = SQL & ",@ShipName" 'ContactName
                SetTextParam(Cmd, "@ShipAddr", TxtShipAddr.Text.ToString())
                SQL = SQL & ",@ShipAddr" 'BillAddr1
                SetTextParam(Cmd, "@BillAddr2", .BillAddr2)
                SQL = SQL & ",@BillAddr2" 'BillAddr2
                SetTextParam(Cmd, "@ShipDistrict", CmbShipDistrict.Text.ToString())
                SQL = SQL & ",@ShipDistrict" 'District
                SetTextParam(Cmd, "@ShipAmphur", CmbShipAmphur.Text.ToString())
                SQL = SQL & ",@ShipAmphur" 'Amphur
                SetTextParam(Cmd, "@ShipProvince", CmbShipProvince.Text.ToString())
                SQL = SQL & ",@ShipProvince" 'Province
                SetTextParam(Cmd, "@ShipPostalCode", TxtShipPostalCode.Text.ToString())
                SQL = SQL & ",@ShipPostalCode" 'PostCode
                SetTextParam(Cmd, "@ShipTel", TxtShipTel.Text.ToString())
                SQL = SQL & ",@ShipTel" 'Tel
                SetTextParam(Cmd, "@ContFax", .ContFax)
                SQL = SQL & ",@ContFax" 'Fax
                SetTextParam(Cmd, "@ContEmail", .ContEmail)
                SQL = SQL & ",@ContEmail" 'Email
                Cmd.Parameters.AddWithValue("@BillRemark", TxtBillRemark.Text.Trim())
                SQL = SQL & ",@BillRemark" 'BillRemark

            Else
                SetTextParam(Cmd, "@BillTaxID", .BillTaxID)
                SQL = SQL & ",@BillTaxID"						            ',BillTaxID
                SetTextParam(Cmd, "@BillBrchTxt", .BillBrchTxt)
                SQL = SQL & ",@BillBrchTxt"									          ',BillBrchTxt
                SQL = SQL & ",'Cash'"                                               ',ContactName
                SetTextParam(Cmd, "@BillAddr1", .BillAddr1)
                SQL = SQL & ",@BillAddr1"                                             ',BillAddr1
                SetTextParam(Cmd, "@BillAddr2", .BillAddr2)
                SQL = SQL & ",@BillAddr2"                                             ',BillAddr2
                SetTextParam(Cmd, "@District", .District)
                SQL = SQL & ",@District"                                              ',District
                SetTextParam(Cmd, "@Amphur", .Amphur)
                SQL = SQL & ",@Amphur"                                                ',Amphur
                SetTextParam(Cmd, "@Province", .Province)
                SQL = SQL & ",@Province"                                              ',Province
                SetTextParam(Cmd, "@PostCode", .PostCode)
                SQL = SQL & ",@PostCode"                                              ',PostCode
                SetTextParam(Cmd, "@ContTel", .ContTel)
                SQL = SQL & ",@ContTel"                                               ',Tel
                SetTextParam(Cmd, "@ContFax", .ContFax)
                SQL = SQL & ",@ContFax"                                               ',Fax
                SetTextParam(Cmd, "@ContEmail", .ContEmail)
                SQL = SQL & ",@ContEmail"                                           ',EMail
                Cmd.Parameters.AddWithValue("@BillRemark", TxtBillRemark.Text.Trim())
                SQL = SQL & ",@BillRemark"              ',BillRemark
            End If

            ' The Ship columns always come from the on-screen shipping fields, whichever branch
            ' ran above.
            SetTextParam(Cmd, "@ShipName", TxtShipName.Text.ToString())
            SQL = SQL & ",@ShipName"                      ',ShipName
            SetTextParam(Cmd, "@ShipAddr", TxtShipAddr.Text.ToString())
            SQL = SQL & ",@ShipAddr"                      ',ShipAddr
            SetTextParam(Cmd, "@ShipDistrict", CmbShipDistrict.Text.ToString())
            SQL = SQL & ",@ShipDistrict"                ',ShipDistrict
            SetTextParam(Cmd, "@ShipAmphur", CmbShipAmphur.Text.ToString())
            SQL = SQL & ",@ShipAmphur"                  ',ShipAmphur
            SetTextParam(Cmd, "@ShipProvince", CmbShipProvince.Text.ToString())
            SQL = SQL & ",@ShipProvince"                  ',ShipProvince
            SetTextParam(Cmd, "@ShipPostalCode", TxtShipPostalCode.Text.ToString())
            SQL = SQL & ",@ShipPostalCode"                ',ShipPostalCode
            SetTextParam(Cmd, "@ShipTel", TxtShipTel.Text.ToString())
            SQL = SQL & ",@ShipTel"                   ',ShipTel
            SetTextParam(Cmd, "@ShipEmail", TxtShipEmail.Text.ToString())
            SQL = SQL & ",@ShipEmail"                  ',ShipEmail
            SetTextParam(Cmd, "@ShipRemark", TxtShipRemark.Text.ToString())
            SQL = SQL & ",@ShipRemark"                  ',ShipRemark
            'ShipStatusID
            SQL = SQL & "," & IIf(CurBranchBenefit, 2, 0) 'Branch

            ' BrchOnlineID is the selected channel's value, or 1000 when no channel is selected
            ' (SelectedIndex -1).
            If CmbOnlineChannel.SelectedIndex <> -1 Then 'POS
                SQL = SQL & "," & CmbOnlineChannel.SelectedValue
            Else
                SQL = SQL & ",1000"
            End If

            ' The picture box image is stored as bytes in its own raw format in PaymentSlip; with
            ' no image the column is NULL.
            If PictureBox1.Image IsNot Nothing Then
                Dim stream As New MemoryStream
                PictureBox1.Image.Save(stream, PictureBox1.Image.RawFormat)
                Dim arrImage() As Byte = stream.ToArray()
                Cmd.Parameters.AddWithValue("@Picture", arrImage)
                SQL = SQL & ",@Picture"
            Else
                SQL = SQL & ",NULL"
            End If
            Cmd.Parameters.AddWithValue("@OrderNoRef", TxtOrderNoRef.Text.Trim())
            SQL = SQL & ",@OrderNoRef"                                     ',OrderNoRef
            ' CalPoint is always written as 0 by this method.
            SQL = SQL & ",0"                                    'CalPoint
            SQL = SQL & ")" 'End Insert

        End With

        'Execute To DataBase 'InsertHD
        Cmd.Connection = Conn
        Cmd.CommandText = SQL
        ' The header runs before the payment, point and detail rows, which all carry its SOInvID.
        Cmd.ExecuteNonQuery()

        'Insert SOInvPaymentChannel
        Dim strPaymentText As String = ""
        ' strSqlValue collects one VALUES tuple per payment slot, so all payment rows go in with a
        ' single INSERT.
        Dim strSqlValue As String = ""
        SQL = ""
        ' The loop covers slots 0 to UBound(SO.PaymentID). PaymentAmnt, PaymentRefNo,
        ' PaymentEDCParam and PaymentText are read at the same index, so those arrays must be at
        ' least as long as PaymentID.
        For Loop1 = 0 To UBound(SO.PaymentID)
            strSqlValue += "("
            strSqlValue &= SOInvID
            strSqlValue += "," & SO.PaymentID(Loop1)
            strSqlValue += "," & SO.PaymentAmnt(Loop1)
            ' Each slot gets its own parameter names by suffixing the index, e.g. @CardNo0 and
            ' @CardNo1, because all tuples share one command.
            SetTextParam(Cmd, "@PaymentRefNo" & Loop1, SO.PaymentRefNo(Loop1))
            strSqlValue += ",@PaymentRefNo" & Loop1
            SetTextParam(Cmd, "@ApprovalCode" & Loop1, SO.PaymentEDCParam(Loop1).ApprovalCode)
            strSqlValue += ",@ApprovalCode" & Loop1
            SetTextParam(Cmd, "@InvoiceNo" & Loop1, SO.PaymentEDCParam(Loop1).InvoiceNo)
            strSqlValue += ",@InvoiceNo" & Loop1
            SetTextParam(Cmd, "@BatchNo" & Loop1, SO.PaymentEDCParam(Loop1).BatchNo)
            strSqlValue += ",@BatchNo" & Loop1
            SetTextParam(Cmd, "@RefNo" & Loop1, SO.PaymentEDCParam(Loop1).RefNo)
            strSqlValue += ",@RefNo" & Loop1
            SetTextParam(Cmd, "@CardNo" & Loop1, SO.PaymentEDCParam(Loop1).CardNo)
            strSqlValue += ",@CardNo" & Loop1
            SetTextParam(Cmd, "@CardType" & Loop1, SO.PaymentEDCParam(Loop1).CardType)
            strSqlValue += ",@CardType" & Loop1
            SetTextParam(Cmd, "@AmountText" & Loop1, SO.PaymentEDCParam(Loop1).AmountText)
            strSqlValue += ",@AmountText" & Loop1
            SetTextParam(Cmd, "@TxnDate" & Loop1, SO.PaymentEDCParam(Loop1).TxnDate)
            strSqlValue += ",@TxnDate" & Loop1
            SetTextParam(Cmd, "@TxnTime" & Loop1, SO.PaymentEDCParam(Loop1).TxnTime)
            strSqlValue += ",@TxnTime" & Loop1
            SetTextParam(Cmd, "@ResponseCode" & Loop1, SO.PaymentEDCParam(Loop1).ResponseCode)
            strSqlValue += ",@ResponseCode" & Loop1
            SetTextParam(Cmd, "@ResponseText" & Loop1, SO.PaymentEDCParam(Loop1).ResponseText)
            strSqlValue += ",@ResponseText" & Loop1
            ' LastUpdated, UpdatedBy and Status are the same for every payment row: server time,
            ' this computer's name and 'Success'.
            strSqlValue += ",GETDATE()"
            strSqlValue += ",'" & GetComputerName() & "'"
            strSqlValue += ",'Success'"
            strSqlValue += ")"

            ' A comma separates tuples, and none follows the last one, so two slots give
            ' "(...),(...)".
            If Loop1 < UBound(SO.PaymentID) Then
                strSqlValue += ","
            End If

            ' Builds the receipt text with one line per payment: the payment text, three tabs and
            ' the amount with two decimals. Lines are joined by a newline, so payments of 100 and
            ' 50 give two lines ending "100.00" and "50.00".
            strPaymentText &= IIf(strPaymentText <> "", "" & ControlChars.NewLine & "", "") & SO.PaymentText(Loop1) & StrDup(3, vbTab) & Format(SO.PaymentAmnt(Loop1), "n2")
        Next
        ' Runs once after the loop; every parameter added during the loop is still on Cmd when it
        ' executes.
        SQL = "INSERT INTO SOInvPaymentChannel (SOInvID,PaymentID,PaidAmnt,PaymentRefNo,ApprovalCode,InvoiceNo"
        SQL += ",BatchNo,RefNo,CardNo,CardType,Amount,TxnDate,TxnTime,ResponseCode,ResponseText"
        SQL += ",LastUpdated,UpdatedBy,Status"
        SQL += ") VALUES "
        SQL += strSqlValue

        Cmd.CommandText = SQL
        Cmd.ExecuteNonQuery()

        'Insert AMMemberPointTrans
        PointBalance = 0

        ' Each payment flagged as points writes one AMMemberPointTrans row, and its amount is
        ' added to PointBalance. Here PointBalance therefore totals the points used by this sale,
        ' not a balance.
        For Loop2 = 0 To UBound(SO.PaymentID)
            If SO.PaymentisPoint(Loop2) = True Then
                SQL = "INSERT INTO AMMemberPointTrans (MemberID,RefDocuID,RefDocuDate,RefDocuType,RefDocuNo,BrchID,Sign,NetSales,PointRatio,PointNormal,PointExtra,Remark,LastUpdated"
                SQL += ") VALUES("
                SQL &= SO.MemberID
                SQL += "," & SOInvID
                ' This date is written year-month-day, unlike the month/day/year text used in the
                ' header.
                SQL += ",'" & Year(DTSaleDate.Value) & "-" & Month(DTSaleDate.Value) & "-" & Day(DTSaleDate.Value) & "'" 'RefDocuDate
                SQL += ",107" 'RefDocuType
                SQL += ",'" & SORunningNo & "'" 'RefDocuNo  'ขาย=SoInvNo
                SQL += "," & SO.BrchID 'BrchID  'สาขาที่ยิงขาย
                ' Sign is -1 and PointNormal equals the payment amount with PointRatio 1, so each
                ' redeemed payment is recorded as points taken off.
                SQL += ",-1" 'Sign  '+=ได้คืน -=ใช้แล้ว
                SQL += ",0" 'NetSales
                SQL += ",1" 'PointRatio
                SQL += "," & SO.PaymentAmnt(Loop2)
                SQL += ",0" 'PointExtra
                SQL += ",''" 'Remark
                SQL += ",GETDATE()"
                SQL += ")"
                Cmd.CommandText = SQL
                Cmd.ExecuteNonQuery()

                PointBalance += SO.PaymentAmnt(Loop2)
            End If
        Next

        ' Adds a final line with the points left: PointBalanceYesterday minus the points used,
        ' with no decimals. For example, 500 before and 120 redeemed prints 380. The line is added
        ' even when no payment used points.
        strPaymentText &= IIf(strPaymentText <> "", "" & ControlChars.NewLine & "", "") & "คะแนนคงเหลือ   " & Format((SO.PointBalanceYesterday - PointBalance), "n0") & "   คะแนน"
        'UPDATE

        Cmd.Parameters.AddWithValue("@PaymentText", strPaymentText)
        ' PaymentText is written by a separate UPDATE because the text is only complete after both
        ' the payment and point loops.
        SQL = "UPDATE SOInvHD SET PaymentText=@PaymentText WHERE SOInvID=" & SOInvID
        Cmd.CommandText = SQL
        Cmd.ExecuteNonQuery()

        'Insert SOInvDT
        For i = 1 To fgSaleRow.Rows.Count - 1
            ' Grid rows are read from index 1 upward, and row 0 is never read. Each row yields one
            ' SOInvDT row, plus one ICStockDetail row when its StockFlag is -1.
            SQL = "INSERT INTO SOInvDT (SOInvID,ListNo,LocaID,GoodName,InveID,GoodID,GoodGradeID,GoodQty1,GoodUnitID2,GoodStockRate1" & _
                ",GoodQty2,GoodCompareQty,GoodStockRate2,GoodStockUnitID,GoodStockQty,GoodPrice1,GoodPrice2" & _
                ",GoodCost,GoodAmnt,GoodDiscFomula,GoodDiscAmnt,VATType,TotaExcludeAmnt,LotFlag,SerialFlag,StockFlag" & _
                ",AutoDiscFormula,AutoDiscAmnt" & _
                ",FreeFlag,DocuType,RefeNo,RefID,RefListNo,GoodFlag,ExpireFlag,GoodDiscFomula1,RefeDocuType,CostFlag" & _
                ",GPRate,GPRateEx,NetforGP,SetPriceID,CutBrchID,ShipFlag" & _
                ",RemaGoodStockQty"
            SQL += ") VALUES(" 'Begin Insert
            SQL = SQL & SOInvID 'SOInvID
            SQL = SQL & "," & i.ToString 'ListNo
            SQL = SQL & "," & fgSaleRow(i, "CutLocaID")
            SetTextParam(Cmd, "@GoodName", fgSaleRow(i, "Name"))
            SQL = SQL & ",@GoodName"
            SQL = SQL & "," & fgSaleRow(i, "CutInveID")
            SQL = SQL & "," & fgSaleRow(i, "ID")
            SQL = SQL & "," & fgSaleRow(i, "GradeID")
            SQL = SQL & ",0"
            SQL = SQL & "," & fgSaleRow(i, "UnitID")
            SQL = SQL & ",0"
            SQL = SQL & "," & fgSaleRow(i, "Qty")
            SQL = SQL & ",0"
            SQL = SQL & ",1"
            SQL = SQL & "," & fgSaleRow(i, "UnitID")
            SQL = SQL & ",1"
            SQL = SQL & ",0"
            SQL = SQL & "," & fgSaleRow(i, "Price")
            SQL = SQL & ",0"
            SQL = SQL & "," & fgSaleRow(i, "NetPrice")
            ' A zero discount stores NULL as the formula; otherwise the grid's Discount text is
            ' bound. @GoodDiscFormula may still hold an earlier row's value, but it is only
            ' referenced after being set for this row.
            If fgSaleRow(i, "DiscAmnt") = 0 Then
                SQL += ",NULL"
            Else
                SetTextParam(Cmd, "@GoodDiscFormula", fgSaleRow(i, "Discount"))
                SQL = SQL & ",@GoodDiscFormula"
            End If
            SQL = SQL & "," & fgSaleRow(i, "DiscAmnt")
            SQL = SQL & "," & SO.VATType
            SQL = SQL & "," & fgSaleRow(i, "AmntExVAT")
            SQL = SQL & ",'N'"
            SQL = SQL & ",'N'"
            SQL = SQL & "," & fgSaleRow(i, "StockFlag")
            ' @GoodName, @AutoDiscFormula and @FreeFlag are overwritten for each row by
            ' SetTextParam, so each INSERT sees the current row's text.
            SetTextParam(Cmd, "@AutoDiscFormula", fgSaleRow(i, "AutoDiscFormula"))
            SQL = SQL & ",@AutoDiscFormula"
            SQL = SQL & "," & fgSaleRow(i, "AutoDiscAmnt")
            SetTextParam(Cmd, "@FreeFlag", fgSaleRow(i, "FreeFlag"))
            SQL = SQL & ",@FreeFlag"
            SQL = SQL & ",107" 'DocuType
            SQL = SQL & ",NULL" 'RefeNo
            SQL = SQL & ",NULL" 'RefID
            SQL = SQL & ",NULL" 'RefListNo
            SQL = SQL & ",'G'" 'GoodFlag
            SQL = SQL & ",'N'" 'ExpireFlag
            SQL = SQL & ",NULL" 'GoodDiscFomula1
            SQL = SQL & ",NULL" 'RefeDocuType
            SQL = SQL & ",'N'" 'CostFlag
            SQL = SQL & ",NULL" 'GPRate
            SQL = SQL & ",NULL" 'GPRateEx
            SQL = SQL & ",NULL" 'NetforGP
            SQL = SQL & "," & fgSaleRow(i, "SetPriceID") 'SetPriceID
            SQL = SQL & "," & fgSaleRow(i, "CutBrchID") 'CutBrchID
            ' An item cut from another branch gets ShipFlag 'P' and sets CheckBenefit, which later
            ' moves the header's ShipStatusID to 1. Items from the current branch get 'P' only
            ' when CurBranchBenefit is set, otherwise 'N'.
            If fgSaleRow(i, "CutBrchID") <> CurBranch Then 'ShipFlag
                SQL += ",'P'"  'G=SAme P=Other
                CheckBenefit = True
            Else
                If CurBranchBenefit Then
                    SQL += ",'P'"
                Else
                    SQL += ",'N'"
                End If
            End If
            ' RemaGoodStockQty starts at the full sold quantity.
            SQL = SQL & "," & fgSaleRow(i, "Qty")

            SQL = SQL & ")" 'End Insert

            Cmd.CommandText = SQL
            Cmd.ExecuteNonQuery()

            'Insert ICStockDetail
            If fgSaleRow(i, "StockFlag") = -1 Then '1=Stock Item '-1=Service Item
                ' Only rows whose StockFlag is -1 get a stock-movement row; rows with any other
                ' value write SOInvDT only.
                SQL = "INSERT INTO ICStockDetail (GoodID,GoodGradeID,CustID,GoodUnitID2,BrchID,GoodName,InveID,LocaID,GoodStockUnitID" & _
                    ",GoodCompareQty,JobFlag,GoodStockRate1,GoodStockRate2,DocuType,DocuTypeCode,GoodQty1,GoodQty2" & _
                    ",GoodPrice1,GoodPrice2,GoodStockQty,GoodAddCost,GoodAddFlag,GoodCost,GoodAmnt,RemaQty,DocuDate" & _
                    ",DocuNo,ListNo,DocuID,FreeFlag,StockFlag,LandedAmnt,GoodDiscFormula,GoodDiscAmnt,VATType,VATRate" & _
                    ",VATAmnt,LotFlag,ExpireFlag,SerialFlag,AdjustFlag,PostFlag,CostFlag,AdjustCost,MultiCurrFlag" & _
                    ",MultiCurrRate,MultiCurrAmnt,AddCostSign,ResvAmnt1,ResvAmnt2,SaveTime,StockCalcFlag,OmniFlag"
                SQL += ") VALUES(" 'Begin Insert
                SQL = SQL & fgSaleRow(i, "ID")
                SQL = SQL & "," & fgSaleRow(i, "GradeID")
                SQL = SQL & "," & SO.CustID
                SQL = SQL & "," & fgSaleRow(i, "UnitID")
                ' BrchID here is the branch the item is cut from, which can differ from the
                ' selling branch.
                SQL = SQL & "," & fgSaleRow(i, "CutBrchID")
                SetTextParam(Cmd, "@GoodName", fgSaleRow(i, "Name"))
                SQL = SQL & ",@GoodName"
                SQL = SQL & "," & fgSaleRow(i, "CutInveID")
                SQL = SQL & "," & fgSaleRow(i, "CutLocaID")
                SQL = SQL & "," & fgSaleRow(i, "UnitID")
                SQL = SQL & ",0"
                SQL = SQL & ",'N'"
                SQL = SQL & ",1"
                SQL = SQL & ",1"
                SQL = SQL & ",107" 'DocuType
                SQL = SQL & ",0"
                SQL = SQL & ",0"
                SQL = SQL & "," & fgSaleRow(i, "Qty")
                SQL = SQL & ",0"
                SQL = SQL & "," & fgSaleRow(i, "Price")
                SQL = SQL & ",1"
                SQL = SQL & ",0"
                SQL = SQL & ",'N'"
                SQL = SQL & ",0"
                SQL = SQL & "," & fgSaleRow(i, "NetPrice")
                ' The stock quantity is the sold quantity negated, so selling 3 records -3.
                SQL = SQL & "," & (fgSaleRow(i, "Qty") * -1)
                SQL = SQL & ",'" & Month(DTSaleDate.Value) & "/" & Day(DTSaleDate.Value) & "/" & Year(DTSaleDate.Value) & "'"
                SQL = SQL & ",'" & SORunningNo & "'"
                SQL = SQL & "," & i 'ListNo
                ' DocuID holds SOInvID alongside DocuType 107; the shelf step below uses that pair
                ' to read these rows back.
                SQL = SQL & "," & SOInvID
                SetTextParam(Cmd, "@FreeFlag", fgSaleRow(i, "FreeFlag"))
                SQL = SQL & ",@FreeFlag"
                SQL = SQL & "," & fgSaleRow(i, "StockFlag")
                SQL = SQL & ",0"
                If fgSaleRow(i, "DiscAmnt") = 0 Then
                    SQL += ",NULL"
                Else
                    SetTextParam(Cmd, "@GoodDiscFormula", fgSaleRow(i, "Discount"))
                    SQL = SQL & ",@GoodDiscFormula"
                End If
                SQL = SQL & "," & fgSaleRow(i, "DiscAmnt")
                SQL = SQL & "," & SO.VATType
                SQL = SQL & "," & SO.VatRate
                SQL = SQL & "," & fgSaleRow(i, "VatAmnt")
                SQL = SQL & ",'N'"
                SQL = SQL & ",'N'"
                SQL = SQL & ",'N'"
                SQL = SQL & ",'N'"
                SQL = SQL & ",'N'"
                SQL = SQL & ",'N'"
                SQL = SQL & ",0"
                SQL = SQL & ",'N'"
                SQL = SQL & ",0"
                SQL = SQL & ",0"
                SQL = SQL & ",0"
                SQL = SQL & ",0"
                SQL = SQL & ",0"
                SQL = SQL & ",GETDATE()"
                SQL = SQL & ",'N'" 'StockCalcFlag
                ' OmniFlag is 1 when the item comes from another branch and 0 otherwise, the same
                ' test that set ShipFlag to 'P'.
                If fgSaleRow(i, "CutBrchID") <> CurBranch Then
                    SQL += ",1"  'Omni =1 ปกติจะเป็น 0 เลย
                Else
                    SQL += ",0"  'Omni =1 ปกติจะเป็น 0 เลย
                End If
                SQL = SQL & ")" 'End Insert

                Cmd.CommandText = SQL
                Cmd.ExecuteNonQuery()
            End If
        Next
        ' With CurBranchBenefit set, each stock row of this sale is assigned a shelf from the
        ' current branch's shelf stock.
        If CurBranchBenefit Then 'Find Suitable Shelf
            Dim ChkStockQty As Integer = 0
            Dim tmpShelf As New Shelf
            Dim DTBig As New DataTable
            ' "WHERE 0<>0" matches no rows, so the fill yields only the table's columns.
            Dim AdapSumShelfStock As New SqlDataAdapter("SELECT * FROM ICStockDetail WHERE 0<>0", Conn)
            Dim DTSumShelfStock As New DataTable

            AdapSumShelfStock.Fill(DTSumShelfStock)

            ' Re-reads exactly the stock rows inserted above for this sale, in line order.
            SQL = "SELECT * FROM ICStockDetail"
            SQL = SQL & " WHERE DocuID = " & SOInvID
            SQL += " AND DocuType=107"
            SQL += " ORDER BY ListNo"

            DTBig = GetDataTable(SQL, Conn)
            Dim row As DataRow, FindKey() As String

            ' Errors in the shelf step are caught and shown in a critical message box. The sale
            ' rows already written stay, and the method goes on to printing and returns 0.
            Try
                ' Every row starts with ShelfID 0, and that value remains for any item that no
                ' shelf stock covers.
                Cmd.CommandText = "UPDATE ICStockDetail SET ShelfID=0 WHERE DocuID=" & SOInvID & " AND DocuType=107"
                Cmd.ExecuteNonQuery()
                Dim SalQty, ChkSaleQty As Integer, RowIdx As Integer, Rows() As DataRow, DtRvs As DataTable


                For Each row In DTBig.Rows
                    DtRvs = New DataTable
                    ReDim FindKey(0)
                    FindKey(0) = row("GoodID").ToString
                    ' FindGoods is asked for one GoodID at a time within CurBranch, and its result
                    ' rows are filtered again on that GoodID.
                    DtRvs = tmpShelf.FindGoods(FindKey, CurBranch, False)

                    ' GoodQty2 holds the sold quantity inserted above.
                    SalQty = row("GoodQty2")
                    ChkSaleQty = 0

                    Rows = DtRvs.Select("GoodID=" & row("GoodID"))
                    For RowIdx = 0 To Rows.Length - 1
                        ChkSaleQty = 0
                        ' Shelves are taken in the order returned. A shelf gives its whole SumQty
                        ' while the remaining quantity exceeds it, otherwise it gives the
                        ' remainder. Selling 5 with shelves holding 3 then 4 takes 3, then 2, and
                        ' stops.
                        If SalQty > Rows(RowIdx)("SumQty") Then
                            ChkSaleQty = Rows(RowIdx)("SumQty")
                            SalQty -= Rows(RowIdx)("SumQty")
                        Else
                            ChkSaleQty = SalQty
                            SalQty = 0
                        End If

                        If ChkSaleQty > 0 Then
                            'UPDATE StockDetail
                            Cmd.CommandText = "UPDATE ICStockDetail SET ShelfID=" & Rows(RowIdx)("ShelfID") & " WHERE stockdetailid=" & row("stockdetailid")
                            Cmd.ExecuteNonQuery()
                        End If
                        ' Stops once the quantity is covered; if the shelves run out first, the
                        ' loop ends with the rest of the quantity unassigned.
                        If SalQty = 0 Then Exit For
                    Next
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If

        ' One line from another branch is enough to set ShipStatusID to 1, replacing the 2 or 0
        ' written in the header.
        If CheckBenefit = True Then
            SQL = "UPDATE SOInvHD SET ShipStatusID=1 WHERE SOInvID=" & SOInvID
            Cmd.CommandText = SQL
            Cmd.ExecuteNonQuery()
        End If

        ' Coupon linking and slip printing happen only when slip printing is on and a slip printer
        ' name is set.
        If POSOpt.Print_Slip And Printer_Slip_Name <> "" Then
            If POSOpt.CouponCode Then
                Dim CouponCode As String
                ' The coupon code is linked both ways: the POSCoupon row receives this SOInvID,
                ' and the header receives the code.
                CouponCode = GetCouponCode()

                SQL = "UPDATE POSCoupon SET SOInvID=" & SOInvID
                SQL += " WHERE CouponCode='" & CouponCode & "'"
                Cmd.Connection = Conn
                Cmd.CommandText = SQL
                Cmd.ExecuteNonQuery()

                SQL = "UPDATE SOInvHD SET CouponCode='" & CouponCode & "'"
                SQL += " WHERE SOInvID=" & SOInvID
                Cmd.Connection = Conn
                Cmd.CommandText = SQL
                Cmd.ExecuteNonQuery()
            End If

            ' The third argument to PrintSaleSlip is 2 when Print_Slip_Stub is set and 1
            ' otherwise.
            Dim try_printer_slip_stub As Integer = 0
            If POSOpt.Print_Slip_Stub Then
                try_printer_slip_stub = 2
            Else
                try_printer_slip_stub = 1
            End If

            PrintSaleSlip(SOInvID, False, try_printer_slip_stub)
        End If


        ' Each report form is shown modally over this form and disposed when closed, invoice
        ' first, then shipping. Both take SOInvID as DocuID, so they open only after every row is
        ' saved.
        If POSOpt.Print_Inv Then
            frm = New FrmShowReport
            frm.RptName = "Invoice"
            frm.StrVal = "ต้นฉบับ"
            frm.DocuID = SOInvID
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.ShowDialog(Me)
            frm.Dispose()
        End If

        If POSOpt.Print_Shipping Then
            F2 = New FrmShowReport()
            F2.RptName = "Shipping"
            F2.DocuID = SOInvID
            F2.StartPosition = FormStartPosition.CenterScreen
            F2.ShowDialog(Me)
            F2.Dispose()
        End If


        If POSOpt.Send_SMS Then
        End If
        ' Cmd is disposed after its last statement, including the coupon updates, just before the
        ' 0 result is returned.
        Cmd.Dispose()

        Return 0
    End Function

    Private Shared Sub SetTextParam(ByVal cmd As SqlCommand, ByVal name As String, ByVal value As Object)
        Dim text As String = Convert.ToString(value)
        If cmd.Parameters.Contains(name) Then
            cmd.Parameters(name).Value = text
        Else
            cmd.Parameters.AddWithValue(name, text)
        End If
    End Sub

End Class 'End of Class
End Namespace
