Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

#Region "SO"
    ''' <summary>
    ''' Records one completed sale and returns 0, or returns -1 when the payment dialog closes
    ''' without OK. In that case nothing has been written. The flow is: gather the tenders, take a
    ''' new invoice ID and document number, then in one transaction insert the header, the payment
    ''' channel rows, any point deductions, the payment text, the detail lines and the stock
    ''' movements. After the commit it assigns shelves, may mark the bill as a package, links a
    ''' coupon and prints. A failure inside the transaction rolls back and rethrows.
    ''' </summary>
    Private Function SaveSaleEDC() As Integer

        ' tCmd is reused for every statement below. Its Parameters collection is cleared only
        ' before the payment rows and before each detail row, so parameters pile up between those
        ' points and their names must not clash.
        Dim tDs As New DataSet, tCmd As New SqlClient.SqlCommand
        Dim i As Integer
        Dim tSQL, RefNo, InvNo As String
        Dim tSOInvID As Integer
        ' Becomes True once any grid row is cut from a branch other than the current one. After
        ' the commit this sets ShipStatusID to 1.
        Dim IsPackage As Boolean = False
        Dim SODate As Date
        Dim tVoucherRef As String
        ' Running total of the amounts paid with points. It is subtracted from yesterday's balance
        ' for the last line of the payment text.
        Dim bit_AwardPoint As Int64 = 0


        ' In self-cashier mode the tenders come from the payment dialog. Otherwise a single cash
        ' line for the whole amount due is built here.
        If POSOpt.SelfCashier Then
            Using tfrm As New FrmPOSPaidEDC
            tfrm.NetAmnt = CDec(SO.NetBill)
            ' The terminal charges the bill less its rounding, the NetAmnt written below.
            tfrm.OnTopRound = CDec(POSOpt.OnTopRound)
            tfrm.RoundAmnt = CDec(SO.RoundingAmnt)
            tfrm.ShowDialog()
            ' Any result other than OK exits with -1 before an invoice ID or document number is
            ' taken, so a cancelled payment leaves no trace in the database.
            If tfrm.DialogResult = DialogResult.OK Then
                ' PaymentID, PaymentAmnt, PaymentRefNo, PaymentText, PaymentEDCParam and
                ' PaymentisPoint are read at the same index in the loops below. Those loops run to
                ' UBound(SO.PaymentID), so every one of these arrays must be at least that long.
                SO.CashAmnt = tfrm.CashRecv
                SO.ChangeAmnt = tfrm.CashChange
                SO.CreditCardAmnt = tfrm.CardRecv
                SO.CouponAmnt = tfrm.CouponRecv
                SO.PaymentID = tfrm.PaymentID
                SO.PaymentRefNo = tfrm.PaymentRefNo
                SO.PaymentAmnt = tfrm.PaymentAmnt
                SO.PaymentText = tfrm.PaymentText
                SO.PaymentEDCParam = tfrm.PaymentEDCParam
                SO.PaymentisPoint = tfrm.PaymentisPoint
                SO.PointBalanceYesterday = tfrm.PointBalance
                ' The dialog's member only replaces SO.MemberID when it is positive. A zero keeps
                ' the member already on the sale, and the point deductions below are booked to
                ' that member.
                If tfrm.MemID > 0 Then
                    SO.MemberID = tfrm.MemID
                End If
            Else
                Return -1
            End If
            End Using
        Else
            ' Only slot 0 is filled here. The later loops also read PaymentText(0) and
            ' PaymentisPoint(0), so those must already exist in SO.
            SO.PaymentID(0) = 1
            ' The cash line is the amount due, after the rounding, as the bill's NetAmnt.
            SO.PaymentAmnt(0) = SO.NetBill - SO.RoundingAmnt
            SO.PaymentRefNo(0) = ""
            ' The one payment line has no terminal result: its EDC columns are written empty.
            SO.PaymentEDCParam = New HypercomResult() {New HypercomResult}
        End If

        ' Taken before the transaction starts and written literally into every insert. It links
        ' the header, payment, point, detail and stock rows, and the shelf and coupon updates
        ' after the commit.
        tSOInvID = CInt(GetNewSOInvID())

        ' Both numbers share one running number from GetNewDocNo. With running number 0005 and
        ' CurBranchShort "B-01", InvNo becomes "INV0005/B01" and RefNo "BL0005". Hyphens are
        ' removed only from the branch part.
        RefNo = GetNewDocNo("BL", DTSaleDate.Value)
        InvNo = "INV" + RefNo + "/" + PublicVar.CurBranchShort.Replace("-", "")
        RefNo = "BL" + RefNo
        SODate = DTSaleDate.Value

        ' Taken from the label text on screen. A label that CSng cannot read throws here, before
        ' the transaction is opened.
        SO.BillDiscAmnt = CSng(LblBillDiscAmnt.Text)
        With SO
            ' The VALUES part is built piece by piece below, one piece per column in exactly this
            ' order. A new column must be added to the list and as a value at the same position,
            ' or every later column shifts.
            tSQL = "INSERT INTO SOInvHD (SOInvID,CustID,MemberID,ARID,BrchID,EmpID,VATGroupID,ExchRate,PostID"
            tSQL &= ",DocuDate,DocuNo,VATType,VATRate,GoodType,CreditDays,PrintTime,CreditEndDate,SumIncludeAmnt,SumExcludeAmnt"
            tSQL &= ",SumGoodAmnt,BaseDiscAmnt,BillDiscFormula,BillDiscAmnt,BillAftrDiscAmnt,AdvnAmnt,AftrAdvnAmnt,TotaExcludeAmnt,TotaBaseAmnt"
            tSQL &= ",VATAmnt,NetAmnt,NetAmntTxt,RoundingAmnt,CashAmnt,ChangeAmnt,CreditCardAmnt,CouponAmnt,CommisAmnt,DocuStatus,PostGL,DueDate,DocuType,InvNo,InvDate,DocuFlag,MultiCurrency"
            tSQL &= ",RemaAmnt,BillAmnt,InvoiceType,StockEffc,LastInvAmnt,CurrentInvAmnt,Sign,ResvAmnt1,ResvAmnt2,ResvAmnt3,ResvAmnt4"
            tSQL &= ",CutAdvnFlag,CreditStartDate,TempRecpAmnt,ReplaceFlag,LastRevExchRate,CustName,SaleType,RefeFlag,AdvnGainLost"
            tSQL &= ",SumBaseAdvance,CKCreditTerm,RefeAdvnFlag,ClearAdvnFlag,RevFlag,ComName,OnTopID,OnTopCode,Savetime,POSVersion"
            tSQL &= ",BillTAXID,BillBrchTxt,ContactName,BillAddr1,BillAddr2,District,Amphur,Province,PostCode,Tel,Fax,Email,BillRemark"
            tSQL &= ",ShipName,ShipAddr,ShipDistrict,ShipAmphur,ShipProvince,ShipPostalCode,ShipTel,ShipEmail,ShipRemark,ShipStatusID"
            tSQL &= ",BrchOnlineID,PaymentSlip,OrderNoRef"
            tSQL &= ",CalPoint"
            tSQL &= ") VALUES("
            tSQL &= tSOInvID
            tSQL &= "," & .CustID
            tSQL &= "," & .MemberID
            tSQL &= "," & .CustID       'ARID
            tSQL &= "," & .BrchID      'BrchID
            tSQL &= ",NULL"             'EmpID
            tSQL &= "," & .VatGroupID       'VATGroupID
            tSQL &= ",1"       'ExchRate
            tSQL &= ",NULL"       'PostID
            ' Dates are written month/day/year without zero padding, so the 5th of March gives
            ' '3/5/' followed by the year. The same form is used for CreditEndDate, DueDate,
            ' InvDate, CreditStartDate and the stock DocuDate.
            tSQL &= ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"
            tSQL &= ",'" & RefNo & "'"
            tSQL &= "," & .VATType
            tSQL &= "," & .VatRate
            tSQL &= ",1"       'GoodType
            tSQL &= ",0"       'CreditDays
            tSQL &= ",0"       'PrintTime
            tSQL &= ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"  'CreditEndDate
            tSQL &= "," & .Netsale
            tSQL &= ",0"       'SumExAmnt'
            tSQL &= "," & SO.Netsale + 0  'Amnt Before Disc
            ' Removes VAT from the bill discount: amount × 100 / (100 + VatRate), rounded to 2
            ' places. A discount of 107 at rate 7 gives 100. At rate 0 the discount is unchanged.
            tSQL &= "," & Math.Round((SO.BillDiscAmnt * 100 / (100 + SO.VatRate)), 2)     'BaseDiscAmnt
            ' Free text goes in as parameters through SqlText, so a Nothing or DBNull value is
            ' stored as an empty string rather than NULL.
            tCmd.Parameters.AddWithValue("@BillDiscFormula", SqlText(.BillDiscFormula))
            tSQL &= ",@BillDiscFormula"     'BillDiscFormula
            tSQL &= "," & .BillDiscAmnt     'BillDiscAmnt
            ' The amount actually due, with VAT removed. NetBill 214.25 with rounding 0.25 at rate
            ' 7 gives 214 × 100 / 107 = 200.00. AftrAdvnAmnt is the same figure, since the advance
            ' is zero.
            tSQL &= "," & Math.Round(((SO.NetBill - SO.RoundingAmnt) * 100 / (100 + SO.VatRate)), 2) 'BillAftrDiscAmnt
            tSQL &= ",0"       'AdvnAmnt
            tSQL &= "," & Math.Round(((SO.NetBill - SO.RoundingAmnt) * 100 / (100 + SO.VatRate)) - (0), 2) 'AftrAdvnAmnt
            tSQL &= ",0"       'TotaExcludeAmnt
            tSQL &= "," & .AmntExVat  'TotaBaseAmnt
            tSQL &= "," & Math.Round(.VatAmount(), 2)       'VATAmnt
            ' In VB subtraction binds tighter than &, so NetBill - RoundingAmnt is worked out
            ' first and only the difference is appended. The same applies to RemaAmnt.
            tSQL &= "," & .NetBill - SO.RoundingAmnt       'NetAmnt
            tSQL &= ",''"       'NetAmntTxt
            tSQL &= "," & .RoundingAmnt     'RoundingAmnt
            tSQL &= "," & .CashAmnt
            tSQL &= "," & .ChangeAmnt
            tSQL &= "," & .CreditCardAmnt
            tSQL &= "," & .CouponAmnt
            tSQL &= ",0"       'CommisAmnt
            tSQL &= ",'N'"       'DocuStatus
            tSQL &= ",'N'"       'PostGL
            tSQL &= ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"  'DueDate
            ' 107 is the document type written to SOInvHD, SOInvDT, ICStockDetail and the point
            ' transactions. The shelf query and the ShelfID reset filter on it, so all uses must
            ' stay equal.
            tSQL &= ",107"       'DocuType
            tSQL &= ",'" & InvNo & "'"       'InvNo
            tSQL &= ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'" 'InvDate
            tSQL &= ",'N'"       'DocuFlag
            tSQL &= ",'N'"       'MultiCurrency
            tSQL &= "," & .NetBill - SO.RoundingAmnt     'RemaAmnt
            tSQL &= ",0"       'BillAmnt
            tSQL &= ",'I'"       'InvoiceType
            tSQL &= ",'Y'"       'StockEffc
            tSQL &= ",0"       'LastInvAmnt
            tSQL &= ",0"       'CurrentInvAmnt
            tSQL &= ",1"       'Sign
            tSQL &= "," & .AmntExVat       'ResvAmnt1
            tSQL &= ",0"       'ResvAmnt2
            tSQL &= ",0"       'ResvAmnt3
            tSQL &= ",0"       'ResvAmnt4
            tSQL &= ",'N'"       'CutAdvnFlag
            tSQL &= ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"  'CreditStartDate
            tSQL &= ",0"       'TempRecpAmnt
            tSQL &= ",'N'"       'ReplaceFlag
            tSQL &= ",1"       'LastRevExchRate
            tCmd.Parameters.AddWithValue("@CustName", SqlText(.CustName))
            tSQL &= ",@CustName"       'CustName
            tSQL &= ",1"       'SaleType
            tSQL &= ",'N'"       'RefeFlag
            tSQL &= ",0"       'AdvnGainLost
            tSQL &= ",0"       'SumBaseAdvance
            tSQL &= ",'Y'"       'CKCreditTerm
            tSQL &= ",'N'"       'RefeAdvnFlag
            tSQL &= ",'N'"       'ClearAdvnFlag
            tSQL &= ",'N'"       'RevFlag
            tSQL &= ",'" & PublicVar.GetComputerName & "'"       'ComName
            tSQL &= "," & .OnTopID
            tCmd.Parameters.AddWithValue("@OnTopCode", SqlText(SO.OnTopCode))
            tSQL &= ",@OnTopCode"       'OnTopCode
            tSQL &= ",GETDATE()"    'Savetime
            tSQL &= ",'" & PublicVar.POS_Version & "'"    'POSVersion

            ' The three ship-area parameters are always added because the ship columns below
            ' always use them. When bill contact is ticked, District, Amphur and Province reuse
            ' them as well.
            tCmd.Parameters.AddWithValue("@ShipDistrict", CmbShipDistrict.Text.ToString)
            tCmd.Parameters.AddWithValue("@ShipAmphur", CmbShipAmphur.Text.ToString)
            tCmd.Parameters.AddWithValue("@ShipProvince", CmbShipProvince.Text.ToString)
            tCmd.Parameters.AddWithValue("@BillRemark", TxtBillRemark.Text.Trim)
            tCmd.Parameters.AddWithValue("@BillAddr2", SqlText(.BillAddr2))
            tCmd.Parameters.AddWithValue("@ContFax", SqlText(.ContFax))
            tCmd.Parameters.AddWithValue("@ContEmail", SqlText(.ContEmail))

            ' Ticked: the billing columns come from the form's tax and shipping boxes. Unticked:
            ' they come from SO's stored billing fields, with ContactName fixed to "Cash". Both
            ' branches must append exactly 13 values, BillTAXID through BillRemark.
            If ChkUseBillContact.Checked Then
                tCmd.Parameters.AddWithValue("@BillTaxID", TxtBillTaxID.Text.Trim)
                tCmd.Parameters.AddWithValue("@BillTaxBrch", TxtBillTaxBrch.Text.Trim)
                tSQL &= ",@BillTaxID"    'BillTaxId
                tSQL &= ",@BillTaxBrch"    'BillTaxBrch
                ' Text boxes pasted straight into the SQL have each single quote doubled so the
                ' value stays one literal: O'Neil becomes 'O''Neil'.
                tSQL &= ",'" & TxtShipName.Text.ToString.Replace("'", "''") & "'"    'ContactName
                tSQL &= ",'" & TxtShipAddr.Text.ToString.Replace("'", "''") & "'"  'BillAddr1
                tSQL &= ",@BillAddr2"  'BillAddr2
                tSQL &= ",@ShipDistrict"  'District
                tSQL &= ",@ShipAmphur"  'Amphur
                tSQL &= ",@ShipProvince"  'Province
                tSQL &= ",'" & TxtShipPostalCode.Text.ToString.Replace("'", "''") & "'"  'PostCode
                tSQL &= ",'" & TxtShipTel.Text.ToString.Replace("'", "''") & "'"  'Tel
                tSQL &= ",@ContFax"  'Fax'
                tSQL &= ",@ContEmail"  'Email'
                tSQL &= ",@BillRemark"    'BillRemark
            Else
                tCmd.Parameters.AddWithValue("@BillTaxID", SqlText(.BillTaxID))
                tCmd.Parameters.AddWithValue("@BillTaxBrch", SqlText(.BillBrchTxt))
                tCmd.Parameters.AddWithValue("@BillAddr1", SqlText(.BillAddr1))
                tCmd.Parameters.AddWithValue("@District", SqlText(.District))
                tCmd.Parameters.AddWithValue("@Amphur", SqlText(.Amphur))
                tCmd.Parameters.AddWithValue("@Province", SqlText(.Province))
                tCmd.Parameters.AddWithValue("@PostCode", SqlText(.PostCode))
                tCmd.Parameters.AddWithValue("@ContTel", SqlText(.ContTel))
                tSQL &= ",@BillTaxID"    'BillTaxId
                tSQL &= ",@BillTaxBrch"    'BillTaxBrch
                tSQL &= ",'" & "Cash" & "'"    'ContactName
                tSQL &= ",@BillAddr1"  'BillAddr1
                tSQL &= ",@BillAddr2"  'BillAddr2
                tSQL &= ",@District"  'District
                tSQL &= ",@Amphur"  'Amphur
                tSQL &= ",@Province"  'Province
                tSQL &= ",@PostCode"  'PostCode
                tSQL &= ",@ContTel"  'Tel'
                tSQL &= ",@ContFax"  'Fax'
                tSQL &= ",@ContEmail"  'Email'
                tSQL &= ",@BillRemark"    'BillRemark
            End If

            ' The shipping columns always come from the form's shipping controls, whichever
            ' billing source was chosen.
            tSQL &= ",'" & TxtShipName.Text.ToString.Replace("'", "''") & "'"  'ShipName'
            tSQL &= ",'" & TxtShipAddr.Text.ToString.Replace("'", "''") & "'"  'ShipAddr'
            tSQL &= ",@ShipDistrict"  'ShipDistrict'
            tSQL &= ",@ShipAmphur"  'ShipAmphur'
            tSQL &= ",@ShipProvince"  'ShipProvince'
            tSQL &= ",'" & TxtShipPostalCode.Text.ToString.Replace("'", "''") & "'"  'ShipPostCode'
            tSQL &= ",'" & TxtShipTel.Text.ToString.Replace("'", "''") & "'"  'ShipTel'
            tSQL &= ",'" & TxtShipEmail.Text.ToString.Replace("'", "''") & "'"  'ShipEmail'
            tSQL &= ",'" & TxtShipRemark.Text.ToString.Replace("'", "''") & "'"  'ShipRemark'
            ' 2 when the branch has CurBranchBenefit, otherwise 0. After the commit this becomes 1
            ' if any line was cut from another branch.
            tSQL &= "," & IIf(PublicVar.CurBranchBenefit, 2, 0)  'ShipStatusID


            ' The selected online channel's value when one is chosen, otherwise 1000.
            If Not CmbOnlineChannel.SelectedIndex = -1 Then
                tSQL &= "," & CmbOnlineChannel.SelectedValue
            Else
                tSQL &= ",1000"  'BrchOnlineID'
            End If

            ' The picture is stored as bytes in its own RawFormat in PaymentSlip. No picture gives
            ' NULL.
            If Not PictureBox1.Image Is Nothing Then
                Dim ims As New System.IO.MemoryStream
                PictureBox1.Image.Save(ims, PictureBox1.Image.RawFormat) 'save image to stream
                Dim data As Byte() = ims.ToArray() 'convert stream to byte
                tCmd.Parameters.AddWithValue("@Picture", data)
                tSQL &= ",@Picture"
            Else
                tSQL &= ",NULL"
            End If

            tCmd.Parameters.AddWithValue("@OrderNoRef", TxtOrderNoRef.Text.Trim)
            tSQL &= ",@OrderNoRef"      'OrderNoRef'

            ' CalPoint is written as 0.
            tSQL &= ",0"
            tSQL &= ")"
        End With

        tCmd.Connection = PublicVar.Conn
        ' The connection is shared through PublicVar.Conn and must already be open. Every
        ' statement up to the Commit runs in this transaction. Any exception rolls all of them
        ' back and is rethrown to the caller. The invoice ID and document number were taken before
        ' it.
        tCmd.Transaction = PublicVar.Conn.BeginTransaction()
        Try
        tCmd.CommandText = tSQL
        tCmd.ExecuteNonQuery()

        Dim tPaylst As String
        tPaylst = ""
        tVoucherRef = ""
        tSQL = ""
        ' Drops the header parameters. Each tender's parameters carry its index as a suffix
        ' (@CardNo0, @CardNo1, …) so one multi-row INSERT can hold all tenders.
        tCmd.Parameters.Clear()
        ' Builds one tuple per tender, each with 18 values matching the 18 columns listed at the
        ' INSERT: ID, payment ID, amount, the 12 parameters, time, computer name and 'Success'.
        ' The terminal's AmountText goes to the Amount column.
        For i = 0 To UBound(SO.PaymentID)
            tVoucherRef &= "("
            tVoucherRef &= tSOInvID
            tVoucherRef &= "," & SO.PaymentID(i)
            tVoucherRef &= "," & SO.PaymentAmnt(i)
            tCmd.Parameters.AddWithValue("@PaymentRefNo" & i, SqlText(SO.PaymentRefNo(i)))
            tCmd.Parameters.AddWithValue("@ApprovalCode" & i, SqlText(SO.PaymentEDCParam(i).ApprovalCode))
            tCmd.Parameters.AddWithValue("@InvoiceNo" & i, SqlText(SO.PaymentEDCParam(i).InvoiceNo))
            tCmd.Parameters.AddWithValue("@BatchNo" & i, SqlText(SO.PaymentEDCParam(i).BatchNo))
            tCmd.Parameters.AddWithValue("@RefNo" & i, SqlText(SO.PaymentEDCParam(i).RefNo))
            tCmd.Parameters.AddWithValue("@CardNo" & i, SqlText(SO.PaymentEDCParam(i).CardNo))
            tCmd.Parameters.AddWithValue("@CardType" & i, SqlText(SO.PaymentEDCParam(i).CardType))
            tCmd.Parameters.AddWithValue("@AmountText" & i, SqlText(SO.PaymentEDCParam(i).AmountText))
            tCmd.Parameters.AddWithValue("@TxnDate" & i, SqlText(SO.PaymentEDCParam(i).TxnDate))
            tCmd.Parameters.AddWithValue("@TxnTime" & i, SqlText(SO.PaymentEDCParam(i).TxnTime))
            tCmd.Parameters.AddWithValue("@ResponseCode" & i, SqlText(SO.PaymentEDCParam(i).ResponseCode))
            tCmd.Parameters.AddWithValue("@ResponseText" & i, SqlText(SO.PaymentEDCParam(i).ResponseText))
            tVoucherRef &= ",@PaymentRefNo" & i
            tVoucherRef &= ",@ApprovalCode" & i
            tVoucherRef &= ",@InvoiceNo" & i
            tVoucherRef &= ",@BatchNo" & i
            tVoucherRef &= ",@RefNo" & i
            tVoucherRef &= ",@CardNo" & i
            tVoucherRef &= ",@CardType" & i
            tVoucherRef &= ",@AmountText" & i
            tVoucherRef &= ",@TxnDate" & i
            tVoucherRef &= ",@TxnTime" & i
            tVoucherRef &= ",@ResponseCode" & i
            tVoucherRef &= ",@ResponseText" & i
            tVoucherRef &= ",GETDATE()"
            tVoucherRef &= ",'" & PublicVar.GetComputerName & "'"
            tVoucherRef &= ",'" & "Success" & "'"
            tVoucherRef &= ")"

            ' A comma goes after every tuple except the last, so the VALUES list is valid for any
            ' number of tenders.
            If i < UBound(SO.PaymentID) Then tVoucherRef &= ","
            ' One text line per tender: its text, three tabs and the amount formatted n2 (for
            ' example 1,250.00), joined with CRLF and no leading break.
            tPaylst &= IIf(tPaylst <> "", vbCrLf, "") & SO.PaymentText(i) & StrDup(3, vbTab) & Format(SO.PaymentAmnt(i), "n2")
        Next

        tSQL = "INSERT INTO SOInvPaymentChannel (SOInvID,PaymentID,PaidAmnt,PaymentRefNo,ApprovalCode,InvoiceNo"
        tSQL &= ",BatchNo,RefNo,CardNo,CardType,Amount,TxnDate,TxnTime,ResponseCode,ResponseText"
        tSQL &= ",LastUpdated,UpdatedBy,Status"
        tSQL &= ") VALUES "
        tSQL &= tVoucherRef
        tCmd.CommandText = tSQL
        tCmd.ExecuteNonQuery()

        ' Each tender flagged as points writes a deduction (Sign -1) of PointNormal equal to the
        ' paid amount, with ratio 1, against SO.MemberID. Here RefDocuDate is written
        ' year-month-day.
        For i = 0 To UBound(SO.PaymentID)
            If SO.PaymentisPoint(i) = True Then
                tSQL = "INSERT INTO AMMemberPointTrans (MemberID,RefDocuID,RefDocuDate,RefDocuType,RefDocuNo,BrchID,Sign,NetSales,PointRatio,PointNormal,PointExtra,Remark,LastUpdated"
                tSQL &= ") VALUES("
                tSQL &= SO.MemberID
                tSQL &= "," & tSOInvID
                tSQL &= ",'" & DTSaleDate.Value.Year & "-" & DTSaleDate.Value.Month & "-" & DTSaleDate.Value.Day & "'" 'RefDocuDate
                tSQL &= ",107"
                tSQL &= ",'" & RefNo & "'"
                tSQL &= "," & SO.BrchID   'BrchID
                tSQL &= ",-1"   'Sign
                tSQL &= ",0"    'NetSales
                tSQL &= ",1"    'PointRatio
                tSQL &= "," & SO.PaymentAmnt(i)    'PointNormal
                tSQL &= ",0"    'PointExtra
                tSQL &= ",''"
                tSQL &= ",GETDATE()"
                tSQL &= ")"
                tCmd.CommandText = tSQL
                tCmd.ExecuteNonQuery()
                bit_AwardPoint += SO.PaymentAmnt(i)
            End If
        Next

        ' This last line is always added, even when no points were used. A balance of 500 with 120
        ' paid by points shows 380, formatted n0.
        tPaylst &= IIf(tPaylst <> "", vbCrLf, "") & "คะแนนคงเหลือ   " & Format(SO.PointBalanceYesterday - bit_AwardPoint, "n0") & "   คะแนน"

        'Update Text
        tCmd.Parameters.AddWithValue("@PaymentText", tPaylst)
        ' Written with a separate UPDATE because the payment text is only complete after the
        ' tender loop. The header row already exists in the same transaction.
        tSQL = "UPDATE SOInvHD SET PaymentText=@PaymentText WHERE SOInvID=" & tSOInvID
        tCmd.CommandText = tSQL
        tCmd.ExecuteNonQuery()

        'Save Detail
        For i = 1 To fgSaleRow.Rows.Count - 1
            ' The grid is read from row 1, and the row index becomes ListNo in SOInvDT and
            ' ICStockDetail. Clearing the parameters each row gives the four text parameters fresh
            ' values per line.
            tCmd.Parameters.Clear()
            tCmd.Parameters.AddWithValue("@GoodName", SqlText(fgSaleRow(i, "Name")))
            tCmd.Parameters.AddWithValue("@GoodDiscFormula", SqlText(fgSaleRow(i, "Discount")))
            tCmd.Parameters.AddWithValue("@AutoDiscFormula", SqlText(fgSaleRow(i, "AutoDiscFormula")))
            tCmd.Parameters.AddWithValue("@FreeFlag", SqlText(fgSaleRow(i, "FreeFlag")))
            ' As with the header, the value pieces below must follow this column list one for one.
            tSQL = "INSERT INTO SOInvDT (SOInvID,ListNo,LocaID,GoodName,InveID,GoodID,GoodGradeID,GoodQty1,GoodUnitID2,GoodStockRate1"
            tSQL &= ",GoodQty2,GoodCompareQty,GoodStockRate2,GoodStockUnitID,GoodStockQty,GoodPrice1,GoodPrice2"
            tSQL &= ",GoodCost,GoodAmnt,GoodDiscFomula,GoodDiscAmnt,VATType,TotaExcludeAmnt,LotFlag,SerialFlag,StockFlag"
            tSQL &= ",AutoDiscFormula,AutoDiscAmnt"
            tSQL &= ",FreeFlag,DocuType,RefeNo,RefID,RefListNo,GoodFlag,ExpireFlag,GoodDiscFomula1,RefeDocuType,CostFlag"
            tSQL &= ",GPRate,GPRateEx,NetforGP,SetPriceID,CutBrchID,ShipFlag"
            tSQL &= ",RemaGoodStockQty"
            tSQL &= ") VALUES("
            tSQL &= tSOInvID
            tSQL &= "," & i.ToString
            tSQL &= "," & fgSaleRow(i, "CutLocaID")           'LocaID
            tSQL &= ",@GoodName"           'GoodName
            tSQL &= "," & fgSaleRow(i, "CutInveID")           'InveID
            tSQL &= "," & fgSaleRow(i, "ID")           'GoodID
            tSQL &= "," & fgSaleRow(i, "GradeID")           'GradeID
            tSQL &= ",0"           'GoodQty1
            tSQL &= "," & fgSaleRow(i, "UnitID")           'GoodUnitID2
            tSQL &= ",0"            'GoodStockRate1
            tSQL &= "," & fgSaleRow(i, "Qty")           'GoodQty2
            tSQL &= ",0"            'GoodCompareQty
            tSQL &= ",1"            'GoodStockRate2
            tSQL &= "," & fgSaleRow(i, "UnitID")           'GoodStockUnitID
            tSQL &= ",1"            'GoodStockQty
            tSQL &= ",0"            'GoodPrice1
            tSQL &= "," & fgSaleRow(i, "Price")           'GoodPrice2
            tSQL &= ",0"            'GoodCost
            tSQL &= "," & fgSaleRow(i, "NetPrice")          'GoodAmnt
            ' The discount formula is kept only when the row has a discount amount. A zero amount
            ' writes NULL even if the Discount cell holds text.
            If fgSaleRow(i, "DiscAmnt") = 0 Then
                tSQL &= ",NULL"         'GoodDiscFormula
            Else
                tSQL &= ",@GoodDiscFormula"         'GoodDiscFormula
            End If
            tSQL &= "," & fgSaleRow(i, "DiscAmnt")           'GoodDiscAmnt
            tSQL &= "," & SO.VATType           'VATType
            tSQL &= "," & fgSaleRow(i, "AmntExVAT")           'TotaExcludeAmnt
            tSQL &= ",'N'"            'LotFlag
            tSQL &= ",'N'"            'SerialFlag
            tSQL &= "," & fgSaleRow(i, "StockFlag")           'StockFlag
            tSQL &= ",@AutoDiscFormula"           'AutoDiscFormula
            tSQL &= "," & fgSaleRow(i, "AutoDiscAmnt")           'AutoDiscAmnt
            tSQL &= ",@FreeFlag"           'FreeFlag
            tSQL &= ",107"           'DocuType
            tSQL &= ",NULL"   'RefeNo
            tSQL &= ",NULL"   'RefID
            tSQL &= ",NULL"   'RefListNo
            tSQL &= ",'G'"   'GoodFlag
            tSQL &= ",'N'"   'ExpireFlag
            tSQL &= ",NULL"   'GoodDiscFormula1
            tSQL &= ",NULL"   'RefeDocuType
            tSQL &= ",'N'"   'CostFlag
            tSQL &= ",NULL"   'GPRate
            tSQL &= ",NULL"   'GPRateEx
            tSQL &= ",NULL"   'NetforGP
            ' SetPriceID is taken from the row only when FromPrice is "Camp", otherwise 0. IIf
            ' evaluates both branches, so the SetPriceID cell is read either way.
            tSQL &= "," & IIf(SqlText(fgSaleRow(i, "FromPrice")) = "Camp", fgSaleRow(i, "SetPriceID"), 0)   'SetPriceID
            tSQL &= "," & fgSaleRow(i, "CutBrchID")           'CutBrchID
            ' A row cut from another branch gets ShipFlag 'P' and marks the sale as a package. A
            ' row from the current branch gets 'P' under CurBranchBenefit and 'N' otherwise.
            If fgSaleRow(i, "CutBrchID") <> PublicVar.CurBranch Then
                tSQL &= ",'P'"           'ShipFlag Dummy to get Order
                IsPackage = True
            Else
                If PublicVar.CurBranchBenefit = True Then
                    tSQL &= ",'P'"           'ShipFlag Get Order
                Else
                    tSQL &= ",'N'"           'ShipFlag
                End If
            End If
            ' RemaGoodStockQty starts equal to the sold quantity.
            tSQL &= "," & fgSaleRow(i, "Qty")
            tSQL &= ")"

            tCmd.CommandText = tSQL
            tCmd.ExecuteNonQuery()

            ' A stock movement is written only for rows whose StockFlag is -1. Other rows get no
            ' ICStockDetail entry, so the shelf pass below never sees them.
            If fgSaleRow(i, "StockFlag") = -1 Then
                '************** IC Move Stockdetail***********
                tSQL = "INSERT INTO ICStockDetail (GoodID,GoodGradeID,CustID,GoodUnitID2,BrchID,GoodName,InveID,LocaID,GoodStockUnitID"
                tSQL &= ",GoodCompareQty,JobFlag,GoodStockRate1,GoodStockRate2,DocuType,DocuTypeCode,GoodQty1,GoodQty2"
                tSQL &= ",GoodPrice1,GoodPrice2,GoodStockQty,GoodAddCost,GoodAddFlag,GoodCost,GoodAmnt,RemaQty,DocuDate"
                tSQL &= ",DocuNo,ListNo,DocuID,FreeFlag,StockFlag,LandedAmnt,GoodDiscFormula,GoodDiscAmnt,VATType,VATRate"
                tSQL &= ",VATAmnt,LotFlag,ExpireFlag,SerialFlag,AdjustFlag,PostFlag,CostFlag,AdjustCost,MultiCurrFlag"
                tSQL &= ",MultiCurrRate,MultiCurrAmnt,AddCostSign,ResvAmnt1,ResvAmnt2,SaveTime,StockCalcFlag,OmniFlag"
                tSQL &= ") VALUES("
                tSQL &= fgSaleRow(i, "ID")     'GoodID
                tSQL &= "," & fgSaleRow(i, "GradeID")      'GradeID
                tSQL &= "," & SO.CustID     'CustID
                tSQL &= "," & fgSaleRow(i, "UnitID")     'GoodUnitID2
                tSQL &= "," & fgSaleRow(i, "CutBrchID")     'BrchID
                tSQL &= ",@GoodName"     'GoodName
                tSQL &= "," & fgSaleRow(i, "CutInveID")     'InveID
                tSQL &= "," & fgSaleRow(i, "CutLocaID")     'LocaID
                tSQL &= "," & fgSaleRow(i, "UnitID")     'GoodStockUnitID
                tSQL &= ",0"     'GoodCompareQty
                tSQL &= ",'N'"     'JobFlag
                tSQL &= ",1"     'GoodStockRate1
                tSQL &= ",1"     'GoodStockRate2
                tSQL &= ",107"     'DocuType
                tSQL &= ",0"     'DocuTypeCode
                tSQL &= ",0"     'GoodQty1
                tSQL &= "," & fgSaleRow(i, "Qty")     'GoodQty2
                tSQL &= ",0"     'GoodPrice1
                tSQL &= "," & fgSaleRow(i, "Price")     'GoodPrice2
                tSQL &= ",1"     'GoodStockQty
                tSQL &= ",0"     'GoodAddCost
                tSQL &= ",'N'"     'GoodAddFlag
                tSQL &= ",0"     'GoodCost
                tSQL &= "," & fgSaleRow(i, "NetPrice")     'GoodAmnt
                ' The sale takes stock out, so RemaQty is the negative quantity: Qty 3 gives -3.
                tSQL &= "," & fgSaleRow(i, "Qty") * -1     'RemaQty
                tSQL &= ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"  'DocuDate
                tSQL &= ",'" & RefNo & "'"
                tSQL &= "," & i
                ' DocuID holds the invoice ID. Together with DocuType 107 it is how the shelf pass
                ' finds these rows again.
                tSQL &= "," & tSOInvID 'ID
                tSQL &= ",@FreeFlag"     'FreeFlag
                tSQL &= "," & fgSaleRow(i, "StockFlag")     'StockFlag
                tSQL &= ",0"     'LandedAmnt
                If fgSaleRow(i, "DiscAmnt") = 0 Then
                    tSQL &= ",NULL"         'GoodDiscFormula
                Else
                    tSQL &= ",@GoodDiscFormula"         'GoodDiscFormula
                End If
                tSQL &= "," & fgSaleRow(i, "DiscAmnt")     'GoodDiscAmnt
                tSQL &= "," & SO.VATType     'VATType
                tSQL &= "," & SO.VatRate     'VATRate
                tSQL &= "," & fgSaleRow(i, "VatAmnt")     'VATAmnt
                tSQL &= ",'N'"     'LotFlag
                tSQL &= ",'N'"     'ExpireFlag
                tSQL &= ",'N'"     'SerialFlag
                tSQL &= ",'N'"     'AdjustFlag
                tSQL &= ",'N'"     'PostFlag
                tSQL &= ",'N'"     'CostFlag
                tSQL &= ",0"     'AdjustCost
                tSQL &= ",'N'"     'MultiCurrFlag
                tSQL &= ",0"     'MultiCurrRate
                tSQL &= ",0"     'MultiCurrAmnt
                tSQL &= ",0"     'AddCostSign
                tSQL &= ",0"     'ResvAmnt1
                tSQL &= ",0"     'ResvAmnt2
                tSQL &= ",GETDATE()"     'SaveTime
                tSQL &= ",'N'"     'StockCalcFlag
                ' OmniFlag is 1 for rows cut from another branch, 0 otherwise.
                If fgSaleRow(i, "CutBrchID") <> PublicVar.CurBranch Then
                    tSQL &= ",1"
                Else
                    tSQL &= ",0"
                End If  'OmniFlag
                tSQL &= ")"
                tCmd.CommandText = tSQL
                tCmd.ExecuteNonQuery()
            End If
        Next
        ' Committed only after every header, payment, point, detail and stock statement has run.
        tCmd.Transaction.Commit()
        Catch
        tCmd.Transaction.Rollback()
        Throw
        End Try
        ' Later statements run on the same connection without a transaction, each saving on its
        ' own. A failure from here on leaves the committed sale in place.
        tCmd.Transaction = Nothing

        ' For CurBranchBenefit branches, sets ShelfID on this sale's stock rows. The WHERE 0<>0
        ' fill returns the table's columns but no rows.
        If PublicVar.CurBranchBenefit Then
            Dim cShelf As New Shelf
            Dim tbStockInvColSaveID As New DataTable
            Dim tmpAdp As New SqlClient.SqlDataAdapter("SELECT * FROM ICStockDetail WHERE 0<>0", PublicVar.Conn)
            Dim tTmptbStockInvColSaveID As New DataTable
            tmpAdp.Fill(tTmptbStockInvColSaveID)

            tSQL = "SELECT * FROM ICStockDetail"
            tSQL &= " WHERE DocuID = " & tSOInvID
            tSQL &= " AND DocuType=107"
            tSQL &= " ORDER BY ListNo"
            tbStockInvColSaveID = PublicVar.GetDataTable(tSQL, PublicVar.Conn)

            Try
                'Clear ShelfID
                tCmd.CommandText = "UPDATE ICStockDetail SET ShelfID=0 WHERE DocuID=" & tSOInvID & " AND DocuType=107"
                tCmd.ExecuteNonQuery()

                Dim NewQty As Decimal, UsedQty As Decimal, tbFindShel As DataTable, gDr() As DataRow
                ' Each stock row's quantity is taken from the good's shelves in the order
                ' FindGoods returns them, up to each shelf's SumQty. Every shelf that gives a
                ' positive amount overwrites ShelfID. With Qty 5 and shelves holding 3 then 4,
                ' both are used and the row ends with the second shelf.
                For Each dr As DataRow In tbStockInvColSaveID.Rows
                    tbFindShel = New DataTable
                    tbFindShel = cShelf.FindGoods(New String() {dr("GoodID").ToString}, PublicVar.CurBranch, False)
                    NewQty = dr("GoodQty2")
                    UsedQty = 0
                    gDr = tbFindShel.Select("GoodID=" & dr("GoodID"))
                    For j = 0 To gDr.Length - 1
                        UsedQty = 0
                        ' A shelf with SumQty 0 gives UsedQty 0, so it causes no update and the
                        ' search moves on.
                        If NewQty > gDr(j)("SumQty") Then
                            UsedQty = gDr(j)("SumQty")
                            NewQty -= gDr(j)("SumQty")
                        Else
                            UsedQty = NewQty
                            NewQty = 0
                        End If
                        If UsedQty > 0 Then
                            tCmd.CommandText = "UPDATE ICStockDetail SET ShelfID=" & gDr(j)("ShelfID") & " WHERE stockdetailid=" & dr("stockdetailid")
                            tCmd.ExecuteNonQuery()
                        End If
                        If NewQty = 0 Then
                            Exit For
                        End If
                    Next
                Next

            Catch ex As Exception
                ' Errors here are only shown in a message box. The sale stays committed and the
                ' function carries on to printing.
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If


        ' Replaces the ShipStatusID written at insert with 1 when any line was cut from another
        ' branch.
        If IsPackage = True Then
            tSQL = "UPDATE SOInvHD SET ShipStatusID=1 WHERE SOInvID=" & tSOInvID
            tCmd.CommandText = tSQL
            tCmd.ExecuteNonQuery()
        End If

        ' Slips print only when the option is on and a slip printer name is set. The coupon is
        ' linked both ways, in POSCoupon.SOInvID and SOInvHD.CouponCode, and only inside this
        ' branch.
        If POSOpt.Print_Slip = True And Printer_Slip_Name <> "" Then
            Dim tCouponCode As String
            If POSOpt.CouponCode Then
                tCouponCode = GetCouponCode()
                tSQL = "UPDATE POSCoupon SET SOInvID=" & tSOInvID
                tSQL &= " WHERE CouponCode='" & tCouponCode & "'"
                tCmd.Connection = PublicVar.Conn
                tCmd.CommandText = tSQL
                tCmd.ExecuteNonQuery()

                tSQL = "UPDATE SOInvHD SET CouponCode='" & tCouponCode & "'"
                tSQL &= " WHERE SOInvID=" & tSOInvID
                tCmd.Connection = PublicVar.Conn
                tCmd.CommandText = tSQL
                tCmd.ExecuteNonQuery()
            End If

            ' PrintSaleSlip gets type 2 when a stub is wanted, otherwise 1.
            Dim PrnType As Integer = 0
            If POSOpt.Print_Slip_Stub Then
                PrnType = 2
            Else
                PrnType = 1
            End If
            PrintSaleSlip(tSOInvID, False, PrnType)
        End If

        If POSOpt.Print_Inv Then
            ' The invoice report opens modally over this form with a fixed StrVal text and is
            ' disposed once closed.
            Dim frmShP As New FrmShowReport
            frmShP.RptName = "Invoice"
            frmShP.StrVal = "ต้นฉบับ"
            frmShP.DocuID = tSOInvID
            frmShP.StartPosition = FormStartPosition.CenterScreen
            frmShP.ShowDialog(Me)
            frmShP.Dispose()
        End If

        If POSOpt.Print_Shipping Then
            ' The shipping report for the same invoice is shown modally the same way.
            Dim F2 As New FrmShowReport
            F2.RptName = "Shipping"
            F2.DocuID = tSOInvID
            F2.StartPosition = FormStartPosition.CenterScreen
            F2.ShowDialog(Me)
            F2.Dispose()
        End If

        If POSOpt.Send_SMS Then
        End If

        tCmd.Dispose()

        ' 0 means the sale was saved. The only other return is -1 from a cancelled payment dialog.
        Return 0
    End Function

    ''' <summary>
    ''' Turns Nothing or DBNull into an empty string and anything else into its CStr text. Grid
    ''' cells and SO fields therefore always reach a parameter or the SQL as text.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

#End Region

End Class
End Namespace
